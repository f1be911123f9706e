Partial Class frmContactPro
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblRecordCountCategory As System.Windows.Forms.Label
    Friend WithEvents btnMovePrevious As System.Windows.Forms.Button
    Friend WithEvents btnMoveNext As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tabApp As System.Windows.Forms.TabControl
    Friend WithEvents tabKeyword1 As System.Windows.Forms.TabPage
    Friend WithEvents tabContactList As System.Windows.Forms.TabPage
    Friend WithEvents dgKeyword As System.Windows.Forms.DataGridView
    Friend WithEvents cmbStatusKeyword As System.Windows.Forms.ComboBox
    Friend WithEvents lblStatusKeyword As System.Windows.Forms.Label
    Friend WithEvents txtKeyword As System.Windows.Forms.TextBox
    Friend WithEvents lblKeyword As System.Windows.Forms.Label
    Friend WithEvents tabOutputInput As System.Windows.Forms.TabPage
    Friend WithEvents txtOutputInput As System.Windows.Forms.TextBox
    Friend WithEvents btnGoOutput As System.Windows.Forms.Button
    Friend WithEvents lblRecordCountKeywords As System.Windows.Forms.Label
    Friend WithEvents cmbValue1Output As System.Windows.Forms.ComboBox
    Friend WithEvents cmbNameCategory As System.Windows.Forms.ComboBox
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents cmbCountry As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCommandOutput As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmbContactListName As System.Windows.Forms.ComboBox
    Friend WithEvents btnAllUrls As System.Windows.Forms.Button
    Friend WithEvents cmbKeywordList As System.Windows.Forms.ComboBox
    Friend WithEvents lblKeywordList As System.Windows.Forms.Label
    Friend WithEvents dlgOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkAllKeyword As System.Windows.Forms.CheckBox
    Friend WithEvents tmrResearch As System.Windows.Forms.Timer
    Friend WithEvents btnChangeStatus As System.Windows.Forms.Button
    Friend WithEvents lblLineOutputInput As System.Windows.Forms.Label
    Friend WithEvents btnGoCategoryEdit As System.Windows.Forms.Button
    Friend WithEvents tabSetting As System.Windows.Forms.TabPage
    Friend WithEvents btnGoCountryEdit As System.Windows.Forms.Button
    Friend WithEvents cmbCountryEdit As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCategoryEdit As System.Windows.Forms.ComboBox
    Friend WithEvents btnGoKeywordList As System.Windows.Forms.Button
    Friend WithEvents cmbCommandKeywordList As System.Windows.Forms.ComboBox
    Friend WithEvents btnGoKeyword As System.Windows.Forms.Button
    Friend WithEvents cmbCommandKeyword As System.Windows.Forms.ComboBox
    Friend WithEvents lblMainKeyword As System.Windows.Forms.Label
    Friend WithEvents btnGoKeywordCommand As System.Windows.Forms.Button
    Friend WithEvents cmbCommandKeywordCommand As System.Windows.Forms.ComboBox
    Friend WithEvents abFindContact As System.Windows.Forms.TabPage
    Friend WithEvents cmbValue4FindContact As System.Windows.Forms.ComboBox
    Friend WithEvents lblResearch As System.Windows.Forms.Label
    Friend WithEvents lblOthersResearch As System.Windows.Forms.Label
    Friend WithEvents cmbCommandFindContactCommand As System.Windows.Forms.ComboBox
    Friend WithEvents btnGoFindContactCommand As System.Windows.Forms.Button
    Friend WithEvents chkAllFindContact As System.Windows.Forms.CheckBox
    Friend WithEvents dgFindContact As System.Windows.Forms.DataGridView
    Friend WithEvents wbGetSER As System.Windows.Forms.WebBrowser
    Friend WithEvents cmbValue2FindContact As System.Windows.Forms.ComboBox
    Friend WithEvents cmbValue1FindContact As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCommandFindContact As System.Windows.Forms.ComboBox
    Friend WithEvents btnGoFindContact As System.Windows.Forms.Button
    Friend WithEvents cmbValue3FindContact As System.Windows.Forms.ComboBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblRecordCountFindContact As System.Windows.Forms.Label
    Friend WithEvents lblKeywordIndex As System.Windows.Forms.Label
    Friend WithEvents lblNoteKeywordCommand As System.Windows.Forms.Label
    Friend WithEvents lblNoteKeywordOthers As System.Windows.Forms.Label
    Friend WithEvents lblNote4GetFindContact As System.Windows.Forms.Label
    Friend WithEvents btnGoContactCommand As System.Windows.Forms.Button
    Friend WithEvents btnAddAll As System.Windows.Forms.Button
    Friend WithEvents btnGoMessageList As System.Windows.Forms.Button
    Friend WithEvents btnSetMessage As System.Windows.Forms.Button

    ' Caption labels for controls that have no declared label of their own.
    Friend WithEvents lblCapCategoryEdit As System.Windows.Forms.Label
    Friend WithEvents lblCapContactCommand As System.Windows.Forms.Label
    Friend WithEvents lblCapResultList As System.Windows.Forms.Label
    Friend WithEvents lblCapTotalSchedule As System.Windows.Forms.Label
    Friend WithEvents lblCapStartSchedule As System.Windows.Forms.Label
    Friend WithEvents lblCapCommandOutput As System.Windows.Forms.Label
    Friend WithEvents lblCapSettingOption As System.Windows.Forms.Label
    Friend WithEvents lblCapMessageList As System.Windows.Forms.Label
    Friend WithEvents lblCapCommandMessageList As System.Windows.Forms.Label
    Friend WithEvents lblCapNameMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapLastNameMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapCompanyMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapPhoneMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapEmailMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapAddressMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapCityMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapZipMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapStateMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapCountryMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapSubjectMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapUrlMessage As System.Windows.Forms.Label
    Friend WithEvents lblCapMessageMessage As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tmrResearch = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRepeatSchedule = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPageTimeLimitGetSER = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPageTimeLimitFindTarget = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPageTimeLimitSchedule = New System.Windows.Forms.Timer(Me.components)
        Me.tabApp = New System.Windows.Forms.TabControl()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbNameCategory = New System.Windows.Forms.ComboBox()
        Me.btnMovePrevious = New System.Windows.Forms.Button()
        Me.btnMoveNext = New System.Windows.Forms.Button()
        Me.lblRecordCountCategory = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lblAccountType = New System.Windows.Forms.Label()
        Me.lblAccountDateTitle = New System.Windows.Forms.Label()
        Me.lblAccountDate = New System.Windows.Forms.Label()
        Me.btnUpgradeAccount = New System.Windows.Forms.Button()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.cmbCountry = New System.Windows.Forms.ComboBox()
        Me.cmbCountryEdit = New System.Windows.Forms.ComboBox()
        Me.btnGoCountryEdit = New System.Windows.Forms.Button()
        Me.lblCapCategoryEdit = New System.Windows.Forms.Label()
        Me.cmbCategoryEdit = New System.Windows.Forms.ComboBox()
        Me.btnGoCategoryEdit = New System.Windows.Forms.Button()
        Me.lnkUpgradeAccount = New System.Windows.Forms.LinkLabel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblCurrentCategory = New System.Windows.Forms.Label()
        Me.btnGoTo = New System.Windows.Forms.Button()
        Me.btnBookmark = New System.Windows.Forms.Button()
        Me.chkOn = New System.Windows.Forms.CheckBox()
        Me.btnSaveNote = New System.Windows.Forms.Button()
        Me.lnklblTutorial = New System.Windows.Forms.LinkLabel()
        Me.lnklblAsk = New System.Windows.Forms.LinkLabel()
        Me.wbAd = New System.Windows.Forms.WebBrowser()
        Me.tabKeyword1 = New System.Windows.Forms.TabPage()
        Me.abFindContact = New System.Windows.Forms.TabPage()
        Me.tabContactList = New System.Windows.Forms.TabPage()
        Me.tabFillForm = New System.Windows.Forms.TabPage()
        Me.tabListSchedule = New System.Windows.Forms.TabPage()
        Me.tabOutputInput = New System.Windows.Forms.TabPage()
        Me.tabSetting = New System.Windows.Forms.TabPage()
        Me.lblKeywordList = New System.Windows.Forms.Label()
        Me.cmbKeywordList = New System.Windows.Forms.ComboBox()
        Me.cmbCommandKeywordList = New System.Windows.Forms.ComboBox()
        Me.btnGoKeywordList = New System.Windows.Forms.Button()
        Me.lblKeyword = New System.Windows.Forms.Label()
        Me.txtKeyword = New System.Windows.Forms.TextBox()
        Me.lblStatusKeyword = New System.Windows.Forms.Label()
        Me.cmbStatusKeyword = New System.Windows.Forms.ComboBox()
        Me.lblMainKeyword = New System.Windows.Forms.Label()
        Me.cmbCommandKeyword = New System.Windows.Forms.ComboBox()
        Me.btnGoKeyword = New System.Windows.Forms.Button()
        Me.lblNoteKeywordOthers = New System.Windows.Forms.Label()
        Me.cmbCommandKeywordCommand = New System.Windows.Forms.ComboBox()
        Me.cmbValue1KeywordCommand = New System.Windows.Forms.ComboBox()
        Me.lblNoteKeywordCommand = New System.Windows.Forms.Label()
        Me.btnGoKeywordCommand = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPathKeywordCommand = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.chkAllKeyword = New System.Windows.Forms.CheckBox()
        Me.lblRecordCountKeywords = New System.Windows.Forms.Label()
        Me.btnChangeStatus = New System.Windows.Forms.Button()
        Me.btnResizeKeyword = New System.Windows.Forms.Button()
        Me.dgKeyword = New System.Windows.Forms.DataGridView()
        Me.lblResearch = New System.Windows.Forms.Label()
        Me.cmbCommandFindContact = New System.Windows.Forms.ComboBox()
        Me.cmbValue1FindContact = New System.Windows.Forms.ComboBox()
        Me.cmbValue2FindContact = New System.Windows.Forms.ComboBox()
        Me.cmbValue3FindContact = New System.Windows.Forms.ComboBox()
        Me.cmbValue4FindContact = New System.Windows.Forms.ComboBox()
        Me.btnGoFindContact = New System.Windows.Forms.Button()
        Me.lblInstruction1FindContact = New System.Windows.Forms.Label()
        Me.lblNote2GetFindContact = New System.Windows.Forms.Label()
        Me.lblNote3GetFindContact = New System.Windows.Forms.Label()
        Me.lblNote4GetFindContact = New System.Windows.Forms.Label()
        Me.lblOthersResearch = New System.Windows.Forms.Label()
        Me.cmbCommandFindContactCommand = New System.Windows.Forms.ComboBox()
        Me.cmbValue1FindContactCommand = New System.Windows.Forms.ComboBox()
        Me.btnGoFindContactCommand = New System.Windows.Forms.Button()
        Me.lblInstructionFindContactCommand = New System.Windows.Forms.Label()
        Me.chkAllFindContact = New System.Windows.Forms.CheckBox()
        Me.lblRecordCountFindContact = New System.Windows.Forms.Label()
        Me.btnResizeGetUrls = New System.Windows.Forms.Button()
        Me.lblKeywordIndex = New System.Windows.Forms.Label()
        Me.dgFindContact = New System.Windows.Forms.DataGridView()
        Me.wbGetSER = New System.Windows.Forms.WebBrowser()
        Me.wbFindTarget = New System.Windows.Forms.WebBrowser()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmbContactListName = New System.Windows.Forms.ComboBox()
        Me.cmbCommandContactList = New System.Windows.Forms.ComboBox()
        Me.btnGoContactList = New System.Windows.Forms.Button()
        Me.btnAllUrls = New System.Windows.Forms.Button()
        Me.tabContact = New System.Windows.Forms.TabControl()
        Me.tabList = New System.Windows.Forms.TabPage()
        Me.tabFormInfo = New System.Windows.Forms.TabPage()
        Me.lblUrl = New System.Windows.Forms.Label()
        Me.txtUrlContactContact = New System.Windows.Forms.TextBox()
        Me.lblUrlStatus = New System.Windows.Forms.Label()
        Me.cmbStatusContactContact = New System.Windows.Forms.ComboBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cmbCommandContactContact = New System.Windows.Forms.ComboBox()
        Me.btnGoContactContact = New System.Windows.Forms.Button()
        Me.lblCapContactCommand = New System.Windows.Forms.Label()
        Me.cmbCommandContactCommand = New System.Windows.Forms.ComboBox()
        Me.cmbValue1ContactCommand = New System.Windows.Forms.ComboBox()
        Me.btnGoContactCommand = New System.Windows.Forms.Button()
        Me.chkAllContact = New System.Windows.Forms.CheckBox()
        Me.lblRecordCountContact = New System.Windows.Forms.Label()
        Me.btnResize = New System.Windows.Forms.Button()
        Me.dgContact = New System.Windows.Forms.DataGridView()
        Me.wbUrl = New System.Windows.Forms.WebBrowser()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.cmbUrlFormInfo = New System.Windows.Forms.ComboBox()
        Me.btnMovePreviousFormInfo = New System.Windows.Forms.Button()
        Me.btnMoveNextFormInfo = New System.Windows.Forms.Button()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.lblRecordCountFormInfo = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cmbCommandEditFormInfo = New System.Windows.Forms.ComboBox()
        Me.btnGoFormInfo = New System.Windows.Forms.Button()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.cmbSubmitTypeFormInfo = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.cmbSubmitValue = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbStatusFormInfo = New System.Windows.Forms.ComboBox()
        Me.btnUpdateStatusFormInfo = New System.Windows.Forms.Button()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.cmbFieldNameFormInfo = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.cmbFieldValueFormInfo = New System.Windows.Forms.ComboBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.cmbCommandFieldFormInfo = New System.Windows.Forms.ComboBox()
        Me.btnGoFieldFormInfo = New System.Windows.Forms.Button()
        Me.dgFieldFormInfo = New System.Windows.Forms.DataGridView()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbCommandFillFormCommand = New System.Windows.Forms.ComboBox()
        Me.lblTitle1FillFormCommand = New System.Windows.Forms.Label()
        Me.cmbValue1FillFormCommand = New System.Windows.Forms.ComboBox()
        Me.lblTitle2FillFormCommand = New System.Windows.Forms.Label()
        Me.cmbValue2FillFormCommand = New System.Windows.Forms.ComboBox()
        Me.btnGoFillFormCommand = New System.Windows.Forms.Button()
        Me.chkAutoNext = New System.Windows.Forms.CheckBox()
        Me.lblUrlFillForm = New System.Windows.Forms.Label()
        Me.btnMovePreviousFillForm = New System.Windows.Forms.Button()
        Me.btnMoveNextFillForm = New System.Windows.Forms.Button()
        Me.lblRecordCountFillForm = New System.Windows.Forms.Label()
        Me.lblStatusFillForm = New System.Windows.Forms.Label()
        Me.wbFillForm = New System.Windows.Forms.WebBrowser()
        Me.chkOnSchedule = New System.Windows.Forms.CheckBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cmbContactListSchedule = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cmbValue1ScheduleList = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbStatusSchedule = New System.Windows.Forms.ComboBox()
        Me.btnAddSelected = New System.Windows.Forms.Button()
        Me.btnAddAll = New System.Windows.Forms.Button()
        Me.btnResetSchedule = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbCommandScheduleList = New System.Windows.Forms.ComboBox()
        Me.btnGoScheduleList = New System.Windows.Forms.Button()
        Me.chkAllScheduleList = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.lblRecordCountScheduleList = New System.Windows.Forms.Label()
        Me.dgListSchedule = New System.Windows.Forms.DataGridView()
        Me.lblCapResultList = New System.Windows.Forms.Label()
        Me.lstResultList = New System.Windows.Forms.ListBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabProgress = New System.Windows.Forms.TabPage()
        Me.tabBrowser = New System.Windows.Forms.TabPage()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lblIndexSchedule = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lblCycle = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.lblCurrentUrlSchedule = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lblCycleStartTime = New System.Windows.Forms.Label()
        Me.lblLastScheduleTitle = New System.Windows.Forms.Label()
        Me.lblLastSubmitSchedule = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.lblTotalScheduleAllTime = New System.Windows.Forms.Label()
        Me.lblCapTotalSchedule = New System.Windows.Forms.Label()
        Me.lblTotalSchedule = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.lblStartScheduleAllTime = New System.Windows.Forms.Label()
        Me.lblCapStartSchedule = New System.Windows.Forms.Label()
        Me.lblStartSchedule = New System.Windows.Forms.Label()
        Me.btnResetScheduleAllTime = New System.Windows.Forms.Button()
        Me.dgHistory = New System.Windows.Forms.DataGridView()
        Me.wbSchedule = New System.Windows.Forms.WebBrowser()
        Me.lblCapCommandOutput = New System.Windows.Forms.Label()
        Me.cmbCommandOutput = New System.Windows.Forms.ComboBox()
        Me.cmbValue1Output = New System.Windows.Forms.ComboBox()
        Me.btnGoOutput = New System.Windows.Forms.Button()
        Me.lblLineOutputInput = New System.Windows.Forms.Label()
        Me.txtOutputInput = New System.Windows.Forms.TextBox()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.chkLoginAutomatically = New System.Windows.Forms.CheckBox()
        Me.chkDataGloballyUnique = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.btnTitle = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbSettingList = New System.Windows.Forms.ComboBox()
        Me.chkOnSettingList = New System.Windows.Forms.CheckBox()
        Me.lblCapSettingOption = New System.Windows.Forms.Label()
        Me.cmbSettingOption = New System.Windows.Forms.ComboBox()
        Me.btnSettingOptionGo = New System.Windows.Forms.Button()
        Me.lblSettingOption1 = New System.Windows.Forms.Label()
        Me.cmbSettingOption1 = New System.Windows.Forms.ComboBox()
        Me.lblSettingOption2 = New System.Windows.Forms.Label()
        Me.cmbSettingOption2 = New System.Windows.Forms.ComboBox()
        Me.lblSettingOption3 = New System.Windows.Forms.Label()
        Me.cmbSettingOption3 = New System.Windows.Forms.ComboBox()
        Me.lblSettingOption4 = New System.Windows.Forms.Label()
        Me.cmbSettingOption4 = New System.Windows.Forms.ComboBox()
        Me.lblSettingOption5 = New System.Windows.Forms.Label()
        Me.cmbSettingOption5 = New System.Windows.Forms.ComboBox()
        Me.lblRecordCountSettingOption = New System.Windows.Forms.Label()
        Me.dgSettingOption = New System.Windows.Forms.DataGridView()
        Me.lblCapMessageList = New System.Windows.Forms.Label()
        Me.cmbMessageList = New System.Windows.Forms.ComboBox()
        Me.btnSetMessage = New System.Windows.Forms.Button()
        Me.lblCapCommandMessageList = New System.Windows.Forms.Label()
        Me.cmbCommandMessageList = New System.Windows.Forms.ComboBox()
        Me.btnGoMessageList = New System.Windows.Forms.Button()
        Me.lblCapNameMessage = New System.Windows.Forms.Label()
        Me.txtNameMessage = New System.Windows.Forms.TextBox()
        Me.lblCapLastNameMessage = New System.Windows.Forms.Label()
        Me.txtLastNameMessage = New System.Windows.Forms.TextBox()
        Me.lblCapCompanyMessage = New System.Windows.Forms.Label()
        Me.txtCompanyMessage = New System.Windows.Forms.TextBox()
        Me.lblCapPhoneMessage = New System.Windows.Forms.Label()
        Me.txtPhoneMessage = New System.Windows.Forms.TextBox()
        Me.lblCapEmailMessage = New System.Windows.Forms.Label()
        Me.txtEmailMessage = New System.Windows.Forms.TextBox()
        Me.lblCapAddressMessage = New System.Windows.Forms.Label()
        Me.txtAddressMessage = New System.Windows.Forms.TextBox()
        Me.lblCapCityMessage = New System.Windows.Forms.Label()
        Me.txtCityMessage = New System.Windows.Forms.TextBox()
        Me.lblCapZipMessage = New System.Windows.Forms.Label()
        Me.txtZipMessage = New System.Windows.Forms.TextBox()
        Me.lblCapStateMessage = New System.Windows.Forms.Label()
        Me.txtStateMessage = New System.Windows.Forms.TextBox()
        Me.lblCapCountryMessage = New System.Windows.Forms.Label()
        Me.txtCountryMessage = New System.Windows.Forms.TextBox()
        Me.lblCapSubjectMessage = New System.Windows.Forms.Label()
        Me.txtSubjectMessage = New System.Windows.Forms.TextBox()
        Me.lblCapUrlMessage = New System.Windows.Forms.Label()
        Me.txtUrlMessage = New System.Windows.Forms.TextBox()
        Me.lblCapMessageMessage = New System.Windows.Forms.Label()
        Me.txtMessageMessage = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FieldName = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddMessageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FieldNameById = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNameByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddLastNameByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCompanyByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddPhoneByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEmailByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddAddressByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCityByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddZipByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddStateByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCountryByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddSubjectByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddUrlByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddMessageByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddRadioByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddButtonByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNoByIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabApp.SuspendLayout()
        Me.tabKeyword1.SuspendLayout()
        Me.abFindContact.SuspendLayout()
        Me.tabContactList.SuspendLayout()
        Me.tabFillForm.SuspendLayout()
        Me.tabListSchedule.SuspendLayout()
        Me.tabOutputInput.SuspendLayout()
        Me.tabSetting.SuspendLayout()
        Me.tabContact.SuspendLayout()
        Me.tabList.SuspendLayout()
        Me.tabFormInfo.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabProgress.SuspendLayout()
        Me.tabBrowser.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.dgKeyword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFindContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFieldFormInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgListSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSettingOption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabApp
        '
        Me.tabApp.Controls.Add(Me.tabKeyword1)
        Me.tabApp.Controls.Add(Me.abFindContact)
        Me.tabApp.Controls.Add(Me.tabContactList)
        Me.tabApp.Controls.Add(Me.tabFillForm)
        Me.tabApp.Controls.Add(Me.tabListSchedule)
        Me.tabApp.Controls.Add(Me.tabOutputInput)
        Me.tabApp.Controls.Add(Me.tabSetting)
        Me.tabApp.Location = New System.Drawing.Point(4, 130)
        Me.tabApp.Name = "tabApp"
        Me.tabApp.SelectedIndex = 0
        Me.tabApp.Size = New System.Drawing.Size(1272, 686)
        Me.tabApp.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Category:"
        '
        'cmbNameCategory
        '
        Me.cmbNameCategory.Location = New System.Drawing.Point(75, 8)
        Me.cmbNameCategory.Name = "cmbNameCategory"
        Me.cmbNameCategory.Size = New System.Drawing.Size(190, 21)
        Me.cmbNameCategory.TabIndex = 2
        '
        'btnMovePrevious
        '
        Me.btnMovePrevious.Location = New System.Drawing.Point(272, 7)
        Me.btnMovePrevious.Name = "btnMovePrevious"
        Me.btnMovePrevious.Size = New System.Drawing.Size(80, 23)
        Me.btnMovePrevious.TabIndex = 3
        Me.btnMovePrevious.Text = "< Previous"
        Me.btnMovePrevious.UseVisualStyleBackColor = True
        '
        'btnMoveNext
        '
        Me.btnMoveNext.Location = New System.Drawing.Point(357, 7)
        Me.btnMoveNext.Name = "btnMoveNext"
        Me.btnMoveNext.Size = New System.Drawing.Size(80, 23)
        Me.btnMoveNext.TabIndex = 4
        Me.btnMoveNext.Text = "Next >"
        Me.btnMoveNext.UseVisualStyleBackColor = True
        '
        'lblRecordCountCategory
        '
        Me.lblRecordCountCategory.Location = New System.Drawing.Point(445, 11)
        Me.lblRecordCountCategory.Name = "lblRecordCountCategory"
        Me.lblRecordCountCategory.Size = New System.Drawing.Size(130, 17)
        Me.lblRecordCountCategory.TabIndex = 5
        Me.lblRecordCountCategory.Text = "Record - of -"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(590, 11)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(60, 13)
        Me.Label39.TabIndex = 6
        Me.Label39.Text = "Account:"
        '
        'lblAccountType
        '
        Me.lblAccountType.Location = New System.Drawing.Point(655, 11)
        Me.lblAccountType.Name = "lblAccountType"
        Me.lblAccountType.Size = New System.Drawing.Size(70, 17)
        Me.lblAccountType.TabIndex = 7
        Me.lblAccountType.Text = "-"
        '
        'lblAccountDateTitle
        '
        Me.lblAccountDateTitle.Location = New System.Drawing.Point(730, 11)
        Me.lblAccountDateTitle.Name = "lblAccountDateTitle"
        Me.lblAccountDateTitle.Size = New System.Drawing.Size(95, 17)
        Me.lblAccountDateTitle.TabIndex = 8
        Me.lblAccountDateTitle.Text = "Date:"
        '
        'lblAccountDate
        '
        Me.lblAccountDate.Location = New System.Drawing.Point(830, 11)
        Me.lblAccountDate.Name = "lblAccountDate"
        Me.lblAccountDate.Size = New System.Drawing.Size(85, 17)
        Me.lblAccountDate.TabIndex = 9
        Me.lblAccountDate.Text = "-"
        '
        'btnUpgradeAccount
        '
        Me.btnUpgradeAccount.Location = New System.Drawing.Point(920, 7)
        Me.btnUpgradeAccount.Name = "btnUpgradeAccount"
        Me.btnUpgradeAccount.Size = New System.Drawing.Size(90, 23)
        Me.btnUpgradeAccount.TabIndex = 10
        Me.btnUpgradeAccount.Text = "Upgrade"
        Me.btnUpgradeAccount.UseVisualStyleBackColor = True
        '
        'lblCountry
        '
        Me.lblCountry.AutoSize = True
        Me.lblCountry.Location = New System.Drawing.Point(8, 41)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(60, 13)
        Me.lblCountry.TabIndex = 11
        Me.lblCountry.Text = "Country:"
        '
        'cmbCountry
        '
        Me.cmbCountry.Location = New System.Drawing.Point(75, 38)
        Me.cmbCountry.Name = "cmbCountry"
        Me.cmbCountry.Size = New System.Drawing.Size(190, 21)
        Me.cmbCountry.TabIndex = 12
        '
        'cmbCountryEdit
        '
        Me.cmbCountryEdit.Location = New System.Drawing.Point(272, 38)
        Me.cmbCountryEdit.Name = "cmbCountryEdit"
        Me.cmbCountryEdit.Size = New System.Drawing.Size(120, 21)
        Me.cmbCountryEdit.TabIndex = 13
        '
        'btnGoCountryEdit
        '
        Me.btnGoCountryEdit.Location = New System.Drawing.Point(397, 37)
        Me.btnGoCountryEdit.Name = "btnGoCountryEdit"
        Me.btnGoCountryEdit.Size = New System.Drawing.Size(45, 23)
        Me.btnGoCountryEdit.TabIndex = 14
        Me.btnGoCountryEdit.Text = "Go"
        Me.btnGoCountryEdit.UseVisualStyleBackColor = True
        '
        'lblCapCategoryEdit
        '
        Me.lblCapCategoryEdit.AutoSize = True
        Me.lblCapCategoryEdit.Location = New System.Drawing.Point(460, 41)
        Me.lblCapCategoryEdit.Name = "lblCapCategoryEdit"
        Me.lblCapCategoryEdit.Size = New System.Drawing.Size(102, 13)
        Me.lblCapCategoryEdit.TabIndex = 15
        Me.lblCapCategoryEdit.Text = "Category Edit:"
        '
        'cmbCategoryEdit
        '
        Me.cmbCategoryEdit.Location = New System.Drawing.Point(565, 38)
        Me.cmbCategoryEdit.Name = "cmbCategoryEdit"
        Me.cmbCategoryEdit.Size = New System.Drawing.Size(120, 21)
        Me.cmbCategoryEdit.TabIndex = 16
        '
        'btnGoCategoryEdit
        '
        Me.btnGoCategoryEdit.Location = New System.Drawing.Point(690, 37)
        Me.btnGoCategoryEdit.Name = "btnGoCategoryEdit"
        Me.btnGoCategoryEdit.Size = New System.Drawing.Size(45, 23)
        Me.btnGoCategoryEdit.TabIndex = 17
        Me.btnGoCategoryEdit.Text = "Go"
        Me.btnGoCategoryEdit.UseVisualStyleBackColor = True
        '
        'lnkUpgradeAccount
        '
        Me.lnkUpgradeAccount.AutoSize = True
        Me.lnkUpgradeAccount.Location = New System.Drawing.Point(760, 41)
        Me.lnkUpgradeAccount.Name = "lnkUpgradeAccount"
        Me.lnkUpgradeAccount.Visible = False
        Me.lnkUpgradeAccount.Size = New System.Drawing.Size(109, 13)
        Me.lnkUpgradeAccount.TabIndex = 18
        Me.lnkUpgradeAccount.Text = "Upgrade Account"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 71)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(67, 13)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Bookmark:"
        '
        'lblCurrentCategory
        '
        Me.lblCurrentCategory.Location = New System.Drawing.Point(75, 71)
        Me.lblCurrentCategory.Name = "lblCurrentCategory"
        Me.lblCurrentCategory.Size = New System.Drawing.Size(190, 17)
        Me.lblCurrentCategory.TabIndex = 20
        Me.lblCurrentCategory.Text = "-"
        '
        'btnGoTo
        '
        Me.btnGoTo.Location = New System.Drawing.Point(272, 67)
        Me.btnGoTo.Name = "btnGoTo"
        Me.btnGoTo.Size = New System.Drawing.Size(60, 23)
        Me.btnGoTo.TabIndex = 21
        Me.btnGoTo.Text = "Go To"
        Me.btnGoTo.UseVisualStyleBackColor = True
        '
        'btnBookmark
        '
        Me.btnBookmark.Location = New System.Drawing.Point(337, 67)
        Me.btnBookmark.Name = "btnBookmark"
        Me.btnBookmark.Size = New System.Drawing.Size(75, 23)
        Me.btnBookmark.TabIndex = 22
        Me.btnBookmark.Text = "Bookmark"
        Me.btnBookmark.UseVisualStyleBackColor = True
        '
        'chkOn
        '
        Me.chkOn.AutoSize = True
        Me.chkOn.Location = New System.Drawing.Point(420, 70)
        Me.chkOn.Name = "chkOn"
        Me.chkOn.Size = New System.Drawing.Size(38, 17)
        Me.chkOn.TabIndex = 23
        Me.chkOn.Text = "On"
        Me.chkOn.UseVisualStyleBackColor = True
        '
        'btnSaveNote
        '
        Me.btnSaveNote.Location = New System.Drawing.Point(470, 67)
        Me.btnSaveNote.Name = "btnSaveNote"
        Me.btnSaveNote.Size = New System.Drawing.Size(80, 23)
        Me.btnSaveNote.TabIndex = 24
        Me.btnSaveNote.Text = "Save Note"
        Me.btnSaveNote.UseVisualStyleBackColor = True
        '
        'lnklblTutorial
        '
        Me.lnklblTutorial.AutoSize = True
        Me.lnklblTutorial.Location = New System.Drawing.Point(760, 71)
        Me.lnklblTutorial.Name = "lnklblTutorial"
        Me.lnklblTutorial.Visible = False
        Me.lnklblTutorial.Size = New System.Drawing.Size(60, 13)
        Me.lnklblTutorial.TabIndex = 25
        Me.lnklblTutorial.Text = "Tutorial"
        '
        'lnklblAsk
        '
        Me.lnklblAsk.AutoSize = True
        Me.lnklblAsk.Location = New System.Drawing.Point(840, 71)
        Me.lnklblAsk.Name = "lnklblAsk"
        Me.lnklblAsk.Visible = False
        Me.lnklblAsk.Size = New System.Drawing.Size(102, 13)
        Me.lnklblAsk.TabIndex = 26
        Me.lnklblAsk.Text = "Ask A Question"
        '
        'wbAd
        '
        Me.wbAd.Location = New System.Drawing.Point(1030, 4)
        Me.wbAd.Name = "wbAd"
        Me.wbAd.Size = New System.Drawing.Size(246, 122)
        Me.wbAd.TabIndex = 27
        '
        'tabKeyword1
        '
        Me.tabKeyword1.Controls.Add(Me.lblKeywordList)
        Me.tabKeyword1.Controls.Add(Me.cmbKeywordList)
        Me.tabKeyword1.Controls.Add(Me.cmbCommandKeywordList)
        Me.tabKeyword1.Controls.Add(Me.btnGoKeywordList)
        Me.tabKeyword1.Controls.Add(Me.lblKeyword)
        Me.tabKeyword1.Controls.Add(Me.txtKeyword)
        Me.tabKeyword1.Controls.Add(Me.lblStatusKeyword)
        Me.tabKeyword1.Controls.Add(Me.cmbStatusKeyword)
        Me.tabKeyword1.Controls.Add(Me.lblMainKeyword)
        Me.tabKeyword1.Controls.Add(Me.cmbCommandKeyword)
        Me.tabKeyword1.Controls.Add(Me.btnGoKeyword)
        Me.tabKeyword1.Controls.Add(Me.lblNoteKeywordOthers)
        Me.tabKeyword1.Controls.Add(Me.cmbCommandKeywordCommand)
        Me.tabKeyword1.Controls.Add(Me.cmbValue1KeywordCommand)
        Me.tabKeyword1.Controls.Add(Me.lblNoteKeywordCommand)
        Me.tabKeyword1.Controls.Add(Me.btnGoKeywordCommand)
        Me.tabKeyword1.Controls.Add(Me.Label3)
        Me.tabKeyword1.Controls.Add(Me.txtPathKeywordCommand)
        Me.tabKeyword1.Controls.Add(Me.btnBrowse)
        Me.tabKeyword1.Controls.Add(Me.chkAllKeyword)
        Me.tabKeyword1.Controls.Add(Me.lblRecordCountKeywords)
        Me.tabKeyword1.Controls.Add(Me.btnChangeStatus)
        Me.tabKeyword1.Controls.Add(Me.btnResizeKeyword)
        Me.tabKeyword1.Controls.Add(Me.dgKeyword)
        Me.tabKeyword1.Location = New System.Drawing.Point(4, 22)
        Me.tabKeyword1.Name = "tabKeyword1"
        Me.tabKeyword1.Size = New System.Drawing.Size(1264, 660)
        Me.tabKeyword1.TabIndex = 0
        Me.tabKeyword1.Text = "Keyword"
        Me.tabKeyword1.UseVisualStyleBackColor = True
        '
        'abFindContact
        '
        Me.abFindContact.Controls.Add(Me.lblResearch)
        Me.abFindContact.Controls.Add(Me.cmbCommandFindContact)
        Me.abFindContact.Controls.Add(Me.cmbValue1FindContact)
        Me.abFindContact.Controls.Add(Me.cmbValue2FindContact)
        Me.abFindContact.Controls.Add(Me.cmbValue3FindContact)
        Me.abFindContact.Controls.Add(Me.cmbValue4FindContact)
        Me.abFindContact.Controls.Add(Me.btnGoFindContact)
        Me.abFindContact.Controls.Add(Me.lblInstruction1FindContact)
        Me.abFindContact.Controls.Add(Me.lblNote2GetFindContact)
        Me.abFindContact.Controls.Add(Me.lblNote3GetFindContact)
        Me.abFindContact.Controls.Add(Me.lblNote4GetFindContact)
        Me.abFindContact.Controls.Add(Me.lblOthersResearch)
        Me.abFindContact.Controls.Add(Me.cmbCommandFindContactCommand)
        Me.abFindContact.Controls.Add(Me.cmbValue1FindContactCommand)
        Me.abFindContact.Controls.Add(Me.btnGoFindContactCommand)
        Me.abFindContact.Controls.Add(Me.lblInstructionFindContactCommand)
        Me.abFindContact.Controls.Add(Me.chkAllFindContact)
        Me.abFindContact.Controls.Add(Me.lblRecordCountFindContact)
        Me.abFindContact.Controls.Add(Me.btnResizeGetUrls)
        Me.abFindContact.Controls.Add(Me.lblKeywordIndex)
        Me.abFindContact.Controls.Add(Me.dgFindContact)
        Me.abFindContact.Controls.Add(Me.wbGetSER)
        Me.abFindContact.Controls.Add(Me.wbFindTarget)
        Me.abFindContact.Location = New System.Drawing.Point(4, 22)
        Me.abFindContact.Name = "abFindContact"
        Me.abFindContact.Size = New System.Drawing.Size(1264, 660)
        Me.abFindContact.TabIndex = 1
        Me.abFindContact.Text = "Find Contact"
        Me.abFindContact.UseVisualStyleBackColor = True
        '
        'tabContactList
        '
        Me.tabContactList.Controls.Add(Me.Label23)
        Me.tabContactList.Controls.Add(Me.cmbContactListName)
        Me.tabContactList.Controls.Add(Me.cmbCommandContactList)
        Me.tabContactList.Controls.Add(Me.btnGoContactList)
        Me.tabContactList.Controls.Add(Me.btnAllUrls)
        Me.tabContactList.Controls.Add(Me.tabContact)
        Me.tabContactList.Location = New System.Drawing.Point(4, 22)
        Me.tabContactList.Name = "tabContactList"
        Me.tabContactList.Size = New System.Drawing.Size(1264, 660)
        Me.tabContactList.TabIndex = 2
        Me.tabContactList.Text = "Contact List"
        Me.tabContactList.UseVisualStyleBackColor = True
        '
        'tabFillForm
        '
        Me.tabFillForm.Controls.Add(Me.Label16)
        Me.tabFillForm.Controls.Add(Me.cmbCommandFillFormCommand)
        Me.tabFillForm.Controls.Add(Me.lblTitle1FillFormCommand)
        Me.tabFillForm.Controls.Add(Me.cmbValue1FillFormCommand)
        Me.tabFillForm.Controls.Add(Me.lblTitle2FillFormCommand)
        Me.tabFillForm.Controls.Add(Me.cmbValue2FillFormCommand)
        Me.tabFillForm.Controls.Add(Me.btnGoFillFormCommand)
        Me.tabFillForm.Controls.Add(Me.chkAutoNext)
        Me.tabFillForm.Controls.Add(Me.lblUrlFillForm)
        Me.tabFillForm.Controls.Add(Me.btnMovePreviousFillForm)
        Me.tabFillForm.Controls.Add(Me.btnMoveNextFillForm)
        Me.tabFillForm.Controls.Add(Me.lblRecordCountFillForm)
        Me.tabFillForm.Controls.Add(Me.lblStatusFillForm)
        Me.tabFillForm.Controls.Add(Me.wbFillForm)
        Me.tabFillForm.Location = New System.Drawing.Point(4, 22)
        Me.tabFillForm.Name = "tabFillForm"
        Me.tabFillForm.Size = New System.Drawing.Size(1264, 660)
        Me.tabFillForm.TabIndex = 3
        Me.tabFillForm.Text = "Fill Form"
        Me.tabFillForm.UseVisualStyleBackColor = True
        '
        'tabListSchedule
        '
        Me.tabListSchedule.Controls.Add(Me.chkOnSchedule)
        Me.tabListSchedule.Controls.Add(Me.Label36)
        Me.tabListSchedule.Controls.Add(Me.cmbContactListSchedule)
        Me.tabListSchedule.Controls.Add(Me.Label35)
        Me.tabListSchedule.Controls.Add(Me.cmbValue1ScheduleList)
        Me.tabListSchedule.Controls.Add(Me.Label17)
        Me.tabListSchedule.Controls.Add(Me.cmbStatusSchedule)
        Me.tabListSchedule.Controls.Add(Me.btnAddSelected)
        Me.tabListSchedule.Controls.Add(Me.btnAddAll)
        Me.tabListSchedule.Controls.Add(Me.btnResetSchedule)
        Me.tabListSchedule.Controls.Add(Me.Button1)
        Me.tabListSchedule.Controls.Add(Me.Label8)
        Me.tabListSchedule.Controls.Add(Me.cmbCommandScheduleList)
        Me.tabListSchedule.Controls.Add(Me.btnGoScheduleList)
        Me.tabListSchedule.Controls.Add(Me.chkAllScheduleList)
        Me.tabListSchedule.Controls.Add(Me.CheckBox1)
        Me.tabListSchedule.Controls.Add(Me.lblRecordCountScheduleList)
        Me.tabListSchedule.Controls.Add(Me.dgListSchedule)
        Me.tabListSchedule.Controls.Add(Me.lblCapResultList)
        Me.tabListSchedule.Controls.Add(Me.lstResultList)
        Me.tabListSchedule.Controls.Add(Me.TabControl1)
        Me.tabListSchedule.Location = New System.Drawing.Point(4, 22)
        Me.tabListSchedule.Name = "tabListSchedule"
        Me.tabListSchedule.Size = New System.Drawing.Size(1264, 660)
        Me.tabListSchedule.TabIndex = 4
        Me.tabListSchedule.Text = "Schedule"
        Me.tabListSchedule.UseVisualStyleBackColor = True
        '
        'tabOutputInput
        '
        Me.tabOutputInput.Controls.Add(Me.lblCapCommandOutput)
        Me.tabOutputInput.Controls.Add(Me.cmbCommandOutput)
        Me.tabOutputInput.Controls.Add(Me.cmbValue1Output)
        Me.tabOutputInput.Controls.Add(Me.btnGoOutput)
        Me.tabOutputInput.Controls.Add(Me.lblLineOutputInput)
        Me.tabOutputInput.Controls.Add(Me.txtOutputInput)
        Me.tabOutputInput.Location = New System.Drawing.Point(4, 22)
        Me.tabOutputInput.Name = "tabOutputInput"
        Me.tabOutputInput.Size = New System.Drawing.Size(1264, 660)
        Me.tabOutputInput.TabIndex = 5
        Me.tabOutputInput.Text = "Output / Input"
        Me.tabOutputInput.UseVisualStyleBackColor = True
        '
        'tabSetting
        '
        Me.tabSetting.Controls.Add(Me.TabControl2)
        Me.tabSetting.Controls.Add(Me.lblCapMessageList)
        Me.tabSetting.Controls.Add(Me.cmbMessageList)
        Me.tabSetting.Controls.Add(Me.btnSetMessage)
        Me.tabSetting.Controls.Add(Me.lblCapCommandMessageList)
        Me.tabSetting.Controls.Add(Me.cmbCommandMessageList)
        Me.tabSetting.Controls.Add(Me.btnGoMessageList)
        Me.tabSetting.Controls.Add(Me.lblCapNameMessage)
        Me.tabSetting.Controls.Add(Me.txtNameMessage)
        Me.tabSetting.Controls.Add(Me.lblCapLastNameMessage)
        Me.tabSetting.Controls.Add(Me.txtLastNameMessage)
        Me.tabSetting.Controls.Add(Me.lblCapCompanyMessage)
        Me.tabSetting.Controls.Add(Me.txtCompanyMessage)
        Me.tabSetting.Controls.Add(Me.lblCapPhoneMessage)
        Me.tabSetting.Controls.Add(Me.txtPhoneMessage)
        Me.tabSetting.Controls.Add(Me.lblCapEmailMessage)
        Me.tabSetting.Controls.Add(Me.txtEmailMessage)
        Me.tabSetting.Controls.Add(Me.lblCapAddressMessage)
        Me.tabSetting.Controls.Add(Me.txtAddressMessage)
        Me.tabSetting.Controls.Add(Me.lblCapCityMessage)
        Me.tabSetting.Controls.Add(Me.txtCityMessage)
        Me.tabSetting.Controls.Add(Me.lblCapZipMessage)
        Me.tabSetting.Controls.Add(Me.txtZipMessage)
        Me.tabSetting.Controls.Add(Me.lblCapStateMessage)
        Me.tabSetting.Controls.Add(Me.txtStateMessage)
        Me.tabSetting.Controls.Add(Me.lblCapCountryMessage)
        Me.tabSetting.Controls.Add(Me.txtCountryMessage)
        Me.tabSetting.Controls.Add(Me.lblCapSubjectMessage)
        Me.tabSetting.Controls.Add(Me.txtSubjectMessage)
        Me.tabSetting.Controls.Add(Me.lblCapUrlMessage)
        Me.tabSetting.Controls.Add(Me.txtUrlMessage)
        Me.tabSetting.Controls.Add(Me.lblCapMessageMessage)
        Me.tabSetting.Controls.Add(Me.txtMessageMessage)
        Me.tabSetting.Location = New System.Drawing.Point(4, 22)
        Me.tabSetting.Name = "tabSetting"
        Me.tabSetting.Size = New System.Drawing.Size(1264, 660)
        Me.tabSetting.TabIndex = 6
        Me.tabSetting.Text = "Setting"
        Me.tabSetting.UseVisualStyleBackColor = True
        '
        'lblKeywordList
        '
        Me.lblKeywordList.AutoSize = True
        Me.lblKeywordList.Location = New System.Drawing.Point(10, 13)
        Me.lblKeywordList.Name = "lblKeywordList"
        Me.lblKeywordList.Size = New System.Drawing.Size(95, 13)
        Me.lblKeywordList.TabIndex = 0
        Me.lblKeywordList.Text = "Keyword List:"
        '
        'cmbKeywordList
        '
        Me.cmbKeywordList.Location = New System.Drawing.Point(110, 10)
        Me.cmbKeywordList.Name = "cmbKeywordList"
        Me.cmbKeywordList.Size = New System.Drawing.Size(220, 21)
        Me.cmbKeywordList.TabIndex = 1
        '
        'cmbCommandKeywordList
        '
        Me.cmbCommandKeywordList.Location = New System.Drawing.Point(340, 10)
        Me.cmbCommandKeywordList.Name = "cmbCommandKeywordList"
        Me.cmbCommandKeywordList.Size = New System.Drawing.Size(130, 21)
        Me.cmbCommandKeywordList.TabIndex = 2
        '
        'btnGoKeywordList
        '
        Me.btnGoKeywordList.Location = New System.Drawing.Point(475, 9)
        Me.btnGoKeywordList.Name = "btnGoKeywordList"
        Me.btnGoKeywordList.Size = New System.Drawing.Size(45, 23)
        Me.btnGoKeywordList.TabIndex = 3
        Me.btnGoKeywordList.Text = "Go"
        Me.btnGoKeywordList.UseVisualStyleBackColor = True
        '
        'lblKeyword
        '
        Me.lblKeyword.AutoSize = True
        Me.lblKeyword.Location = New System.Drawing.Point(10, 43)
        Me.lblKeyword.Name = "lblKeyword"
        Me.lblKeyword.Size = New System.Drawing.Size(60, 13)
        Me.lblKeyword.TabIndex = 4
        Me.lblKeyword.Text = "Keyword:"
        '
        'txtKeyword
        '
        Me.txtKeyword.Location = New System.Drawing.Point(110, 40)
        Me.txtKeyword.Name = "txtKeyword"
        Me.txtKeyword.Size = New System.Drawing.Size(220, 20)
        Me.txtKeyword.TabIndex = 5
        '
        'lblStatusKeyword
        '
        Me.lblStatusKeyword.AutoSize = True
        Me.lblStatusKeyword.Location = New System.Drawing.Point(340, 43)
        Me.lblStatusKeyword.Name = "lblStatusKeyword"
        Me.lblStatusKeyword.Size = New System.Drawing.Size(53, 13)
        Me.lblStatusKeyword.TabIndex = 6
        Me.lblStatusKeyword.Text = "Status:"
        '
        'cmbStatusKeyword
        '
        Me.cmbStatusKeyword.Location = New System.Drawing.Point(400, 40)
        Me.cmbStatusKeyword.Name = "cmbStatusKeyword"
        Me.cmbStatusKeyword.Size = New System.Drawing.Size(110, 21)
        Me.cmbStatusKeyword.TabIndex = 7
        '
        'lblMainKeyword
        '
        Me.lblMainKeyword.AutoSize = True
        Me.lblMainKeyword.Location = New System.Drawing.Point(520, 43)
        Me.lblMainKeyword.Name = "lblMainKeyword"
        Me.lblMainKeyword.Size = New System.Drawing.Size(60, 13)
        Me.lblMainKeyword.TabIndex = 8
        Me.lblMainKeyword.Text = "Command:"
        '
        'cmbCommandKeyword
        '
        Me.cmbCommandKeyword.Location = New System.Drawing.Point(590, 40)
        Me.cmbCommandKeyword.Name = "cmbCommandKeyword"
        Me.cmbCommandKeyword.Size = New System.Drawing.Size(200, 21)
        Me.cmbCommandKeyword.TabIndex = 9
        '
        'btnGoKeyword
        '
        Me.btnGoKeyword.Location = New System.Drawing.Point(795, 39)
        Me.btnGoKeyword.Name = "btnGoKeyword"
        Me.btnGoKeyword.Size = New System.Drawing.Size(45, 23)
        Me.btnGoKeyword.TabIndex = 10
        Me.btnGoKeyword.Text = "Go"
        Me.btnGoKeyword.UseVisualStyleBackColor = True
        '
        'lblNoteKeywordOthers
        '
        Me.lblNoteKeywordOthers.AutoSize = True
        Me.lblNoteKeywordOthers.Location = New System.Drawing.Point(10, 73)
        Me.lblNoteKeywordOthers.Name = "lblNoteKeywordOthers"
        Me.lblNoteKeywordOthers.Size = New System.Drawing.Size(53, 13)
        Me.lblNoteKeywordOthers.TabIndex = 11
        Me.lblNoteKeywordOthers.Text = "Others:"
        '
        'cmbCommandKeywordCommand
        '
        Me.cmbCommandKeywordCommand.Location = New System.Drawing.Point(110, 70)
        Me.cmbCommandKeywordCommand.Name = "cmbCommandKeywordCommand"
        Me.cmbCommandKeywordCommand.Size = New System.Drawing.Size(220, 21)
        Me.cmbCommandKeywordCommand.TabIndex = 12
        '
        'cmbValue1KeywordCommand
        '
        Me.cmbValue1KeywordCommand.Location = New System.Drawing.Point(340, 70)
        Me.cmbValue1KeywordCommand.Name = "cmbValue1KeywordCommand"
        Me.cmbValue1KeywordCommand.Size = New System.Drawing.Size(170, 21)
        Me.cmbValue1KeywordCommand.TabIndex = 13
        '
        'lblNoteKeywordCommand
        '
        Me.lblNoteKeywordCommand.Location = New System.Drawing.Point(520, 73)
        Me.lblNoteKeywordCommand.Name = "lblNoteKeywordCommand"
        Me.lblNoteKeywordCommand.Size = New System.Drawing.Size(150, 17)
        Me.lblNoteKeywordCommand.TabIndex = 14
        Me.lblNoteKeywordCommand.Text = "[Value]"
        '
        'btnGoKeywordCommand
        '
        Me.btnGoKeywordCommand.Location = New System.Drawing.Point(675, 69)
        Me.btnGoKeywordCommand.Name = "btnGoKeywordCommand"
        Me.btnGoKeywordCommand.Size = New System.Drawing.Size(45, 23)
        Me.btnGoKeywordCommand.TabIndex = 15
        Me.btnGoKeywordCommand.Text = "Go"
        Me.btnGoKeywordCommand.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Import File:"
        '
        'txtPathKeywordCommand
        '
        Me.txtPathKeywordCommand.Location = New System.Drawing.Point(110, 100)
        Me.txtPathKeywordCommand.Name = "txtPathKeywordCommand"
        Me.txtPathKeywordCommand.Size = New System.Drawing.Size(400, 20)
        Me.txtPathKeywordCommand.TabIndex = 17
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(520, 99)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(80, 23)
        Me.btnBrowse.TabIndex = 18
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'chkAllKeyword
        '
        Me.chkAllKeyword.AutoSize = True
        Me.chkAllKeyword.Location = New System.Drawing.Point(10, 132)
        Me.chkAllKeyword.Name = "chkAllKeyword"
        Me.chkAllKeyword.Size = New System.Drawing.Size(94, 17)
        Me.chkAllKeyword.TabIndex = 19
        Me.chkAllKeyword.Text = "Select All"
        Me.chkAllKeyword.UseVisualStyleBackColor = True
        '
        'lblRecordCountKeywords
        '
        Me.lblRecordCountKeywords.Location = New System.Drawing.Point(110, 133)
        Me.lblRecordCountKeywords.Name = "lblRecordCountKeywords"
        Me.lblRecordCountKeywords.Size = New System.Drawing.Size(150, 17)
        Me.lblRecordCountKeywords.TabIndex = 20
        Me.lblRecordCountKeywords.Text = "0 Record(s)"
        '
        'btnChangeStatus
        '
        Me.btnChangeStatus.Location = New System.Drawing.Point(270, 129)
        Me.btnChangeStatus.Name = "btnChangeStatus"
        Me.btnChangeStatus.Size = New System.Drawing.Size(100, 23)
        Me.btnChangeStatus.TabIndex = 21
        Me.btnChangeStatus.Text = "Change Status"
        Me.btnChangeStatus.UseVisualStyleBackColor = True
        '
        'btnResizeKeyword
        '
        Me.btnResizeKeyword.Location = New System.Drawing.Point(380, 129)
        Me.btnResizeKeyword.Name = "btnResizeKeyword"
        Me.btnResizeKeyword.Size = New System.Drawing.Size(75, 23)
        Me.btnResizeKeyword.TabIndex = 22
        Me.btnResizeKeyword.Text = "Resize"
        Me.btnResizeKeyword.UseVisualStyleBackColor = True
        '
        'dgKeyword
        '
        Me.dgKeyword.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgKeyword.Location = New System.Drawing.Point(10, 160)
        Me.dgKeyword.Name = "dgKeyword"
        Me.dgKeyword.Size = New System.Drawing.Size(1240, 485)
        Me.dgKeyword.TabIndex = 23
        '
        'lblResearch
        '
        Me.lblResearch.AutoSize = True
        Me.lblResearch.Location = New System.Drawing.Point(10, 13)
        Me.lblResearch.Name = "lblResearch"
        Me.lblResearch.Size = New System.Drawing.Size(67, 13)
        Me.lblResearch.TabIndex = 0
        Me.lblResearch.Text = "Research:"
        '
        'cmbCommandFindContact
        '
        Me.cmbCommandFindContact.Location = New System.Drawing.Point(80, 10)
        Me.cmbCommandFindContact.Name = "cmbCommandFindContact"
        Me.cmbCommandFindContact.Size = New System.Drawing.Size(280, 21)
        Me.cmbCommandFindContact.TabIndex = 1
        '
        'cmbValue1FindContact
        '
        Me.cmbValue1FindContact.Location = New System.Drawing.Point(370, 10)
        Me.cmbValue1FindContact.Name = "cmbValue1FindContact"
        Me.cmbValue1FindContact.Size = New System.Drawing.Size(200, 21)
        Me.cmbValue1FindContact.TabIndex = 2
        '
        'cmbValue2FindContact
        '
        Me.cmbValue2FindContact.Location = New System.Drawing.Point(575, 10)
        Me.cmbValue2FindContact.Name = "cmbValue2FindContact"
        Me.cmbValue2FindContact.Size = New System.Drawing.Size(200, 21)
        Me.cmbValue2FindContact.TabIndex = 3
        '
        'cmbValue3FindContact
        '
        Me.cmbValue3FindContact.Location = New System.Drawing.Point(780, 10)
        Me.cmbValue3FindContact.Name = "cmbValue3FindContact"
        Me.cmbValue3FindContact.Size = New System.Drawing.Size(120, 21)
        Me.cmbValue3FindContact.TabIndex = 4
        '
        'cmbValue4FindContact
        '
        Me.cmbValue4FindContact.Location = New System.Drawing.Point(905, 10)
        Me.cmbValue4FindContact.Name = "cmbValue4FindContact"
        Me.cmbValue4FindContact.Size = New System.Drawing.Size(120, 21)
        Me.cmbValue4FindContact.TabIndex = 5
        '
        'btnGoFindContact
        '
        Me.btnGoFindContact.Location = New System.Drawing.Point(1030, 9)
        Me.btnGoFindContact.Name = "btnGoFindContact"
        Me.btnGoFindContact.Size = New System.Drawing.Size(45, 23)
        Me.btnGoFindContact.TabIndex = 6
        Me.btnGoFindContact.Text = "Go"
        Me.btnGoFindContact.UseVisualStyleBackColor = True
        '
        'lblInstruction1FindContact
        '
        Me.lblInstruction1FindContact.Location = New System.Drawing.Point(370, 35)
        Me.lblInstruction1FindContact.Name = "lblInstruction1FindContact"
        Me.lblInstruction1FindContact.Size = New System.Drawing.Size(200, 17)
        Me.lblInstruction1FindContact.TabIndex = 7
        Me.lblInstruction1FindContact.Text = "[Value 1]"
        '
        'lblNote2GetFindContact
        '
        Me.lblNote2GetFindContact.Location = New System.Drawing.Point(575, 35)
        Me.lblNote2GetFindContact.Name = "lblNote2GetFindContact"
        Me.lblNote2GetFindContact.Size = New System.Drawing.Size(200, 17)
        Me.lblNote2GetFindContact.TabIndex = 8
        Me.lblNote2GetFindContact.Text = "[Value 2]"
        '
        'lblNote3GetFindContact
        '
        Me.lblNote3GetFindContact.Location = New System.Drawing.Point(780, 35)
        Me.lblNote3GetFindContact.Name = "lblNote3GetFindContact"
        Me.lblNote3GetFindContact.Size = New System.Drawing.Size(120, 17)
        Me.lblNote3GetFindContact.TabIndex = 9
        Me.lblNote3GetFindContact.Text = "[Value 3]"
        '
        'lblNote4GetFindContact
        '
        Me.lblNote4GetFindContact.Location = New System.Drawing.Point(905, 35)
        Me.lblNote4GetFindContact.Name = "lblNote4GetFindContact"
        Me.lblNote4GetFindContact.Size = New System.Drawing.Size(120, 17)
        Me.lblNote4GetFindContact.TabIndex = 10
        Me.lblNote4GetFindContact.Text = "[Value 4]"
        '
        'lblOthersResearch
        '
        Me.lblOthersResearch.AutoSize = True
        Me.lblOthersResearch.Location = New System.Drawing.Point(10, 61)
        Me.lblOthersResearch.Name = "lblOthersResearch"
        Me.lblOthersResearch.Size = New System.Drawing.Size(53, 13)
        Me.lblOthersResearch.TabIndex = 11
        Me.lblOthersResearch.Text = "Others:"
        '
        'cmbCommandFindContactCommand
        '
        Me.cmbCommandFindContactCommand.Location = New System.Drawing.Point(80, 58)
        Me.cmbCommandFindContactCommand.Name = "cmbCommandFindContactCommand"
        Me.cmbCommandFindContactCommand.Size = New System.Drawing.Size(280, 21)
        Me.cmbCommandFindContactCommand.TabIndex = 12
        '
        'cmbValue1FindContactCommand
        '
        Me.cmbValue1FindContactCommand.Location = New System.Drawing.Point(370, 58)
        Me.cmbValue1FindContactCommand.Name = "cmbValue1FindContactCommand"
        Me.cmbValue1FindContactCommand.Size = New System.Drawing.Size(200, 21)
        Me.cmbValue1FindContactCommand.TabIndex = 13
        '
        'btnGoFindContactCommand
        '
        Me.btnGoFindContactCommand.Location = New System.Drawing.Point(575, 57)
        Me.btnGoFindContactCommand.Name = "btnGoFindContactCommand"
        Me.btnGoFindContactCommand.Size = New System.Drawing.Size(45, 23)
        Me.btnGoFindContactCommand.TabIndex = 14
        Me.btnGoFindContactCommand.Text = "Go"
        Me.btnGoFindContactCommand.UseVisualStyleBackColor = True
        '
        'lblInstructionFindContactCommand
        '
        Me.lblInstructionFindContactCommand.Location = New System.Drawing.Point(630, 61)
        Me.lblInstructionFindContactCommand.Name = "lblInstructionFindContactCommand"
        Me.lblInstructionFindContactCommand.Size = New System.Drawing.Size(400, 17)
        Me.lblInstructionFindContactCommand.TabIndex = 15
        Me.lblInstructionFindContactCommand.Text = "-"
        '
        'chkAllFindContact
        '
        Me.chkAllFindContact.AutoSize = True
        Me.chkAllFindContact.Location = New System.Drawing.Point(10, 90)
        Me.chkAllFindContact.Name = "chkAllFindContact"
        Me.chkAllFindContact.Size = New System.Drawing.Size(94, 17)
        Me.chkAllFindContact.TabIndex = 16
        Me.chkAllFindContact.Text = "Select All"
        Me.chkAllFindContact.UseVisualStyleBackColor = True
        '
        'lblRecordCountFindContact
        '
        Me.lblRecordCountFindContact.Location = New System.Drawing.Point(110, 91)
        Me.lblRecordCountFindContact.Name = "lblRecordCountFindContact"
        Me.lblRecordCountFindContact.Size = New System.Drawing.Size(150, 17)
        Me.lblRecordCountFindContact.TabIndex = 17
        Me.lblRecordCountFindContact.Text = "0 Record(s)"
        '
        'btnResizeGetUrls
        '
        Me.btnResizeGetUrls.Location = New System.Drawing.Point(270, 87)
        Me.btnResizeGetUrls.Name = "btnResizeGetUrls"
        Me.btnResizeGetUrls.Size = New System.Drawing.Size(75, 23)
        Me.btnResizeGetUrls.TabIndex = 18
        Me.btnResizeGetUrls.Text = "Resize"
        Me.btnResizeGetUrls.UseVisualStyleBackColor = True
        '
        'lblKeywordIndex
        '
        Me.lblKeywordIndex.Location = New System.Drawing.Point(355, 91)
        Me.lblKeywordIndex.Name = "lblKeywordIndex"
        Me.lblKeywordIndex.Size = New System.Drawing.Size(895, 17)
        Me.lblKeywordIndex.TabIndex = 19
        Me.lblKeywordIndex.Text = "Status: -"
        '
        'dgFindContact
        '
        Me.dgFindContact.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFindContact.Location = New System.Drawing.Point(10, 118)
        Me.dgFindContact.Name = "dgFindContact"
        Me.dgFindContact.Size = New System.Drawing.Size(760, 527)
        Me.dgFindContact.TabIndex = 20
        '
        'wbGetSER
        '
        Me.wbGetSER.Location = New System.Drawing.Point(780, 118)
        Me.wbGetSER.Name = "wbGetSER"
        Me.wbGetSER.Size = New System.Drawing.Size(470, 258)
        Me.wbGetSER.TabIndex = 21
        '
        'wbFindTarget
        '
        Me.wbFindTarget.Location = New System.Drawing.Point(780, 386)
        Me.wbFindTarget.Name = "wbFindTarget"
        Me.wbFindTarget.Size = New System.Drawing.Size(470, 259)
        Me.wbFindTarget.TabIndex = 22
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 13)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(95, 13)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Contact List:"
        '
        'cmbContactListName
        '
        Me.cmbContactListName.Location = New System.Drawing.Point(110, 10)
        Me.cmbContactListName.Name = "cmbContactListName"
        Me.cmbContactListName.Size = New System.Drawing.Size(220, 21)
        Me.cmbContactListName.TabIndex = 1
        '
        'cmbCommandContactList
        '
        Me.cmbCommandContactList.Location = New System.Drawing.Point(340, 10)
        Me.cmbCommandContactList.Name = "cmbCommandContactList"
        Me.cmbCommandContactList.Size = New System.Drawing.Size(120, 21)
        Me.cmbCommandContactList.TabIndex = 2
        '
        'btnGoContactList
        '
        Me.btnGoContactList.Location = New System.Drawing.Point(465, 9)
        Me.btnGoContactList.Name = "btnGoContactList"
        Me.btnGoContactList.Size = New System.Drawing.Size(45, 23)
        Me.btnGoContactList.TabIndex = 3
        Me.btnGoContactList.Text = "Go"
        Me.btnGoContactList.UseVisualStyleBackColor = True
        '
        'btnAllUrls
        '
        Me.btnAllUrls.Location = New System.Drawing.Point(520, 9)
        Me.btnAllUrls.Name = "btnAllUrls"
        Me.btnAllUrls.Size = New System.Drawing.Size(80, 23)
        Me.btnAllUrls.TabIndex = 4
        Me.btnAllUrls.Text = "All Urls"
        Me.btnAllUrls.UseVisualStyleBackColor = True
        '
        'tabContact
        '
        Me.tabContact.Controls.Add(Me.tabList)
        Me.tabContact.Controls.Add(Me.tabFormInfo)
        Me.tabContact.Location = New System.Drawing.Point(6, 40)
        Me.tabContact.Name = "tabContact"
        Me.tabContact.SelectedIndex = 0
        Me.tabContact.Size = New System.Drawing.Size(1248, 606)
        Me.tabContact.TabIndex = 5
        '
        'tabList
        '
        Me.tabList.Controls.Add(Me.lblUrl)
        Me.tabList.Controls.Add(Me.txtUrlContactContact)
        Me.tabList.Controls.Add(Me.lblUrlStatus)
        Me.tabList.Controls.Add(Me.cmbStatusContactContact)
        Me.tabList.Controls.Add(Me.lblType)
        Me.tabList.Controls.Add(Me.cmbCommandContactContact)
        Me.tabList.Controls.Add(Me.btnGoContactContact)
        Me.tabList.Controls.Add(Me.lblCapContactCommand)
        Me.tabList.Controls.Add(Me.cmbCommandContactCommand)
        Me.tabList.Controls.Add(Me.cmbValue1ContactCommand)
        Me.tabList.Controls.Add(Me.btnGoContactCommand)
        Me.tabList.Controls.Add(Me.chkAllContact)
        Me.tabList.Controls.Add(Me.lblRecordCountContact)
        Me.tabList.Controls.Add(Me.btnResize)
        Me.tabList.Controls.Add(Me.dgContact)
        Me.tabList.Controls.Add(Me.wbUrl)
        Me.tabList.Location = New System.Drawing.Point(4, 22)
        Me.tabList.Name = "tabList"
        Me.tabList.Size = New System.Drawing.Size(1240, 580)
        Me.tabList.TabIndex = 0
        Me.tabList.Text = "List"
        Me.tabList.UseVisualStyleBackColor = True
        '
        'tabFormInfo
        '
        Me.tabFormInfo.Controls.Add(Me.Label70)
        Me.tabFormInfo.Controls.Add(Me.Label55)
        Me.tabFormInfo.Controls.Add(Me.cmbUrlFormInfo)
        Me.tabFormInfo.Controls.Add(Me.btnMovePreviousFormInfo)
        Me.tabFormInfo.Controls.Add(Me.btnMoveNextFormInfo)
        Me.tabFormInfo.Controls.Add(Me.Label72)
        Me.tabFormInfo.Controls.Add(Me.lblRecordCountFormInfo)
        Me.tabFormInfo.Controls.Add(Me.Label52)
        Me.tabFormInfo.Controls.Add(Me.cmbCommandEditFormInfo)
        Me.tabFormInfo.Controls.Add(Me.btnGoFormInfo)
        Me.tabFormInfo.Controls.Add(Me.Label64)
        Me.tabFormInfo.Controls.Add(Me.cmbSubmitTypeFormInfo)
        Me.tabFormInfo.Controls.Add(Me.Label65)
        Me.tabFormInfo.Controls.Add(Me.cmbSubmitValue)
        Me.tabFormInfo.Controls.Add(Me.Label1)
        Me.tabFormInfo.Controls.Add(Me.cmbStatusFormInfo)
        Me.tabFormInfo.Controls.Add(Me.btnUpdateStatusFormInfo)
        Me.tabFormInfo.Controls.Add(Me.Label69)
        Me.tabFormInfo.Controls.Add(Me.Label66)
        Me.tabFormInfo.Controls.Add(Me.cmbFieldNameFormInfo)
        Me.tabFormInfo.Controls.Add(Me.Label67)
        Me.tabFormInfo.Controls.Add(Me.cmbFieldValueFormInfo)
        Me.tabFormInfo.Controls.Add(Me.Label68)
        Me.tabFormInfo.Controls.Add(Me.cmbCommandFieldFormInfo)
        Me.tabFormInfo.Controls.Add(Me.btnGoFieldFormInfo)
        Me.tabFormInfo.Controls.Add(Me.dgFieldFormInfo)
        Me.tabFormInfo.Location = New System.Drawing.Point(4, 22)
        Me.tabFormInfo.Name = "tabFormInfo"
        Me.tabFormInfo.Size = New System.Drawing.Size(1240, 580)
        Me.tabFormInfo.TabIndex = 1
        Me.tabFormInfo.Text = "Form Info"
        Me.tabFormInfo.UseVisualStyleBackColor = True
        '
        'lblUrl
        '
        Me.lblUrl.AutoSize = True
        Me.lblUrl.Location = New System.Drawing.Point(8, 11)
        Me.lblUrl.Name = "lblUrl"
        Me.lblUrl.Size = New System.Drawing.Size(32, 13)
        Me.lblUrl.TabIndex = 0
        Me.lblUrl.Text = "Url:"
        '
        'txtUrlContactContact
        '
        Me.txtUrlContactContact.Location = New System.Drawing.Point(70, 8)
        Me.txtUrlContactContact.Name = "txtUrlContactContact"
        Me.txtUrlContactContact.Size = New System.Drawing.Size(300, 20)
        Me.txtUrlContactContact.TabIndex = 1
        '
        'lblUrlStatus
        '
        Me.lblUrlStatus.AutoSize = True
        Me.lblUrlStatus.Location = New System.Drawing.Point(380, 11)
        Me.lblUrlStatus.Name = "lblUrlStatus"
        Me.lblUrlStatus.Size = New System.Drawing.Size(53, 13)
        Me.lblUrlStatus.TabIndex = 2
        Me.lblUrlStatus.Text = "Status:"
        '
        'cmbStatusContactContact
        '
        Me.cmbStatusContactContact.Location = New System.Drawing.Point(435, 8)
        Me.cmbStatusContactContact.Name = "cmbStatusContactContact"
        Me.cmbStatusContactContact.Size = New System.Drawing.Size(120, 21)
        Me.cmbStatusContactContact.TabIndex = 3
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(565, 11)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(60, 13)
        Me.lblType.TabIndex = 4
        Me.lblType.Text = "Command:"
        '
        'cmbCommandContactContact
        '
        Me.cmbCommandContactContact.Location = New System.Drawing.Point(630, 8)
        Me.cmbCommandContactContact.Name = "cmbCommandContactContact"
        Me.cmbCommandContactContact.Size = New System.Drawing.Size(200, 21)
        Me.cmbCommandContactContact.TabIndex = 5
        '
        'btnGoContactContact
        '
        Me.btnGoContactContact.Location = New System.Drawing.Point(835, 7)
        Me.btnGoContactContact.Name = "btnGoContactContact"
        Me.btnGoContactContact.Size = New System.Drawing.Size(45, 23)
        Me.btnGoContactContact.TabIndex = 6
        Me.btnGoContactContact.Text = "Go"
        Me.btnGoContactContact.UseVisualStyleBackColor = True
        '
        'lblCapContactCommand
        '
        Me.lblCapContactCommand.AutoSize = True
        Me.lblCapContactCommand.Location = New System.Drawing.Point(8, 41)
        Me.lblCapContactCommand.Name = "lblCapContactCommand"
        Me.lblCapContactCommand.Size = New System.Drawing.Size(53, 13)
        Me.lblCapContactCommand.TabIndex = 7
        Me.lblCapContactCommand.Text = "Others:"
        '
        'cmbCommandContactCommand
        '
        Me.cmbCommandContactCommand.Location = New System.Drawing.Point(70, 38)
        Me.cmbCommandContactCommand.Name = "cmbCommandContactCommand"
        Me.cmbCommandContactCommand.Size = New System.Drawing.Size(300, 21)
        Me.cmbCommandContactCommand.TabIndex = 8
        '
        'cmbValue1ContactCommand
        '
        Me.cmbValue1ContactCommand.Location = New System.Drawing.Point(380, 38)
        Me.cmbValue1ContactCommand.Name = "cmbValue1ContactCommand"
        Me.cmbValue1ContactCommand.Size = New System.Drawing.Size(175, 21)
        Me.cmbValue1ContactCommand.TabIndex = 9
        '
        'btnGoContactCommand
        '
        Me.btnGoContactCommand.Location = New System.Drawing.Point(565, 37)
        Me.btnGoContactCommand.Name = "btnGoContactCommand"
        Me.btnGoContactCommand.Size = New System.Drawing.Size(45, 23)
        Me.btnGoContactCommand.TabIndex = 10
        Me.btnGoContactCommand.Text = "Go"
        Me.btnGoContactCommand.UseVisualStyleBackColor = True
        '
        'chkAllContact
        '
        Me.chkAllContact.AutoSize = True
        Me.chkAllContact.Location = New System.Drawing.Point(8, 70)
        Me.chkAllContact.Name = "chkAllContact"
        Me.chkAllContact.Size = New System.Drawing.Size(94, 17)
        Me.chkAllContact.TabIndex = 11
        Me.chkAllContact.Text = "Select All"
        Me.chkAllContact.UseVisualStyleBackColor = True
        '
        'lblRecordCountContact
        '
        Me.lblRecordCountContact.Location = New System.Drawing.Point(110, 71)
        Me.lblRecordCountContact.Name = "lblRecordCountContact"
        Me.lblRecordCountContact.Size = New System.Drawing.Size(150, 17)
        Me.lblRecordCountContact.TabIndex = 12
        Me.lblRecordCountContact.Text = "0 Record(s)"
        '
        'btnResize
        '
        Me.btnResize.Location = New System.Drawing.Point(270, 67)
        Me.btnResize.Name = "btnResize"
        Me.btnResize.Size = New System.Drawing.Size(75, 23)
        Me.btnResize.TabIndex = 13
        Me.btnResize.Text = "Resize"
        Me.btnResize.UseVisualStyleBackColor = True
        '
        'dgContact
        '
        Me.dgContact.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgContact.Location = New System.Drawing.Point(8, 96)
        Me.dgContact.Name = "dgContact"
        Me.dgContact.Size = New System.Drawing.Size(820, 476)
        Me.dgContact.TabIndex = 14
        '
        'wbUrl
        '
        Me.wbUrl.Location = New System.Drawing.Point(838, 96)
        Me.wbUrl.Name = "wbUrl"
        Me.wbUrl.Size = New System.Drawing.Size(394, 476)
        Me.wbUrl.TabIndex = 15
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(8, 8)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(116, 13)
        Me.Label70.TabIndex = 0
        Me.Label70.Text = "Form Information"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(8, 33)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(32, 13)
        Me.Label55.TabIndex = 1
        Me.Label55.Text = "Url:"
        '
        'cmbUrlFormInfo
        '
        Me.cmbUrlFormInfo.Location = New System.Drawing.Point(100, 30)
        Me.cmbUrlFormInfo.Name = "cmbUrlFormInfo"
        Me.cmbUrlFormInfo.Size = New System.Drawing.Size(295, 21)
        Me.cmbUrlFormInfo.TabIndex = 2
        '
        'btnMovePreviousFormInfo
        '
        Me.btnMovePreviousFormInfo.Location = New System.Drawing.Point(400, 29)
        Me.btnMovePreviousFormInfo.Name = "btnMovePreviousFormInfo"
        Me.btnMovePreviousFormInfo.Size = New System.Drawing.Size(80, 23)
        Me.btnMovePreviousFormInfo.TabIndex = 3
        Me.btnMovePreviousFormInfo.Text = "< Previous"
        Me.btnMovePreviousFormInfo.UseVisualStyleBackColor = True
        '
        'btnMoveNextFormInfo
        '
        Me.btnMoveNextFormInfo.Location = New System.Drawing.Point(485, 29)
        Me.btnMoveNextFormInfo.Name = "btnMoveNextFormInfo"
        Me.btnMoveNextFormInfo.Size = New System.Drawing.Size(80, 23)
        Me.btnMoveNextFormInfo.TabIndex = 4
        Me.btnMoveNextFormInfo.Text = "Next >"
        Me.btnMoveNextFormInfo.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(575, 33)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(53, 13)
        Me.Label72.TabIndex = 5
        Me.Label72.Text = "Record:"
        '
        'lblRecordCountFormInfo
        '
        Me.lblRecordCountFormInfo.Location = New System.Drawing.Point(635, 33)
        Me.lblRecordCountFormInfo.Name = "lblRecordCountFormInfo"
        Me.lblRecordCountFormInfo.Size = New System.Drawing.Size(150, 17)
        Me.lblRecordCountFormInfo.TabIndex = 6
        Me.lblRecordCountFormInfo.Text = "- of -"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(8, 61)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(60, 13)
        Me.Label52.TabIndex = 7
        Me.Label52.Text = "Command:"
        '
        'cmbCommandEditFormInfo
        '
        Me.cmbCommandEditFormInfo.Location = New System.Drawing.Point(100, 58)
        Me.cmbCommandEditFormInfo.Name = "cmbCommandEditFormInfo"
        Me.cmbCommandEditFormInfo.Size = New System.Drawing.Size(145, 21)
        Me.cmbCommandEditFormInfo.TabIndex = 8
        '
        'btnGoFormInfo
        '
        Me.btnGoFormInfo.Location = New System.Drawing.Point(250, 57)
        Me.btnGoFormInfo.Name = "btnGoFormInfo"
        Me.btnGoFormInfo.Size = New System.Drawing.Size(45, 23)
        Me.btnGoFormInfo.TabIndex = 9
        Me.btnGoFormInfo.Text = "Go"
        Me.btnGoFormInfo.UseVisualStyleBackColor = True
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(8, 89)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(88, 13)
        Me.Label64.TabIndex = 10
        Me.Label64.Text = "Submit Type:"
        '
        'cmbSubmitTypeFormInfo
        '
        Me.cmbSubmitTypeFormInfo.Location = New System.Drawing.Point(100, 86)
        Me.cmbSubmitTypeFormInfo.Name = "cmbSubmitTypeFormInfo"
        Me.cmbSubmitTypeFormInfo.Size = New System.Drawing.Size(195, 21)
        Me.cmbSubmitTypeFormInfo.TabIndex = 11
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(305, 89)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(95, 13)
        Me.Label65.TabIndex = 12
        Me.Label65.Text = "Submit Value:"
        '
        'cmbSubmitValue
        '
        Me.cmbSubmitValue.Location = New System.Drawing.Point(400, 86)
        Me.cmbSubmitValue.Name = "cmbSubmitValue"
        Me.cmbSubmitValue.Size = New System.Drawing.Size(150, 21)
        Me.cmbSubmitValue.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 117)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Status:"
        '
        'cmbStatusFormInfo
        '
        Me.cmbStatusFormInfo.Location = New System.Drawing.Point(100, 114)
        Me.cmbStatusFormInfo.Name = "cmbStatusFormInfo"
        Me.cmbStatusFormInfo.Size = New System.Drawing.Size(145, 21)
        Me.cmbStatusFormInfo.TabIndex = 15
        '
        'btnUpdateStatusFormInfo
        '
        Me.btnUpdateStatusFormInfo.Location = New System.Drawing.Point(250, 113)
        Me.btnUpdateStatusFormInfo.Name = "btnUpdateStatusFormInfo"
        Me.btnUpdateStatusFormInfo.Size = New System.Drawing.Size(100, 23)
        Me.btnUpdateStatusFormInfo.TabIndex = 16
        Me.btnUpdateStatusFormInfo.Text = "Update Status"
        Me.btnUpdateStatusFormInfo.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(8, 148)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(81, 13)
        Me.Label69.TabIndex = 17
        Me.Label69.Text = "Form Fields"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(8, 173)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(81, 13)
        Me.Label66.TabIndex = 18
        Me.Label66.Text = "Field Name:"
        '
        'cmbFieldNameFormInfo
        '
        Me.cmbFieldNameFormInfo.Location = New System.Drawing.Point(100, 170)
        Me.cmbFieldNameFormInfo.Name = "cmbFieldNameFormInfo"
        Me.cmbFieldNameFormInfo.Size = New System.Drawing.Size(195, 21)
        Me.cmbFieldNameFormInfo.TabIndex = 19
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(305, 173)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(88, 13)
        Me.Label67.TabIndex = 20
        Me.Label67.Text = "Field Value:"
        '
        'cmbFieldValueFormInfo
        '
        Me.cmbFieldValueFormInfo.Location = New System.Drawing.Point(400, 170)
        Me.cmbFieldValueFormInfo.Name = "cmbFieldValueFormInfo"
        Me.cmbFieldValueFormInfo.Size = New System.Drawing.Size(200, 21)
        Me.cmbFieldValueFormInfo.TabIndex = 21
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(610, 173)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(60, 13)
        Me.Label68.TabIndex = 22
        Me.Label68.Text = "Command:"
        '
        'cmbCommandFieldFormInfo
        '
        Me.cmbCommandFieldFormInfo.Location = New System.Drawing.Point(675, 170)
        Me.cmbCommandFieldFormInfo.Name = "cmbCommandFieldFormInfo"
        Me.cmbCommandFieldFormInfo.Size = New System.Drawing.Size(120, 21)
        Me.cmbCommandFieldFormInfo.TabIndex = 23
        '
        'btnGoFieldFormInfo
        '
        Me.btnGoFieldFormInfo.Location = New System.Drawing.Point(800, 169)
        Me.btnGoFieldFormInfo.Name = "btnGoFieldFormInfo"
        Me.btnGoFieldFormInfo.Size = New System.Drawing.Size(45, 23)
        Me.btnGoFieldFormInfo.TabIndex = 24
        Me.btnGoFieldFormInfo.Text = "Go"
        Me.btnGoFieldFormInfo.UseVisualStyleBackColor = True
        '
        'dgFieldFormInfo
        '
        Me.dgFieldFormInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFieldFormInfo.Location = New System.Drawing.Point(8, 200)
        Me.dgFieldFormInfo.Name = "dgFieldFormInfo"
        Me.dgFieldFormInfo.Size = New System.Drawing.Size(1224, 372)
        Me.dgFieldFormInfo.TabIndex = 25
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 13)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Command:"
        '
        'cmbCommandFillFormCommand
        '
        Me.cmbCommandFillFormCommand.Location = New System.Drawing.Point(80, 10)
        Me.cmbCommandFillFormCommand.Name = "cmbCommandFillFormCommand"
        Me.cmbCommandFillFormCommand.Size = New System.Drawing.Size(200, 21)
        Me.cmbCommandFillFormCommand.TabIndex = 1
        '
        'lblTitle1FillFormCommand
        '
        Me.lblTitle1FillFormCommand.Location = New System.Drawing.Point(290, 13)
        Me.lblTitle1FillFormCommand.Name = "lblTitle1FillFormCommand"
        Me.lblTitle1FillFormCommand.Size = New System.Drawing.Size(55, 17)
        Me.lblTitle1FillFormCommand.TabIndex = 2
        Me.lblTitle1FillFormCommand.Text = "Value:"
        '
        'cmbValue1FillFormCommand
        '
        Me.cmbValue1FillFormCommand.Location = New System.Drawing.Point(350, 10)
        Me.cmbValue1FillFormCommand.Name = "cmbValue1FillFormCommand"
        Me.cmbValue1FillFormCommand.Size = New System.Drawing.Size(160, 21)
        Me.cmbValue1FillFormCommand.TabIndex = 3
        '
        'lblTitle2FillFormCommand
        '
        Me.lblTitle2FillFormCommand.Location = New System.Drawing.Point(520, 13)
        Me.lblTitle2FillFormCommand.Name = "lblTitle2FillFormCommand"
        Me.lblTitle2FillFormCommand.Size = New System.Drawing.Size(55, 17)
        Me.lblTitle2FillFormCommand.TabIndex = 4
        Me.lblTitle2FillFormCommand.Text = "Value:"
        '
        'cmbValue2FillFormCommand
        '
        Me.cmbValue2FillFormCommand.Location = New System.Drawing.Point(580, 10)
        Me.cmbValue2FillFormCommand.Name = "cmbValue2FillFormCommand"
        Me.cmbValue2FillFormCommand.Size = New System.Drawing.Size(120, 21)
        Me.cmbValue2FillFormCommand.TabIndex = 5
        '
        'btnGoFillFormCommand
        '
        Me.btnGoFillFormCommand.Location = New System.Drawing.Point(705, 9)
        Me.btnGoFillFormCommand.Name = "btnGoFillFormCommand"
        Me.btnGoFillFormCommand.Size = New System.Drawing.Size(70, 23)
        Me.btnGoFillFormCommand.TabIndex = 6
        Me.btnGoFillFormCommand.Text = "Go"
        Me.btnGoFillFormCommand.UseVisualStyleBackColor = True
        '
        'chkAutoNext
        '
        Me.chkAutoNext.AutoSize = True
        Me.chkAutoNext.Location = New System.Drawing.Point(785, 12)
        Me.chkAutoNext.Name = "chkAutoNext"
        Me.chkAutoNext.Size = New System.Drawing.Size(87, 17)
        Me.chkAutoNext.TabIndex = 7
        Me.chkAutoNext.Text = "Auto Next"
        Me.chkAutoNext.UseVisualStyleBackColor = True
        '
        'lblUrlFillForm
        '
        Me.lblUrlFillForm.Location = New System.Drawing.Point(10, 43)
        Me.lblUrlFillForm.Name = "lblUrlFillForm"
        Me.lblUrlFillForm.Size = New System.Drawing.Size(500, 17)
        Me.lblUrlFillForm.TabIndex = 8
        Me.lblUrlFillForm.Text = "Url: -"
        '
        'btnMovePreviousFillForm
        '
        Me.btnMovePreviousFillForm.Location = New System.Drawing.Point(520, 39)
        Me.btnMovePreviousFillForm.Name = "btnMovePreviousFillForm"
        Me.btnMovePreviousFillForm.Size = New System.Drawing.Size(80, 23)
        Me.btnMovePreviousFillForm.TabIndex = 9
        Me.btnMovePreviousFillForm.Text = "< Previous"
        Me.btnMovePreviousFillForm.UseVisualStyleBackColor = True
        '
        'btnMoveNextFillForm
        '
        Me.btnMoveNextFillForm.Location = New System.Drawing.Point(605, 39)
        Me.btnMoveNextFillForm.Name = "btnMoveNextFillForm"
        Me.btnMoveNextFillForm.Size = New System.Drawing.Size(80, 23)
        Me.btnMoveNextFillForm.TabIndex = 10
        Me.btnMoveNextFillForm.Text = "Next >"
        Me.btnMoveNextFillForm.UseVisualStyleBackColor = True
        '
        'lblRecordCountFillForm
        '
        Me.lblRecordCountFillForm.Location = New System.Drawing.Point(695, 43)
        Me.lblRecordCountFillForm.Name = "lblRecordCountFillForm"
        Me.lblRecordCountFillForm.Size = New System.Drawing.Size(140, 17)
        Me.lblRecordCountFillForm.TabIndex = 11
        Me.lblRecordCountFillForm.Text = "- of -"
        '
        'lblStatusFillForm
        '
        Me.lblStatusFillForm.Location = New System.Drawing.Point(845, 43)
        Me.lblStatusFillForm.Name = "lblStatusFillForm"
        Me.lblStatusFillForm.Size = New System.Drawing.Size(400, 17)
        Me.lblStatusFillForm.TabIndex = 12
        Me.lblStatusFillForm.Text = "-"
        '
        'wbFillForm
        '
        Me.wbFillForm.ContextMenuStrip = Me.ContextMenuStrip1
        Me.wbFillForm.Location = New System.Drawing.Point(10, 70)
        Me.wbFillForm.Name = "wbFillForm"
        Me.wbFillForm.Size = New System.Drawing.Size(1240, 575)
        Me.wbFillForm.TabIndex = 13
        '
        'chkOnSchedule
        '
        Me.chkOnSchedule.AutoSize = True
        Me.chkOnSchedule.Location = New System.Drawing.Point(10, 12)
        Me.chkOnSchedule.Name = "chkOnSchedule"
        Me.chkOnSchedule.Size = New System.Drawing.Size(38, 17)
        Me.chkOnSchedule.TabIndex = 0
        Me.chkOnSchedule.Text = "On"
        Me.chkOnSchedule.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(60, 13)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(95, 13)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "Contact List:"
        '
        'cmbContactListSchedule
        '
        Me.cmbContactListSchedule.Location = New System.Drawing.Point(160, 10)
        Me.cmbContactListSchedule.Name = "cmbContactListSchedule"
        Me.cmbContactListSchedule.Size = New System.Drawing.Size(190, 21)
        Me.cmbContactListSchedule.TabIndex = 2
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(360, 13)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(109, 13)
        Me.Label35.TabIndex = 3
        Me.Label35.Text = "Interval (min):"
        '
        'cmbValue1ScheduleList
        '
        Me.cmbValue1ScheduleList.Location = New System.Drawing.Point(470, 10)
        Me.cmbValue1ScheduleList.Name = "cmbValue1ScheduleList"
        Me.cmbValue1ScheduleList.Size = New System.Drawing.Size(60, 21)
        Me.cmbValue1ScheduleList.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(540, 13)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "Status:"
        '
        'cmbStatusSchedule
        '
        Me.cmbStatusSchedule.Location = New System.Drawing.Point(595, 10)
        Me.cmbStatusSchedule.Name = "cmbStatusSchedule"
        Me.cmbStatusSchedule.Size = New System.Drawing.Size(120, 21)
        Me.cmbStatusSchedule.TabIndex = 6
        '
        'btnAddSelected
        '
        Me.btnAddSelected.Location = New System.Drawing.Point(725, 9)
        Me.btnAddSelected.Name = "btnAddSelected"
        Me.btnAddSelected.Size = New System.Drawing.Size(60, 23)
        Me.btnAddSelected.TabIndex = 7
        Me.btnAddSelected.Text = "Set"
        Me.btnAddSelected.UseVisualStyleBackColor = True
        '
        'btnAddAll
        '
        Me.btnAddAll.Location = New System.Drawing.Point(790, 9)
        Me.btnAddAll.Name = "btnAddAll"
        Me.btnAddAll.Size = New System.Drawing.Size(60, 23)
        Me.btnAddAll.TabIndex = 8
        Me.btnAddAll.Text = "Start"
        Me.btnAddAll.UseVisualStyleBackColor = True
        '
        'btnResetSchedule
        '
        Me.btnResetSchedule.Location = New System.Drawing.Point(855, 9)
        Me.btnResetSchedule.Name = "btnResetSchedule"
        Me.btnResetSchedule.Size = New System.Drawing.Size(60, 23)
        Me.btnResetSchedule.TabIndex = 9
        Me.btnResetSchedule.Text = "Reset"
        Me.btnResetSchedule.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(920, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "List Command:"
        '
        'cmbCommandScheduleList
        '
        Me.cmbCommandScheduleList.Location = New System.Drawing.Point(110, 40)
        Me.cmbCommandScheduleList.Name = "cmbCommandScheduleList"
        Me.cmbCommandScheduleList.Size = New System.Drawing.Size(200, 21)
        Me.cmbCommandScheduleList.TabIndex = 12
        '
        'btnGoScheduleList
        '
        Me.btnGoScheduleList.Location = New System.Drawing.Point(315, 39)
        Me.btnGoScheduleList.Name = "btnGoScheduleList"
        Me.btnGoScheduleList.Size = New System.Drawing.Size(45, 23)
        Me.btnGoScheduleList.TabIndex = 13
        Me.btnGoScheduleList.Text = "Go"
        Me.btnGoScheduleList.UseVisualStyleBackColor = True
        '
        'chkAllScheduleList
        '
        Me.chkAllScheduleList.AutoSize = True
        Me.chkAllScheduleList.Location = New System.Drawing.Point(370, 42)
        Me.chkAllScheduleList.Name = "chkAllScheduleList"
        Me.chkAllScheduleList.Size = New System.Drawing.Size(94, 17)
        Me.chkAllScheduleList.TabIndex = 14
        Me.chkAllScheduleList.Text = "Select All"
        Me.chkAllScheduleList.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(470, 42)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(87, 17)
        Me.CheckBox1.TabIndex = 15
        Me.CheckBox1.Text = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'lblRecordCountScheduleList
        '
        Me.lblRecordCountScheduleList.Location = New System.Drawing.Point(570, 43)
        Me.lblRecordCountScheduleList.Name = "lblRecordCountScheduleList"
        Me.lblRecordCountScheduleList.Size = New System.Drawing.Size(150, 17)
        Me.lblRecordCountScheduleList.TabIndex = 16
        Me.lblRecordCountScheduleList.Text = "0 Record(s)"
        '
        'dgListSchedule
        '
        Me.dgListSchedule.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgListSchedule.Location = New System.Drawing.Point(10, 70)
        Me.dgListSchedule.Name = "dgListSchedule"
        Me.dgListSchedule.Size = New System.Drawing.Size(440, 400)
        Me.dgListSchedule.TabIndex = 17
        '
        'lblCapResultList
        '
        Me.lblCapResultList.AutoSize = True
        Me.lblCapResultList.Location = New System.Drawing.Point(10, 478)
        Me.lblCapResultList.Name = "lblCapResultList"
        Me.lblCapResultList.Size = New System.Drawing.Size(88, 13)
        Me.lblCapResultList.TabIndex = 18
        Me.lblCapResultList.Text = "Result List:"
        '
        'lstResultList
        '
        Me.lstResultList.Location = New System.Drawing.Point(10, 496)
        Me.lstResultList.Name = "lstResultList"
        Me.lstResultList.Size = New System.Drawing.Size(440, 150)
        Me.lstResultList.TabIndex = 19
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabProgress)
        Me.TabControl1.Controls.Add(Me.tabBrowser)
        Me.TabControl1.Location = New System.Drawing.Point(460, 70)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(790, 576)
        Me.TabControl1.TabIndex = 20
        '
        'tabProgress
        '
        Me.tabProgress.Controls.Add(Me.Label42)
        Me.tabProgress.Controls.Add(Me.lblIndexSchedule)
        Me.tabProgress.Controls.Add(Me.Label38)
        Me.tabProgress.Controls.Add(Me.lblCycle)
        Me.tabProgress.Controls.Add(Me.Label43)
        Me.tabProgress.Controls.Add(Me.lblCurrentUrlSchedule)
        Me.tabProgress.Controls.Add(Me.Label37)
        Me.tabProgress.Controls.Add(Me.lblCycleStartTime)
        Me.tabProgress.Controls.Add(Me.lblLastScheduleTitle)
        Me.tabProgress.Controls.Add(Me.lblLastSubmitSchedule)
        Me.tabProgress.Controls.Add(Me.Label41)
        Me.tabProgress.Controls.Add(Me.lblTotalScheduleAllTime)
        Me.tabProgress.Controls.Add(Me.lblCapTotalSchedule)
        Me.tabProgress.Controls.Add(Me.lblTotalSchedule)
        Me.tabProgress.Controls.Add(Me.Label40)
        Me.tabProgress.Controls.Add(Me.lblStartScheduleAllTime)
        Me.tabProgress.Controls.Add(Me.lblCapStartSchedule)
        Me.tabProgress.Controls.Add(Me.lblStartSchedule)
        Me.tabProgress.Controls.Add(Me.btnResetScheduleAllTime)
        Me.tabProgress.Controls.Add(Me.dgHistory)
        Me.tabProgress.Location = New System.Drawing.Point(4, 22)
        Me.tabProgress.Name = "tabProgress"
        Me.tabProgress.Size = New System.Drawing.Size(782, 550)
        Me.tabProgress.TabIndex = 0
        Me.tabProgress.Text = "Progress"
        Me.tabProgress.UseVisualStyleBackColor = True
        '
        'tabBrowser
        '
        Me.tabBrowser.Controls.Add(Me.wbSchedule)
        Me.tabBrowser.Location = New System.Drawing.Point(4, 22)
        Me.tabBrowser.Name = "tabBrowser"
        Me.tabBrowser.Size = New System.Drawing.Size(782, 550)
        Me.tabBrowser.TabIndex = 1
        Me.tabBrowser.Text = "Browser"
        Me.tabBrowser.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(10, 10)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(46, 13)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "Index:"
        '
        'lblIndexSchedule
        '
        Me.lblIndexSchedule.Location = New System.Drawing.Point(140, 10)
        Me.lblIndexSchedule.Name = "lblIndexSchedule"
        Me.lblIndexSchedule.Size = New System.Drawing.Size(240, 17)
        Me.lblIndexSchedule.TabIndex = 1
        Me.lblIndexSchedule.Text = "-"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(400, 10)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(46, 13)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "Cycle:"
        '
        'lblCycle
        '
        Me.lblCycle.Location = New System.Drawing.Point(580, 10)
        Me.lblCycle.Name = "lblCycle"
        Me.lblCycle.Size = New System.Drawing.Size(190, 17)
        Me.lblCycle.TabIndex = 3
        Me.lblCycle.Text = "-"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(10, 32)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(88, 13)
        Me.Label43.TabIndex = 4
        Me.Label43.Text = "Current Url:"
        '
        'lblCurrentUrlSchedule
        '
        Me.lblCurrentUrlSchedule.Location = New System.Drawing.Point(140, 32)
        Me.lblCurrentUrlSchedule.Name = "lblCurrentUrlSchedule"
        Me.lblCurrentUrlSchedule.Size = New System.Drawing.Size(240, 17)
        Me.lblCurrentUrlSchedule.TabIndex = 5
        Me.lblCurrentUrlSchedule.Text = "-"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(400, 32)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(123, 13)
        Me.Label37.TabIndex = 6
        Me.Label37.Text = "Cycle Start Time:"
        '
        'lblCycleStartTime
        '
        Me.lblCycleStartTime.Location = New System.Drawing.Point(580, 32)
        Me.lblCycleStartTime.Name = "lblCycleStartTime"
        Me.lblCycleStartTime.Size = New System.Drawing.Size(190, 17)
        Me.lblCycleStartTime.TabIndex = 7
        Me.lblCycleStartTime.Text = "-"
        '
        'lblLastScheduleTitle
        '
        Me.lblLastScheduleTitle.AutoSize = True
        Me.lblLastScheduleTitle.Location = New System.Drawing.Point(10, 54)
        Me.lblLastScheduleTitle.Name = "lblLastScheduleTitle"
        Me.lblLastScheduleTitle.Size = New System.Drawing.Size(88, 13)
        Me.lblLastScheduleTitle.TabIndex = 8
        Me.lblLastScheduleTitle.Text = "Last Submit:"
        '
        'lblLastSubmitSchedule
        '
        Me.lblLastSubmitSchedule.Location = New System.Drawing.Point(140, 54)
        Me.lblLastSubmitSchedule.Name = "lblLastSubmitSchedule"
        Me.lblLastSubmitSchedule.Size = New System.Drawing.Size(240, 17)
        Me.lblLastSubmitSchedule.TabIndex = 9
        Me.lblLastSubmitSchedule.Text = "-"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(400, 54)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(172, 13)
        Me.Label41.TabIndex = 10
        Me.Label41.Text = "Total Submit (All Time):"
        '
        'lblTotalScheduleAllTime
        '
        Me.lblTotalScheduleAllTime.Location = New System.Drawing.Point(580, 54)
        Me.lblTotalScheduleAllTime.Name = "lblTotalScheduleAllTime"
        Me.lblTotalScheduleAllTime.Size = New System.Drawing.Size(190, 17)
        Me.lblTotalScheduleAllTime.TabIndex = 11
        Me.lblTotalScheduleAllTime.Text = "-"
        '
        'lblCapTotalSchedule
        '
        Me.lblCapTotalSchedule.AutoSize = True
        Me.lblCapTotalSchedule.Location = New System.Drawing.Point(10, 76)
        Me.lblCapTotalSchedule.Name = "lblCapTotalSchedule"
        Me.lblCapTotalSchedule.Size = New System.Drawing.Size(46, 13)
        Me.lblCapTotalSchedule.TabIndex = 12
        Me.lblCapTotalSchedule.Text = "Total:"
        '
        'lblTotalSchedule
        '
        Me.lblTotalSchedule.Location = New System.Drawing.Point(140, 76)
        Me.lblTotalSchedule.Name = "lblTotalSchedule"
        Me.lblTotalSchedule.Size = New System.Drawing.Size(240, 17)
        Me.lblTotalSchedule.TabIndex = 13
        Me.lblTotalSchedule.Text = "-"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(400, 76)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(123, 13)
        Me.Label40.TabIndex = 14
        Me.Label40.Text = "Start (All Time):"
        '
        'lblStartScheduleAllTime
        '
        Me.lblStartScheduleAllTime.Location = New System.Drawing.Point(580, 76)
        Me.lblStartScheduleAllTime.Name = "lblStartScheduleAllTime"
        Me.lblStartScheduleAllTime.Size = New System.Drawing.Size(190, 17)
        Me.lblStartScheduleAllTime.TabIndex = 15
        Me.lblStartScheduleAllTime.Text = "-"
        '
        'lblCapStartSchedule
        '
        Me.lblCapStartSchedule.AutoSize = True
        Me.lblCapStartSchedule.Location = New System.Drawing.Point(10, 98)
        Me.lblCapStartSchedule.Name = "lblCapStartSchedule"
        Me.lblCapStartSchedule.Size = New System.Drawing.Size(46, 13)
        Me.lblCapStartSchedule.TabIndex = 16
        Me.lblCapStartSchedule.Text = "Start:"
        '
        'lblStartSchedule
        '
        Me.lblStartSchedule.Location = New System.Drawing.Point(140, 98)
        Me.lblStartSchedule.Name = "lblStartSchedule"
        Me.lblStartSchedule.Size = New System.Drawing.Size(240, 17)
        Me.lblStartSchedule.TabIndex = 17
        Me.lblStartSchedule.Text = "-"
        '
        'btnResetScheduleAllTime
        '
        Me.btnResetScheduleAllTime.Location = New System.Drawing.Point(400, 94)
        Me.btnResetScheduleAllTime.Name = "btnResetScheduleAllTime"
        Me.btnResetScheduleAllTime.Size = New System.Drawing.Size(120, 23)
        Me.btnResetScheduleAllTime.TabIndex = 18
        Me.btnResetScheduleAllTime.Text = "Reset All Time"
        Me.btnResetScheduleAllTime.UseVisualStyleBackColor = True
        '
        'dgHistory
        '
        Me.dgHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgHistory.Location = New System.Drawing.Point(10, 126)
        Me.dgHistory.Name = "dgHistory"
        Me.dgHistory.Size = New System.Drawing.Size(762, 414)
        Me.dgHistory.TabIndex = 19
        '
        'wbSchedule
        '
        Me.wbSchedule.Location = New System.Drawing.Point(6, 6)
        Me.wbSchedule.Name = "wbSchedule"
        Me.wbSchedule.Size = New System.Drawing.Size(770, 538)
        Me.wbSchedule.TabIndex = 0
        '
        'lblCapCommandOutput
        '
        Me.lblCapCommandOutput.AutoSize = True
        Me.lblCapCommandOutput.Location = New System.Drawing.Point(10, 13)
        Me.lblCapCommandOutput.Name = "lblCapCommandOutput"
        Me.lblCapCommandOutput.Size = New System.Drawing.Size(60, 13)
        Me.lblCapCommandOutput.TabIndex = 0
        Me.lblCapCommandOutput.Text = "Command:"
        '
        'cmbCommandOutput
        '
        Me.cmbCommandOutput.Location = New System.Drawing.Point(80, 10)
        Me.cmbCommandOutput.Name = "cmbCommandOutput"
        Me.cmbCommandOutput.Size = New System.Drawing.Size(220, 21)
        Me.cmbCommandOutput.TabIndex = 1
        '
        'cmbValue1Output
        '
        Me.cmbValue1Output.Location = New System.Drawing.Point(310, 10)
        Me.cmbValue1Output.Name = "cmbValue1Output"
        Me.cmbValue1Output.Size = New System.Drawing.Size(200, 21)
        Me.cmbValue1Output.TabIndex = 2
        '
        'btnGoOutput
        '
        Me.btnGoOutput.Location = New System.Drawing.Point(515, 9)
        Me.btnGoOutput.Name = "btnGoOutput"
        Me.btnGoOutput.Size = New System.Drawing.Size(45, 23)
        Me.btnGoOutput.TabIndex = 3
        Me.btnGoOutput.Text = "Go"
        Me.btnGoOutput.UseVisualStyleBackColor = True
        '
        'lblLineOutputInput
        '
        Me.lblLineOutputInput.Location = New System.Drawing.Point(575, 13)
        Me.lblLineOutputInput.Name = "lblLineOutputInput"
        Me.lblLineOutputInput.Size = New System.Drawing.Size(200, 17)
        Me.lblLineOutputInput.TabIndex = 4
        Me.lblLineOutputInput.Text = "0 Line(s)"
        '
        'txtOutputInput
        '
        Me.txtOutputInput.Location = New System.Drawing.Point(10, 40)
        Me.txtOutputInput.Multiline = True
        Me.txtOutputInput.Name = "txtOutputInput"
        Me.txtOutputInput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOutputInput.Size = New System.Drawing.Size(1240, 605)
        Me.txtOutputInput.TabIndex = 5
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Location = New System.Drawing.Point(10, 10)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(760, 636)
        Me.TabControl2.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chkLoginAutomatically)
        Me.TabPage3.Controls.Add(Me.chkDataGloballyUnique)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.txtTitle)
        Me.TabPage3.Controls.Add(Me.btnTitle)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(752, 610)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "General"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.TabPage4.Controls.Add(Me.cmbSettingList)
        Me.TabPage4.Controls.Add(Me.chkOnSettingList)
        Me.TabPage4.Controls.Add(Me.lblCapSettingOption)
        Me.TabPage4.Controls.Add(Me.cmbSettingOption)
        Me.TabPage4.Controls.Add(Me.btnSettingOptionGo)
        Me.TabPage4.Controls.Add(Me.lblSettingOption1)
        Me.TabPage4.Controls.Add(Me.cmbSettingOption1)
        Me.TabPage4.Controls.Add(Me.lblSettingOption2)
        Me.TabPage4.Controls.Add(Me.cmbSettingOption2)
        Me.TabPage4.Controls.Add(Me.lblSettingOption3)
        Me.TabPage4.Controls.Add(Me.cmbSettingOption3)
        Me.TabPage4.Controls.Add(Me.lblSettingOption4)
        Me.TabPage4.Controls.Add(Me.cmbSettingOption4)
        Me.TabPage4.Controls.Add(Me.lblSettingOption5)
        Me.TabPage4.Controls.Add(Me.cmbSettingOption5)
        Me.TabPage4.Controls.Add(Me.lblRecordCountSettingOption)
        Me.TabPage4.Controls.Add(Me.dgSettingOption)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(752, 610)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Setting List"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'chkLoginAutomatically
        '
        Me.chkLoginAutomatically.AutoSize = True
        Me.chkLoginAutomatically.Location = New System.Drawing.Point(10, 12)
        Me.chkLoginAutomatically.Name = "chkLoginAutomatically"
        Me.chkLoginAutomatically.Size = New System.Drawing.Size(157, 17)
        Me.chkLoginAutomatically.TabIndex = 0
        Me.chkLoginAutomatically.Text = "Login Automatically"
        Me.chkLoginAutomatically.UseVisualStyleBackColor = True
        '
        'chkDataGloballyUnique
        '
        Me.chkDataGloballyUnique.AutoSize = True
        Me.chkDataGloballyUnique.Location = New System.Drawing.Point(10, 40)
        Me.chkDataGloballyUnique.Name = "chkDataGloballyUnique"
        Me.chkDataGloballyUnique.Size = New System.Drawing.Size(164, 17)
        Me.chkDataGloballyUnique.TabIndex = 1
        Me.chkDataGloballyUnique.Text = "Data Globally Unique"
        Me.chkDataGloballyUnique.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 73)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(46, 13)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Title:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(60, 70)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(300, 20)
        Me.txtTitle.TabIndex = 3
        '
        'btnTitle
        '
        Me.btnTitle.Location = New System.Drawing.Point(365, 69)
        Me.btnTitle.Name = "btnTitle"
        Me.btnTitle.Size = New System.Drawing.Size(60, 23)
        Me.btnTitle.TabIndex = 4
        Me.btnTitle.Text = "Save"
        Me.btnTitle.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 13)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(95, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Setting List:"
        '
        'cmbSettingList
        '
        Me.cmbSettingList.Location = New System.Drawing.Point(110, 10)
        Me.cmbSettingList.Name = "cmbSettingList"
        Me.cmbSettingList.Size = New System.Drawing.Size(190, 21)
        Me.cmbSettingList.TabIndex = 1
        '
        'chkOnSettingList
        '
        Me.chkOnSettingList.AutoSize = True
        Me.chkOnSettingList.Location = New System.Drawing.Point(310, 12)
        Me.chkOnSettingList.Name = "chkOnSettingList"
        Me.chkOnSettingList.Size = New System.Drawing.Size(38, 17)
        Me.chkOnSettingList.TabIndex = 2
        Me.chkOnSettingList.Text = "On"
        Me.chkOnSettingList.UseVisualStyleBackColor = True
        '
        'lblCapSettingOption
        '
        Me.lblCapSettingOption.AutoSize = True
        Me.lblCapSettingOption.Location = New System.Drawing.Point(10, 43)
        Me.lblCapSettingOption.Name = "lblCapSettingOption"
        Me.lblCapSettingOption.Size = New System.Drawing.Size(60, 13)
        Me.lblCapSettingOption.TabIndex = 3
        Me.lblCapSettingOption.Text = "Command:"
        '
        'cmbSettingOption
        '
        Me.cmbSettingOption.Location = New System.Drawing.Point(110, 40)
        Me.cmbSettingOption.Name = "cmbSettingOption"
        Me.cmbSettingOption.Size = New System.Drawing.Size(190, 21)
        Me.cmbSettingOption.TabIndex = 4
        '
        'btnSettingOptionGo
        '
        Me.btnSettingOptionGo.Location = New System.Drawing.Point(305, 39)
        Me.btnSettingOptionGo.Name = "btnSettingOptionGo"
        Me.btnSettingOptionGo.Size = New System.Drawing.Size(45, 23)
        Me.btnSettingOptionGo.TabIndex = 5
        Me.btnSettingOptionGo.Text = "Go"
        Me.btnSettingOptionGo.UseVisualStyleBackColor = True
        '
        'lblSettingOption1
        '
        Me.lblSettingOption1.Location = New System.Drawing.Point(10, 73)
        Me.lblSettingOption1.Name = "lblSettingOption1"
        Me.lblSettingOption1.Size = New System.Drawing.Size(85, 17)
        Me.lblSettingOption1.TabIndex = 6
        Me.lblSettingOption1.Text = "Option 1:"
        '
        'cmbSettingOption1
        '
        Me.cmbSettingOption1.Location = New System.Drawing.Point(110, 70)
        Me.cmbSettingOption1.Name = "cmbSettingOption1"
        Me.cmbSettingOption1.Size = New System.Drawing.Size(400, 21)
        Me.cmbSettingOption1.TabIndex = 7
        '
        'lblSettingOption2
        '
        Me.lblSettingOption2.Location = New System.Drawing.Point(10, 101)
        Me.lblSettingOption2.Name = "lblSettingOption2"
        Me.lblSettingOption2.Size = New System.Drawing.Size(85, 17)
        Me.lblSettingOption2.TabIndex = 8
        Me.lblSettingOption2.Text = "Option 2:"
        '
        'cmbSettingOption2
        '
        Me.cmbSettingOption2.Location = New System.Drawing.Point(110, 98)
        Me.cmbSettingOption2.Name = "cmbSettingOption2"
        Me.cmbSettingOption2.Size = New System.Drawing.Size(400, 21)
        Me.cmbSettingOption2.TabIndex = 9
        '
        'lblSettingOption3
        '
        Me.lblSettingOption3.Location = New System.Drawing.Point(10, 129)
        Me.lblSettingOption3.Name = "lblSettingOption3"
        Me.lblSettingOption3.Size = New System.Drawing.Size(85, 17)
        Me.lblSettingOption3.TabIndex = 10
        Me.lblSettingOption3.Text = "Option 3:"
        '
        'cmbSettingOption3
        '
        Me.cmbSettingOption3.Location = New System.Drawing.Point(110, 126)
        Me.cmbSettingOption3.Name = "cmbSettingOption3"
        Me.cmbSettingOption3.Size = New System.Drawing.Size(400, 21)
        Me.cmbSettingOption3.TabIndex = 11
        '
        'lblSettingOption4
        '
        Me.lblSettingOption4.Location = New System.Drawing.Point(10, 157)
        Me.lblSettingOption4.Name = "lblSettingOption4"
        Me.lblSettingOption4.Size = New System.Drawing.Size(85, 17)
        Me.lblSettingOption4.TabIndex = 12
        Me.lblSettingOption4.Text = "Option 4:"
        '
        'cmbSettingOption4
        '
        Me.cmbSettingOption4.Location = New System.Drawing.Point(110, 154)
        Me.cmbSettingOption4.Name = "cmbSettingOption4"
        Me.cmbSettingOption4.Size = New System.Drawing.Size(400, 21)
        Me.cmbSettingOption4.TabIndex = 13
        '
        'lblSettingOption5
        '
        Me.lblSettingOption5.Location = New System.Drawing.Point(10, 185)
        Me.lblSettingOption5.Name = "lblSettingOption5"
        Me.lblSettingOption5.Size = New System.Drawing.Size(85, 17)
        Me.lblSettingOption5.TabIndex = 14
        Me.lblSettingOption5.Text = "Option 5:"
        '
        'cmbSettingOption5
        '
        Me.cmbSettingOption5.Location = New System.Drawing.Point(110, 182)
        Me.cmbSettingOption5.Name = "cmbSettingOption5"
        Me.cmbSettingOption5.Size = New System.Drawing.Size(400, 21)
        Me.cmbSettingOption5.TabIndex = 15
        '
        'lblRecordCountSettingOption
        '
        Me.lblRecordCountSettingOption.Location = New System.Drawing.Point(10, 213)
        Me.lblRecordCountSettingOption.Name = "lblRecordCountSettingOption"
        Me.lblRecordCountSettingOption.Size = New System.Drawing.Size(200, 17)
        Me.lblRecordCountSettingOption.TabIndex = 16
        Me.lblRecordCountSettingOption.Text = "0 Record(s)"
        '
        'dgSettingOption
        '
        Me.dgSettingOption.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSettingOption.Location = New System.Drawing.Point(10, 235)
        Me.dgSettingOption.Name = "dgSettingOption"
        Me.dgSettingOption.Size = New System.Drawing.Size(732, 370)
        Me.dgSettingOption.TabIndex = 17
        '
        'lblCapMessageList
        '
        Me.lblCapMessageList.AutoSize = True
        Me.lblCapMessageList.Location = New System.Drawing.Point(785, 13)
        Me.lblCapMessageList.Name = "lblCapMessageList"
        Me.lblCapMessageList.Size = New System.Drawing.Size(95, 13)
        Me.lblCapMessageList.TabIndex = 1
        Me.lblCapMessageList.Text = "Message List:"
        '
        'cmbMessageList
        '
        Me.cmbMessageList.Location = New System.Drawing.Point(885, 10)
        Me.cmbMessageList.Name = "cmbMessageList"
        Me.cmbMessageList.Size = New System.Drawing.Size(240, 21)
        Me.cmbMessageList.TabIndex = 2
        '
        'btnSetMessage
        '
        Me.btnSetMessage.Location = New System.Drawing.Point(1130, 9)
        Me.btnSetMessage.Name = "btnSetMessage"
        Me.btnSetMessage.Size = New System.Drawing.Size(60, 23)
        Me.btnSetMessage.TabIndex = 3
        Me.btnSetMessage.Text = "Set"
        Me.btnSetMessage.UseVisualStyleBackColor = True
        '
        'lblCapCommandMessageList
        '
        Me.lblCapCommandMessageList.AutoSize = True
        Me.lblCapCommandMessageList.Location = New System.Drawing.Point(785, 43)
        Me.lblCapCommandMessageList.Name = "lblCapCommandMessageList"
        Me.lblCapCommandMessageList.Size = New System.Drawing.Size(60, 13)
        Me.lblCapCommandMessageList.TabIndex = 4
        Me.lblCapCommandMessageList.Text = "Command:"
        '
        'cmbCommandMessageList
        '
        Me.cmbCommandMessageList.Location = New System.Drawing.Point(885, 40)
        Me.cmbCommandMessageList.Name = "cmbCommandMessageList"
        Me.cmbCommandMessageList.Size = New System.Drawing.Size(240, 21)
        Me.cmbCommandMessageList.TabIndex = 5
        '
        'btnGoMessageList
        '
        Me.btnGoMessageList.Location = New System.Drawing.Point(1130, 39)
        Me.btnGoMessageList.Name = "btnGoMessageList"
        Me.btnGoMessageList.Size = New System.Drawing.Size(45, 23)
        Me.btnGoMessageList.TabIndex = 6
        Me.btnGoMessageList.Text = "Go"
        Me.btnGoMessageList.UseVisualStyleBackColor = True
        '
        'lblCapNameMessage
        '
        Me.lblCapNameMessage.AutoSize = True
        Me.lblCapNameMessage.Location = New System.Drawing.Point(785, 73)
        Me.lblCapNameMessage.Name = "lblCapNameMessage"
        Me.lblCapNameMessage.Size = New System.Drawing.Size(39, 13)
        Me.lblCapNameMessage.TabIndex = 7
        Me.lblCapNameMessage.Text = "Name:"
        '
        'txtNameMessage
        '
        Me.txtNameMessage.Location = New System.Drawing.Point(885, 70)
        Me.txtNameMessage.Name = "txtNameMessage"
        Me.txtNameMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtNameMessage.TabIndex = 8
        '
        'lblCapLastNameMessage
        '
        Me.lblCapLastNameMessage.AutoSize = True
        Me.lblCapLastNameMessage.Location = New System.Drawing.Point(785, 99)
        Me.lblCapLastNameMessage.Name = "lblCapLastNameMessage"
        Me.lblCapLastNameMessage.Size = New System.Drawing.Size(74, 13)
        Me.lblCapLastNameMessage.TabIndex = 9
        Me.lblCapLastNameMessage.Text = "Last Name:"
        '
        'txtLastNameMessage
        '
        Me.txtLastNameMessage.Location = New System.Drawing.Point(885, 96)
        Me.txtLastNameMessage.Name = "txtLastNameMessage"
        Me.txtLastNameMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtLastNameMessage.TabIndex = 10
        '
        'lblCapCompanyMessage
        '
        Me.lblCapCompanyMessage.AutoSize = True
        Me.lblCapCompanyMessage.Location = New System.Drawing.Point(785, 125)
        Me.lblCapCompanyMessage.Name = "lblCapCompanyMessage"
        Me.lblCapCompanyMessage.Size = New System.Drawing.Size(60, 13)
        Me.lblCapCompanyMessage.TabIndex = 11
        Me.lblCapCompanyMessage.Text = "Company:"
        '
        'txtCompanyMessage
        '
        Me.txtCompanyMessage.Location = New System.Drawing.Point(885, 122)
        Me.txtCompanyMessage.Name = "txtCompanyMessage"
        Me.txtCompanyMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtCompanyMessage.TabIndex = 12
        '
        'lblCapPhoneMessage
        '
        Me.lblCapPhoneMessage.AutoSize = True
        Me.lblCapPhoneMessage.Location = New System.Drawing.Point(785, 151)
        Me.lblCapPhoneMessage.Name = "lblCapPhoneMessage"
        Me.lblCapPhoneMessage.Size = New System.Drawing.Size(46, 13)
        Me.lblCapPhoneMessage.TabIndex = 13
        Me.lblCapPhoneMessage.Text = "Phone:"
        '
        'txtPhoneMessage
        '
        Me.txtPhoneMessage.Location = New System.Drawing.Point(885, 148)
        Me.txtPhoneMessage.Name = "txtPhoneMessage"
        Me.txtPhoneMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtPhoneMessage.TabIndex = 14
        '
        'lblCapEmailMessage
        '
        Me.lblCapEmailMessage.AutoSize = True
        Me.lblCapEmailMessage.Location = New System.Drawing.Point(785, 177)
        Me.lblCapEmailMessage.Name = "lblCapEmailMessage"
        Me.lblCapEmailMessage.Size = New System.Drawing.Size(46, 13)
        Me.lblCapEmailMessage.TabIndex = 15
        Me.lblCapEmailMessage.Text = "Email:"
        '
        'txtEmailMessage
        '
        Me.txtEmailMessage.Location = New System.Drawing.Point(885, 174)
        Me.txtEmailMessage.Name = "txtEmailMessage"
        Me.txtEmailMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtEmailMessage.TabIndex = 16
        '
        'lblCapAddressMessage
        '
        Me.lblCapAddressMessage.AutoSize = True
        Me.lblCapAddressMessage.Location = New System.Drawing.Point(785, 203)
        Me.lblCapAddressMessage.Name = "lblCapAddressMessage"
        Me.lblCapAddressMessage.Size = New System.Drawing.Size(60, 13)
        Me.lblCapAddressMessage.TabIndex = 17
        Me.lblCapAddressMessage.Text = "Address:"
        '
        'txtAddressMessage
        '
        Me.txtAddressMessage.Location = New System.Drawing.Point(885, 200)
        Me.txtAddressMessage.Name = "txtAddressMessage"
        Me.txtAddressMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtAddressMessage.TabIndex = 18
        '
        'lblCapCityMessage
        '
        Me.lblCapCityMessage.AutoSize = True
        Me.lblCapCityMessage.Location = New System.Drawing.Point(785, 229)
        Me.lblCapCityMessage.Name = "lblCapCityMessage"
        Me.lblCapCityMessage.Size = New System.Drawing.Size(39, 13)
        Me.lblCapCityMessage.TabIndex = 19
        Me.lblCapCityMessage.Text = "City:"
        '
        'txtCityMessage
        '
        Me.txtCityMessage.Location = New System.Drawing.Point(885, 226)
        Me.txtCityMessage.Name = "txtCityMessage"
        Me.txtCityMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtCityMessage.TabIndex = 20
        '
        'lblCapZipMessage
        '
        Me.lblCapZipMessage.AutoSize = True
        Me.lblCapZipMessage.Location = New System.Drawing.Point(785, 255)
        Me.lblCapZipMessage.Name = "lblCapZipMessage"
        Me.lblCapZipMessage.Size = New System.Drawing.Size(32, 13)
        Me.lblCapZipMessage.TabIndex = 21
        Me.lblCapZipMessage.Text = "Zip:"
        '
        'txtZipMessage
        '
        Me.txtZipMessage.Location = New System.Drawing.Point(885, 252)
        Me.txtZipMessage.Name = "txtZipMessage"
        Me.txtZipMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtZipMessage.TabIndex = 22
        '
        'lblCapStateMessage
        '
        Me.lblCapStateMessage.AutoSize = True
        Me.lblCapStateMessage.Location = New System.Drawing.Point(785, 281)
        Me.lblCapStateMessage.Name = "lblCapStateMessage"
        Me.lblCapStateMessage.Size = New System.Drawing.Size(46, 13)
        Me.lblCapStateMessage.TabIndex = 23
        Me.lblCapStateMessage.Text = "State:"
        '
        'txtStateMessage
        '
        Me.txtStateMessage.Location = New System.Drawing.Point(885, 278)
        Me.txtStateMessage.Name = "txtStateMessage"
        Me.txtStateMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtStateMessage.TabIndex = 24
        '
        'lblCapCountryMessage
        '
        Me.lblCapCountryMessage.AutoSize = True
        Me.lblCapCountryMessage.Location = New System.Drawing.Point(785, 307)
        Me.lblCapCountryMessage.Name = "lblCapCountryMessage"
        Me.lblCapCountryMessage.Size = New System.Drawing.Size(60, 13)
        Me.lblCapCountryMessage.TabIndex = 25
        Me.lblCapCountryMessage.Text = "Country:"
        '
        'txtCountryMessage
        '
        Me.txtCountryMessage.Location = New System.Drawing.Point(885, 304)
        Me.txtCountryMessage.Name = "txtCountryMessage"
        Me.txtCountryMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtCountryMessage.TabIndex = 26
        '
        'lblCapSubjectMessage
        '
        Me.lblCapSubjectMessage.AutoSize = True
        Me.lblCapSubjectMessage.Location = New System.Drawing.Point(785, 333)
        Me.lblCapSubjectMessage.Name = "lblCapSubjectMessage"
        Me.lblCapSubjectMessage.Size = New System.Drawing.Size(60, 13)
        Me.lblCapSubjectMessage.TabIndex = 27
        Me.lblCapSubjectMessage.Text = "Subject:"
        '
        'txtSubjectMessage
        '
        Me.txtSubjectMessage.Location = New System.Drawing.Point(885, 330)
        Me.txtSubjectMessage.Name = "txtSubjectMessage"
        Me.txtSubjectMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtSubjectMessage.TabIndex = 28
        '
        'lblCapUrlMessage
        '
        Me.lblCapUrlMessage.AutoSize = True
        Me.lblCapUrlMessage.Location = New System.Drawing.Point(785, 359)
        Me.lblCapUrlMessage.Name = "lblCapUrlMessage"
        Me.lblCapUrlMessage.Size = New System.Drawing.Size(32, 13)
        Me.lblCapUrlMessage.TabIndex = 29
        Me.lblCapUrlMessage.Text = "Url:"
        '
        'txtUrlMessage
        '
        Me.txtUrlMessage.Location = New System.Drawing.Point(885, 356)
        Me.txtUrlMessage.Name = "txtUrlMessage"
        Me.txtUrlMessage.Size = New System.Drawing.Size(360, 20)
        Me.txtUrlMessage.TabIndex = 30
        '
        'lblCapMessageMessage
        '
        Me.lblCapMessageMessage.AutoSize = True
        Me.lblCapMessageMessage.Location = New System.Drawing.Point(785, 385)
        Me.lblCapMessageMessage.Name = "lblCapMessageMessage"
        Me.lblCapMessageMessage.Size = New System.Drawing.Size(60, 13)
        Me.lblCapMessageMessage.TabIndex = 31
        Me.lblCapMessageMessage.Text = "Message:"
        '
        'txtMessageMessage
        '
        Me.txtMessageMessage.Location = New System.Drawing.Point(885, 382)
        Me.txtMessageMessage.Multiline = True
        Me.txtMessageMessage.Name = "txtMessageMessage"
        Me.txtMessageMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessageMessage.Size = New System.Drawing.Size(360, 262)
        Me.txtMessageMessage.TabIndex = 32
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FieldName, Me.FieldNameById, Me.ByIdToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(181, 70)
        '
        'FieldName
        '
        Me.FieldName.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddCityToolStripMenuItem, Me.AddMessageToolStripMenuItem, Me.HToolStripMenuItem})
        Me.FieldName.Name = "FieldName"
        Me.FieldName.Size = New System.Drawing.Size(180, 22)
        Me.FieldName.Text = "Field Name"
        '
        'FieldNameById
        '
        Me.FieldNameById.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNameByIdToolStripMenuItem, Me.AddLastNameByIdToolStripMenuItem, Me.AddCompanyByIdToolStripMenuItem, Me.AddPhoneByIdToolStripMenuItem, Me.AddEmailByIdToolStripMenuItem, Me.AddAddressByIdToolStripMenuItem, Me.AddCityByIdToolStripMenuItem, Me.AddZipByIdToolStripMenuItem, Me.AddStateByIdToolStripMenuItem, Me.AddCountryByIdToolStripMenuItem, Me.AddSubjectByIdToolStripMenuItem, Me.AddUrlByIdToolStripMenuItem, Me.AddMessageByIdToolStripMenuItem})
        Me.FieldNameById.Name = "FieldNameById"
        Me.FieldNameById.Size = New System.Drawing.Size(180, 22)
        Me.FieldNameById.Text = "Field Name - By Id"
        '
        'ByIdToolStripMenuItem
        '
        Me.ByIdToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddRadioByIdToolStripMenuItem, Me.AddButtonByIdToolStripMenuItem, Me.AddNoByIdToolStripMenuItem})
        Me.ByIdToolStripMenuItem.Name = "ByIdToolStripMenuItem"
        Me.ByIdToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ByIdToolStripMenuItem.Text = "By Id"
        '
        'AddCityToolStripMenuItem
        '
        Me.AddCityToolStripMenuItem.Name = "AddCityToolStripMenuItem"
        Me.AddCityToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddCityToolStripMenuItem.Text = "Add City"
        '
        'AddMessageToolStripMenuItem
        '
        Me.AddMessageToolStripMenuItem.Name = "AddMessageToolStripMenuItem"
        Me.AddMessageToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddMessageToolStripMenuItem.Text = "Add Message"
        '
        'HToolStripMenuItem
        '
        Me.HToolStripMenuItem.Name = "HToolStripMenuItem"
        Me.HToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.HToolStripMenuItem.Text = "H"
        '
        'AddNameByIdToolStripMenuItem
        '
        Me.AddNameByIdToolStripMenuItem.Name = "AddNameByIdToolStripMenuItem"
        Me.AddNameByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddNameByIdToolStripMenuItem.Text = "Add Name"
        '
        'AddLastNameByIdToolStripMenuItem
        '
        Me.AddLastNameByIdToolStripMenuItem.Name = "AddLastNameByIdToolStripMenuItem"
        Me.AddLastNameByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddLastNameByIdToolStripMenuItem.Text = "Add Last Name"
        '
        'AddCompanyByIdToolStripMenuItem
        '
        Me.AddCompanyByIdToolStripMenuItem.Name = "AddCompanyByIdToolStripMenuItem"
        Me.AddCompanyByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddCompanyByIdToolStripMenuItem.Text = "Add Company"
        '
        'AddPhoneByIdToolStripMenuItem
        '
        Me.AddPhoneByIdToolStripMenuItem.Name = "AddPhoneByIdToolStripMenuItem"
        Me.AddPhoneByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddPhoneByIdToolStripMenuItem.Text = "Add Phone"
        '
        'AddEmailByIdToolStripMenuItem
        '
        Me.AddEmailByIdToolStripMenuItem.Name = "AddEmailByIdToolStripMenuItem"
        Me.AddEmailByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddEmailByIdToolStripMenuItem.Text = "Add Email"
        '
        'AddAddressByIdToolStripMenuItem
        '
        Me.AddAddressByIdToolStripMenuItem.Name = "AddAddressByIdToolStripMenuItem"
        Me.AddAddressByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddAddressByIdToolStripMenuItem.Text = "Add Address"
        '
        'AddCityByIdToolStripMenuItem
        '
        Me.AddCityByIdToolStripMenuItem.Name = "AddCityByIdToolStripMenuItem"
        Me.AddCityByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddCityByIdToolStripMenuItem.Text = "Add City"
        '
        'AddZipByIdToolStripMenuItem
        '
        Me.AddZipByIdToolStripMenuItem.Name = "AddZipByIdToolStripMenuItem"
        Me.AddZipByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddZipByIdToolStripMenuItem.Text = "Add Zip"
        '
        'AddStateByIdToolStripMenuItem
        '
        Me.AddStateByIdToolStripMenuItem.Name = "AddStateByIdToolStripMenuItem"
        Me.AddStateByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddStateByIdToolStripMenuItem.Text = "Add State"
        '
        'AddCountryByIdToolStripMenuItem
        '
        Me.AddCountryByIdToolStripMenuItem.Name = "AddCountryByIdToolStripMenuItem"
        Me.AddCountryByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddCountryByIdToolStripMenuItem.Text = "Add Country"
        '
        'AddSubjectByIdToolStripMenuItem
        '
        Me.AddSubjectByIdToolStripMenuItem.Name = "AddSubjectByIdToolStripMenuItem"
        Me.AddSubjectByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddSubjectByIdToolStripMenuItem.Text = "Add Subject"
        '
        'AddUrlByIdToolStripMenuItem
        '
        Me.AddUrlByIdToolStripMenuItem.Name = "AddUrlByIdToolStripMenuItem"
        Me.AddUrlByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddUrlByIdToolStripMenuItem.Text = "Add Url"
        '
        'AddMessageByIdToolStripMenuItem
        '
        Me.AddMessageByIdToolStripMenuItem.Name = "AddMessageByIdToolStripMenuItem"
        Me.AddMessageByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddMessageByIdToolStripMenuItem.Text = "Add Message"
        '
        'AddRadioByIdToolStripMenuItem
        '
        Me.AddRadioByIdToolStripMenuItem.Name = "AddRadioByIdToolStripMenuItem"
        Me.AddRadioByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddRadioByIdToolStripMenuItem.Text = "Add Radio"
        '
        'AddButtonByIdToolStripMenuItem
        '
        Me.AddButtonByIdToolStripMenuItem.Name = "AddButtonByIdToolStripMenuItem"
        Me.AddButtonByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddButtonByIdToolStripMenuItem.Text = "Add Button"
        '
        'AddNoByIdToolStripMenuItem
        '
        Me.AddNoByIdToolStripMenuItem.Name = "AddNoByIdToolStripMenuItem"
        Me.AddNoByIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddNoByIdToolStripMenuItem.Text = "Add No"
        '
        'frmContactPro
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1280, 820)
        Me.Controls.Add(Me.tabApp)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbNameCategory)
        Me.Controls.Add(Me.btnMovePrevious)
        Me.Controls.Add(Me.btnMoveNext)
        Me.Controls.Add(Me.lblRecordCountCategory)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.lblAccountType)
        Me.Controls.Add(Me.lblAccountDateTitle)
        Me.Controls.Add(Me.lblAccountDate)
        Me.Controls.Add(Me.btnUpgradeAccount)
        Me.Controls.Add(Me.lblCountry)
        Me.Controls.Add(Me.cmbCountry)
        Me.Controls.Add(Me.cmbCountryEdit)
        Me.Controls.Add(Me.btnGoCountryEdit)
        Me.Controls.Add(Me.lblCapCategoryEdit)
        Me.Controls.Add(Me.cmbCategoryEdit)
        Me.Controls.Add(Me.btnGoCategoryEdit)
        Me.Controls.Add(Me.lnkUpgradeAccount)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lblCurrentCategory)
        Me.Controls.Add(Me.btnGoTo)
        Me.Controls.Add(Me.btnBookmark)
        Me.Controls.Add(Me.chkOn)
        Me.Controls.Add(Me.btnSaveNote)
        Me.Controls.Add(Me.lnklblTutorial)
        Me.Controls.Add(Me.lnklblAsk)
        Me.Controls.Add(Me.wbAd)
        Me.Name = "frmContactPro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.tabBrowser.ResumeLayout(False)
        Me.tabBrowser.PerformLayout()
        Me.tabProgress.ResumeLayout(False)
        Me.tabProgress.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tabFormInfo.ResumeLayout(False)
        Me.tabFormInfo.PerformLayout()
        Me.tabList.ResumeLayout(False)
        Me.tabList.PerformLayout()
        Me.tabContact.ResumeLayout(False)
        Me.tabSetting.ResumeLayout(False)
        Me.tabSetting.PerformLayout()
        Me.tabOutputInput.ResumeLayout(False)
        Me.tabOutputInput.PerformLayout()
        Me.tabListSchedule.ResumeLayout(False)
        Me.tabListSchedule.PerformLayout()
        Me.tabFillForm.ResumeLayout(False)
        Me.tabFillForm.PerformLayout()
        Me.tabContactList.ResumeLayout(False)
        Me.tabContactList.PerformLayout()
        Me.abFindContact.ResumeLayout(False)
        Me.abFindContact.PerformLayout()
        Me.tabKeyword1.ResumeLayout(False)
        Me.tabKeyword1.PerformLayout()
        Me.tabApp.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.dgKeyword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFindContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFieldFormInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgListSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSettingOption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
        ' Mono's DataGridView builds its columns again when it first gets a handle, which drops
        ' what the code sets at start (hidden ids, header texts) on the pages not yet shown: the
        ' grids get their handles now.
        For Each dgGrid As System.Windows.Forms.DataGridView In New System.Windows.Forms.DataGridView() {Me.dgFindContact, Me.dgContact, Me.dgFieldFormInfo, Me.dgListSchedule, Me.dgSettingOption}
            Dim hGrid As System.IntPtr = dgGrid.Handle
        Next

    End Sub
End Class
