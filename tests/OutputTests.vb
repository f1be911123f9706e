Imports WindowsApplication1

' The output page: Import To Keyword List, Copy To Clipboard, Clear.
Public Class OutputTests
    Inherits KeywordMainWindowTest

    ' Each line goes into the chosen list unless that list holds it already.
    <Fact>
    Public Sub ImportCopyAndClear()
        WithMain(Sub(m, a)
                     m.cmbKeywordList.SelectedItem = "Pizza"
                     m.tabApp.SelectedTab = m.tabOutputInput
                     m.txtOutputInput.Text = "cheap pizza" & vbCrLf & "pasta" & vbCrLf & "pasta bake" & vbCrLf
                     m.cmbCommandOutput.SelectedItem = "Import To Keyword List"
                     ' Once Import To Keyword List is chosen, the Value 1 combo offers the keyword
                     ' lists that already exist, here Pasta and Pizza.
                     Assert.Equal({"Pasta", "Pizza"}, m.cmbValue1Output.Items.Cast(Of String)())
                     m.cmbValue1Output.Text = "Pasta"
                     m.btnGoOutput.PerformClick()
                     ' Pasta already held "pasta", so only "cheap pizza" and "pasta bake" are
                     ' added after it. The trailing vbCrLf adds no empty keyword, and the box is
                     ' emptied after the import.
                     Assert.Equal("pasta,cheap pizza,pasta bake", Ids("SELECT sKeyword FROM tblKeyword WHERE iKeywordListId = 2"))
                     Assert.Equal("", m.txtOutputInput.Text)
                     m.txtOutputInput.Text = "garlic bread" & vbLf & "cheap pizza"
                     ' "Sides" is not an existing list, so the import creates it as list 3 and
                     ' adds it to the keyword list combo. A bare vbLf also splits lines.
                     m.cmbValue1Output.Text = "Sides"
                     m.btnGoOutput.PerformClick()
                     Assert.Equal("garlic bread,cheap pizza", Ids("SELECT sKeyword FROM tblKeyword WHERE iKeywordListId = 3"))
                     Assert.Contains("Sides", m.cmbKeywordList.Items.Cast(Of String)())
                     m.cmbValue1Output.Text = ""
                     m.btnGoOutput.PerformClick()
                     ' Each of the three Go clicks first asked "Are You Sure ?". The third, with
                     ' no list named, was then refused with "Type Cannot Be Empty".
                     Assert.Equal({"Are You Sure ?", "Are You Sure ?", "Are You Sure ?", "Type Cannot Be Empty"}, a.Messages)
                     m.txtOutputInput.Text = "cheap pizza" & vbCrLf & "pasta"
                     Go(m.cmbCommandOutput, "Copy To Clipboard", m.btnGoOutput)
                     ' Copy keeps the box's text exactly, line breaks included. The last check
                     ' relies on this copy still being on the clipboard.
                     Assert.Equal("cheap pizza" & vbCrLf & "pasta", Clipboard.GetText())
                     Go(m.cmbCommandOutput, "Clear", m.btnGoOutput)
                     Assert.Equal("", m.txtOutputInput.Text)
                     ' An empty box copies nothing.
                     Go(m.cmbCommandOutput, "Copy To Clipboard", m.btnGoOutput)
                     Assert.Equal("cheap pizza" & vbCrLf & "pasta", Clipboard.GetText())
                 End Sub, KeywordTests.sLists)
    End Sub
End Class
