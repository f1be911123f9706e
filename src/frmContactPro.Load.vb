' Starts up the main form. It sets up the local data store, then runs the account and registry
' setup and sets the window title. It then checks that the source and local uid values match. If
' they differ, a message appears and none of the feature modules (countries, categories, contacts,
' schedules, settings, links, ads) are set up. The upgrade button reuses the upgrade link's
' handler.
Imports Microsoft.Win32
Partial Public Class frmContactPro
    Private sConnectMode As String
    Private Sub frmContactPro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gsAppTitle = "ContactPro"
        sConnectMode = "Access"
        gsDbMode = "Local"
        If (gsDbMode = "Local") Then
            Db_Data_Init()
        End If

        ' This must run before the uid check, because the registry setup happens inside it.
        App_Process_Init()

        If Not App_Registry_Helper_IsSourceAndLocalKeyValueEqual() Then
            MsgBox("Uid Is Not Equal")
            Exit Sub
        End If

        Country_Data_Init()
        Country_Data_Open()
        Category_Data_Open()


        Category_Process_Init()
        Keyword_List_Process_Init()
        Keyword_Keyword_Process_Init()
        FindContact_Logic_Init()

        ' The mode is set before the rest of the modules are set up.
        gsAppMode = "Test"
        Contact_List_Process_Init()
        FillForm_Logic_Init()
        Schedule_Process_Init()
        MessageList_Logic_Init()
        OutputInput_Process_Init()

        Country_Process_Init()
        Bookmark_Process_Init()
        Setting_Process_Init()
        SettingList_Process_Init()

        Category_Process_Fill()
        Links_Process_Init()
        Ad_Process_Init()
    End Sub

    Sub App_Process_Init()
        App_Account_Logic_Init()
        App_Registry_Logic_Init()
        Me.Text = gsAppTitle
    End Sub

    Private Sub btnUpgradeAccount_Click(sender As Object, e As EventArgs) Handles btnUpgradeAccount.Click
        ' The button passes Nothing as the event args, so the link handler must not depend on
        ' them.
        lnkUpgradeAccount_LinkClicked(sender, Nothing)
    End Sub
End Class
