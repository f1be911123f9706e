' Steps the category navigation forward or backward and then redraws the category display from the
' new position, with one button handler for each direction.
Imports System.Data.OleDb

Partial Public Class frmContactPro
    Private Sub btnMoveNext_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveNext.Click
        Category_Data_MoveNext()
        Category_Process_Fill()
    End Sub

    Private Sub btnMovePrevious_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMovePrevious.Click
        Category_Data_MovePrevious()
        Category_Process_Fill()
    End Sub
End Class
