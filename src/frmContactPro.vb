Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices.Marshal

Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        ' VB requires the base constructor call to be the first statement; field initializers
        ' below run after it and before InitializeComponent.
        MyBase.new()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' False means the call came from finalization, where other managed objects must not be
            ' touched.
            If disposing Then
                ' The field is declared without a value, so it can still be Nothing here.
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            ' Runs in Finally so the base form still releases its handle even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

#Region "Country"
    Private cnCountry As New OleDb.OleDbConnection
    Private cmCountry As New OleDb.OleDbCommand
    Private daCountry As New OleDb.OleDbDataAdapter
    Private dtCountry As New DataTable
#End Region

#Region "Category"
    Private cmCategory As New OleDb.OleDbCommand
    Private daCategory As New OleDb.OleDbDataAdapter
    Private dtCategory As New DataTable
    Private lCurIndexCategory As Long = 0
#End Region

#Region "Keywords"
    Private dtKeywords As New DataTable
    Private daKeywords As New OleDb.OleDbDataAdapter
    Private dsKeyword As New DataSet
    Private cmKeywords As New OleDb.OleDbCommand
#End Region

#Region "Url"
    Private lRecordCountUrl As Long = 0
    Private dtContact As New DataTable
    Private daUrl As New OleDb.OleDbDataAdapter
    Private dsUrl As New DataSet
    Private cmUrl As New OleDb.OleDbCommand
#End Region

#Region "Other Variable"
    'Alexa
    Private dtAlexa As New DataTable

    'Get Url(s)
    Private dtFindContact As New DataTable
    ''' <summary>
    ''' A VB array bound of 2 gives three slots, indices 0 to 2.
    ''' </summary>
    Private asSearchEngine(2) As String
    Private dtFindTarget As New DataTable

    Private dtKeywordsGetSER As New DataTable

    'ContactInfo
    Private dtFormInfo As New DataTable
    Private dtFormField As New DataTable

    Private oClosePopup As New DialogHandler

    'Schedule
    Private dtFormSchedule As New DataTable
    Private dtFormFieldSchedule As New DataTable
    Private rsContactSchedule As New DataTable
    Private rsListSchedule As New DataTable
    Private dtMessage As New DataTable
#End Region

#Region "Import"
    Private cnImport As New OleDb.OleDbConnection, cmImport As New OleDb.OleDbCommand, daImport As New OleDb.OleDbDataAdapter, dtImport As New DataTable
    Private cnImport2 As New OleDb.OleDbConnection, cmImport2 As New OleDb.OleDbCommand, daImport2 As New OleDb.OleDbDataAdapter, dtImport2 As New DataTable

    Private dtExclude As New DataTable, dtReport As New DataTable
#End Region
End Class
