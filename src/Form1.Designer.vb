Option Explicit On 
Imports System
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Xml

'The Logi.NET class
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuNew = New System.Windows.Forms.MenuItem
        Me.mnuReports = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.tab = New System.Windows.Forms.TabControl
        Me.tabInput = New System.Windows.Forms.TabPage
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.lblNotes = New System.Windows.Forms.Label
        Me.btnPopup = New System.Windows.Forms.Button
        Me.btnMinus = New System.Windows.Forms.Button
        Me.btnPlus = New System.Windows.Forms.Button
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.ctxCalc = New System.Windows.Forms.ContextMenu
        Me.ctxCalculator = New System.Windows.Forms.MenuItem
        Me.plcDtpDate = New System.Windows.Forms.Label
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnOKNew = New System.Windows.Forms.Button
        Me.cmbPayment = New System.Windows.Forms.ComboBox
        Me.cmbExpense = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.tabReports = New System.Windows.Forms.TabPage
        Me.plcDtpTo = New System.Windows.Forms.Label
        Me.plcDtpFrom = New System.Windows.Forms.Label
        Me.btnReportGen = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.optFilterExp = New System.Windows.Forms.RadioButton
        Me.optFilterPay = New System.Windows.Forms.RadioButton
        Me.tabData = New System.Windows.Forms.TabPage
        Me.btnDataEdit = New System.Windows.Forms.Button
        Me.btnDataDelete = New System.Windows.Forms.Button
        Me.lsvData = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.tabManage = New System.Windows.Forms.TabPage
        Me.btnExportXML = New System.Windows.Forms.Button
        Me.btnExportHTML = New System.Windows.Forms.Button
        Me.btnDeleteAll = New System.Windows.Forms.Button
        Me.tabCategories = New System.Windows.Forms.TabPage
        Me.lstPayments = New System.Windows.Forms.ListBox
        Me.lstExpenses = New System.Windows.Forms.ListBox
        Me.btnDelPay = New System.Windows.Forms.Button
        Me.btnAddPay = New System.Windows.Forms.Button
        Me.btnModPay = New System.Windows.Forms.Button
        Me.btnDelExp = New System.Windows.Forms.Button
        Me.btnAddExp = New System.Windows.Forms.Button
        Me.btnModExp = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.tabOptions = New System.Windows.Forms.TabPage
        Me.chkOptCheckPriorDate = New System.Windows.Forms.CheckBox
        Me.chkOptAutoExport = New System.Windows.Forms.CheckBox
        Me.chkOptShowClose = New System.Windows.Forms.CheckBox
        Me.btnPassOK = New System.Windows.Forms.Button
        Me.txtBoxPass2 = New System.Windows.Forms.TextBox
        Me.txtBoxPass1 = New System.Windows.Forms.TextBox
        Me.chkOptPassword = New System.Windows.Forms.CheckBox
        Me.optLangEnglish = New System.Windows.Forms.RadioButton
        Me.Label15 = New System.Windows.Forms.Label
        Me.optLangGreek = New System.Windows.Forms.RadioButton
        Me.tabAbout = New System.Windows.Forms.TabPage
        Me.lblVersionDate = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlReport = New System.Windows.Forms.Panel
        Me.lblExpRep2 = New System.Windows.Forms.Label
        Me.lblExpRep1 = New System.Windows.Forms.Label
        Me.lblReportSum = New System.Windows.Forms.Label
        Me.btnReportHide = New System.Windows.Forms.Button
        Me.lsvReport = New System.Windows.Forms.ListView
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.pnlHelp = New System.Windows.Forms.Panel
        Me.lblHelp2 = New System.Windows.Forms.Label
        Me.lblHelp1 = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.pnlWelcome = New System.Windows.Forms.Panel
        Me.btnWelcomeOK = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlInputBox = New System.Windows.Forms.Panel
        Me.txtInputBox = New System.Windows.Forms.TextBox
        Me.btnInputPanelCancel = New System.Windows.Forms.Button
        Me.btnInputPanelOK = New System.Windows.Forms.Button
        Me.lblInputTitle = New System.Windows.Forms.Label
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.mnuNew)
        Me.MenuItem1.MenuItems.Add(Me.mnuReports)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.mnuOptions)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem1.MenuItems.Add(Me.mnuAbout)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem1.MenuItems.Add(Me.mnuExit)
        Me.MenuItem1.Text = "Operations"
        '
        'mnuNew
        '
        Me.mnuNew.Text = "New entry"
        '
        'mnuReports
        '
        Me.mnuReports.Text = "Reports"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "-"
        '
        'mnuOptions
        '
        Me.mnuOptions.Text = "Options"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "About"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Text = "Exit"
        '
        'tab
        '
        Me.tab.Controls.Add(Me.tabInput)
        Me.tab.Controls.Add(Me.tabReports)
        Me.tab.Controls.Add(Me.tabData)
        Me.tab.Controls.Add(Me.tabManage)
        Me.tab.Controls.Add(Me.tabCategories)
        Me.tab.Controls.Add(Me.tabOptions)
        Me.tab.Controls.Add(Me.tabAbout)
        Me.tab.SelectedIndex = 0
        Me.tab.Size = New System.Drawing.Size(714, 192)
        Me.tab.Visible = False
        '
        'tabInput
        '
        Me.tabInput.Controls.Add(Me.txtNotes)
        Me.tabInput.Controls.Add(Me.lblNotes)
        Me.tabInput.Controls.Add(Me.btnPopup)
        Me.tabInput.Controls.Add(Me.btnMinus)
        Me.tabInput.Controls.Add(Me.btnPlus)
        Me.tabInput.Controls.Add(Me.txtAmount)
        Me.tabInput.Controls.Add(Me.plcDtpDate)
        Me.tabInput.Controls.Add(Me.btnClear)
        Me.tabInput.Controls.Add(Me.btnOKNew)
        Me.tabInput.Controls.Add(Me.cmbPayment)
        Me.tabInput.Controls.Add(Me.cmbExpense)
        Me.tabInput.Controls.Add(Me.Label7)
        Me.tabInput.Controls.Add(Me.Label6)
        Me.tabInput.Controls.Add(Me.Label5)
        Me.tabInput.Controls.Add(Me.Label4)
        Me.tabInput.Location = New System.Drawing.Point(4, 4)
        Me.tabInput.Size = New System.Drawing.Size(706, 166)
        Me.tabInput.Text = "Input"
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(8, 103)
        Me.txtNotes.Size = New System.Drawing.Size(224, 20)
        Me.txtNotes.Text = ""
        '
        'lblNotes
        '
        Me.lblNotes.Location = New System.Drawing.Point(8, 87)
        Me.lblNotes.Size = New System.Drawing.Size(64, 24)
        Me.lblNotes.Text = "Notes:"
        '
        'btnPopup
        '
        Me.btnPopup.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular)
        Me.btnPopup.Location = New System.Drawing.Point(216, 20)
        Me.btnPopup.Size = New System.Drawing.Size(16, 20)
        Me.btnPopup.Text = "..."
        '
        'btnMinus
        '
        Me.btnMinus.Location = New System.Drawing.Point(201, 20)
        Me.btnMinus.Size = New System.Drawing.Size(16, 20)
        Me.btnMinus.Text = "-"
        '
        'btnPlus
        '
        Me.btnPlus.Location = New System.Drawing.Point(186, 20)
        Me.btnPlus.Size = New System.Drawing.Size(16, 20)
        Me.btnPlus.Text = "+"
        '
        'txtAmount
        '
        Me.txtAmount.ContextMenu = Me.ctxCalc
        Me.txtAmount.Location = New System.Drawing.Point(128, 20)
        Me.txtAmount.Size = New System.Drawing.Size(60, 20)
        Me.txtAmount.Text = "txtAmount"
        '
        'ctxCalc
        '
        Me.ctxCalc.MenuItems.Add(Me.ctxCalculator)
        '
        'ctxCalculator
        '
        Me.ctxCalculator.Text = "Calculator"
        '
        'plcDtpDate
        '
        Me.plcDtpDate.Location = New System.Drawing.Point(8, 20)
        Me.plcDtpDate.Size = New System.Drawing.Size(104, 20)
        Me.plcDtpDate.Text = "Label16"
        Me.plcDtpDate.Visible = False
        '
        'btnClear
        '
        Me.btnClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnClear.Location = New System.Drawing.Point(8, 133)
        Me.btnClear.Size = New System.Drawing.Size(88, 24)
        Me.btnClear.Text = "Clear"
        '
        'btnOKNew
        '
        Me.btnOKNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnOKNew.Location = New System.Drawing.Point(144, 133)
        Me.btnOKNew.Size = New System.Drawing.Size(88, 24)
        Me.btnOKNew.Text = "Enter"
        '
        'cmbPayment
        '
        Me.cmbPayment.Location = New System.Drawing.Point(128, 60)
        Me.cmbPayment.Size = New System.Drawing.Size(104, 21)
        '
        'cmbExpense
        '
        Me.cmbExpense.Location = New System.Drawing.Point(8, 60)
        Me.cmbExpense.Size = New System.Drawing.Size(104, 21)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(128, 4)
        Me.Label7.Size = New System.Drawing.Size(64, 16)
        Me.Label7.Text = "Amount"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(128, 44)
        Me.Label6.Size = New System.Drawing.Size(64, 18)
        Me.Label6.Text = "Payment"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 44)
        Me.Label5.Size = New System.Drawing.Size(64, 24)
        Me.Label5.Text = "Expense"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 4)
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.Text = "Date"
        '
        'tabReports
        '
        Me.tabReports.Controls.Add(Me.plcDtpTo)
        Me.tabReports.Controls.Add(Me.plcDtpFrom)
        Me.tabReports.Controls.Add(Me.btnReportGen)
        Me.tabReports.Controls.Add(Me.Label11)
        Me.tabReports.Controls.Add(Me.Label10)
        Me.tabReports.Controls.Add(Me.optFilterExp)
        Me.tabReports.Controls.Add(Me.optFilterPay)
        Me.tabReports.Location = New System.Drawing.Point(4, 4)
        Me.tabReports.Size = New System.Drawing.Size(706, 166)
        Me.tabReports.Text = "Reports"
        '
        'plcDtpTo
        '
        Me.plcDtpTo.Location = New System.Drawing.Point(128, 24)
        Me.plcDtpTo.Size = New System.Drawing.Size(104, 16)
        Me.plcDtpTo.Text = "Label16"
        Me.plcDtpTo.Visible = False
        '
        'plcDtpFrom
        '
        Me.plcDtpFrom.Location = New System.Drawing.Point(8, 24)
        Me.plcDtpFrom.Size = New System.Drawing.Size(104, 16)
        Me.plcDtpFrom.Text = "Label16"
        Me.plcDtpFrom.Visible = False
        '
        'btnReportGen
        '
        Me.btnReportGen.Location = New System.Drawing.Point(136, 112)
        Me.btnReportGen.Size = New System.Drawing.Size(96, 24)
        Me.btnReportGen.Text = "Generate!"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(136, 8)
        Me.Label11.Size = New System.Drawing.Size(64, 16)
        Me.Label11.Text = "To"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 8)
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.Text = "From"
        '
        'optFilterExp
        '
        Me.optFilterExp.Checked = True
        Me.optFilterExp.Location = New System.Drawing.Point(8, 64)
        Me.optFilterExp.Size = New System.Drawing.Size(128, 16)
        Me.optFilterExp.Text = "Group by expense"
        '
        'optFilterPay
        '
        Me.optFilterPay.Location = New System.Drawing.Point(8, 80)
        Me.optFilterPay.Size = New System.Drawing.Size(128, 16)
        Me.optFilterPay.Text = "Group by payment"
        '
        'tabData
        '
        Me.tabData.Controls.Add(Me.btnDataEdit)
        Me.tabData.Controls.Add(Me.btnDataDelete)
        Me.tabData.Controls.Add(Me.lsvData)
        Me.tabData.Location = New System.Drawing.Point(4, 4)
        Me.tabData.Size = New System.Drawing.Size(706, 166)
        Me.tabData.Text = "Data"
        '
        'btnDataEdit
        '
        Me.btnDataEdit.Enabled = False
        Me.btnDataEdit.Location = New System.Drawing.Point(8, 134)
        Me.btnDataEdit.Size = New System.Drawing.Size(80, 24)
        Me.btnDataEdit.Text = "Edit"
        '
        'btnDataDelete
        '
        Me.btnDataDelete.Enabled = False
        Me.btnDataDelete.Location = New System.Drawing.Point(152, 134)
        Me.btnDataDelete.Size = New System.Drawing.Size(80, 24)
        Me.btnDataDelete.Text = "Delete"
        '
        'lsvData
        '
        Me.lsvData.Columns.Add(Me.ColumnHeader1)
        Me.lsvData.Columns.Add(Me.ColumnHeader2)
        Me.lsvData.Columns.Add(Me.ColumnHeader3)
        Me.lsvData.Columns.Add(Me.ColumnHeader4)
        Me.lsvData.Columns.Add(Me.ColumnHeader5)
        Me.lsvData.Columns.Add(Me.ColumnHeader10)
        Me.lsvData.Columns.Add(Me.ColumnHeader6)
        Me.lsvData.FullRowSelect = True
        Me.lsvData.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsvData.Location = New System.Drawing.Point(8, 8)
        Me.lsvData.Size = New System.Drawing.Size(224, 120)
        Me.lsvData.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "#"
        Me.ColumnHeader1.Width = 35
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Date"
        Me.ColumnHeader2.Width = 70
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Amount"
        Me.ColumnHeader3.Width = 65
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Expense"
        Me.ColumnHeader4.Width = 75
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Payment"
        Me.ColumnHeader5.Width = 75
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Notes"
        Me.ColumnHeader10.Width = 120
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "id"
        Me.ColumnHeader6.Width = 0
        '
        'tabManage
        '
        Me.tabManage.Controls.Add(Me.btnExportXML)
        Me.tabManage.Controls.Add(Me.btnExportHTML)
        Me.tabManage.Controls.Add(Me.btnDeleteAll)
        Me.tabManage.Location = New System.Drawing.Point(4, 4)
        Me.tabManage.Size = New System.Drawing.Size(706, 166)
        Me.tabManage.Text = "Manage"
        '
        'btnExportXML
        '
        Me.btnExportXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnExportXML.Location = New System.Drawing.Point(24, 72)
        Me.btnExportXML.Size = New System.Drawing.Size(192, 24)
        Me.btnExportXML.Text = "Export expense data as xml"
        '
        'btnExportHTML
        '
        Me.btnExportHTML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnExportHTML.Location = New System.Drawing.Point(24, 40)
        Me.btnExportHTML.Size = New System.Drawing.Size(192, 24)
        Me.btnExportHTML.Text = "Export expense data as html"
        '
        'btnDeleteAll
        '
        Me.btnDeleteAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnDeleteAll.Location = New System.Drawing.Point(24, 8)
        Me.btnDeleteAll.Size = New System.Drawing.Size(192, 24)
        Me.btnDeleteAll.Text = "Delete all expense data"
        '
        'tabCategories
        '
        Me.tabCategories.Controls.Add(Me.lstPayments)
        Me.tabCategories.Controls.Add(Me.lstExpenses)
        Me.tabCategories.Controls.Add(Me.btnDelPay)
        Me.tabCategories.Controls.Add(Me.btnAddPay)
        Me.tabCategories.Controls.Add(Me.btnModPay)
        Me.tabCategories.Controls.Add(Me.btnDelExp)
        Me.tabCategories.Controls.Add(Me.btnAddExp)
        Me.tabCategories.Controls.Add(Me.btnModExp)
        Me.tabCategories.Controls.Add(Me.Label9)
        Me.tabCategories.Controls.Add(Me.Label8)
        Me.tabCategories.Location = New System.Drawing.Point(4, 4)
        Me.tabCategories.Size = New System.Drawing.Size(706, 166)
        Me.tabCategories.Text = "Categories"
        '
        'lstPayments
        '
        Me.lstPayments.Location = New System.Drawing.Point(128, 24)
        Me.lstPayments.Size = New System.Drawing.Size(104, 106)
        '
        'lstExpenses
        '
        Me.lstExpenses.Location = New System.Drawing.Point(8, 24)
        Me.lstExpenses.Size = New System.Drawing.Size(104, 106)
        '
        'btnDelPay
        '
        Me.btnDelPay.Location = New System.Drawing.Point(156, 136)
        Me.btnDelPay.Size = New System.Drawing.Size(24, 24)
        Me.btnDelPay.Text = "-"
        '
        'btnAddPay
        '
        Me.btnAddPay.Location = New System.Drawing.Point(128, 136)
        Me.btnAddPay.Size = New System.Drawing.Size(24, 24)
        Me.btnAddPay.Text = "+"
        '
        'btnModPay
        '
        Me.btnModPay.Location = New System.Drawing.Point(184, 136)
        Me.btnModPay.Size = New System.Drawing.Size(48, 24)
        Me.btnModPay.Text = "mod"
        '
        'btnDelExp
        '
        Me.btnDelExp.Location = New System.Drawing.Point(36, 136)
        Me.btnDelExp.Size = New System.Drawing.Size(24, 24)
        Me.btnDelExp.Text = "-"
        '
        'btnAddExp
        '
        Me.btnAddExp.Location = New System.Drawing.Point(8, 136)
        Me.btnAddExp.Size = New System.Drawing.Size(24, 24)
        Me.btnAddExp.Text = "+"
        '
        'btnModExp
        '
        Me.btnModExp.Location = New System.Drawing.Point(64, 136)
        Me.btnModExp.Size = New System.Drawing.Size(48, 24)
        Me.btnModExp.Text = "mod"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(128, 8)
        Me.Label9.Size = New System.Drawing.Size(104, 16)
        Me.Label9.Text = "Payment categories"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 8)
        Me.Label8.Size = New System.Drawing.Size(104, 16)
        Me.Label8.Text = "Expense categories"
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.chkOptCheckPriorDate)
        Me.tabOptions.Controls.Add(Me.chkOptAutoExport)
        Me.tabOptions.Controls.Add(Me.chkOptShowClose)
        Me.tabOptions.Controls.Add(Me.btnPassOK)
        Me.tabOptions.Controls.Add(Me.txtBoxPass2)
        Me.tabOptions.Controls.Add(Me.txtBoxPass1)
        Me.tabOptions.Controls.Add(Me.chkOptPassword)
        Me.tabOptions.Controls.Add(Me.optLangEnglish)
        Me.tabOptions.Controls.Add(Me.Label15)
        Me.tabOptions.Controls.Add(Me.optLangGreek)
        Me.tabOptions.Location = New System.Drawing.Point(4, 4)
        Me.tabOptions.Size = New System.Drawing.Size(706, 166)
        Me.tabOptions.Text = "Options"
        '
        'chkOptCheckPriorDate
        '
        Me.chkOptCheckPriorDate.Checked = True
        Me.chkOptCheckPriorDate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOptCheckPriorDate.Location = New System.Drawing.Point(8, 56)
        Me.chkOptCheckPriorDate.Size = New System.Drawing.Size(216, 24)
        Me.chkOptCheckPriorDate.Text = "Check date prior to today"
        '
        'chkOptAutoExport
        '
        Me.chkOptAutoExport.Checked = True
        Me.chkOptAutoExport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOptAutoExport.Location = New System.Drawing.Point(8, 32)
        Me.chkOptAutoExport.Size = New System.Drawing.Size(216, 24)
        Me.chkOptAutoExport.Text = "Auto export on exit"
        '
        'chkOptShowClose
        '
        Me.chkOptShowClose.Location = New System.Drawing.Point(8, 8)
        Me.chkOptShowClose.Size = New System.Drawing.Size(240, 24)
        Me.chkOptShowClose.Text = "Show close button"
        '
        'btnPassOK
        '
        Me.btnPassOK.Enabled = False
        Me.btnPassOK.Location = New System.Drawing.Point(464, 80)
        Me.btnPassOK.Size = New System.Drawing.Size(72, 24)
        Me.btnPassOK.Text = "Accept"
        '
        'txtBoxPass2
        '
        Me.txtBoxPass2.Enabled = False
        Me.txtBoxPass2.Location = New System.Drawing.Point(384, 96)
        Me.txtBoxPass2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtBoxPass2.Size = New System.Drawing.Size(56, 20)
        Me.txtBoxPass2.Text = ""
        '
        'txtBoxPass1
        '
        Me.txtBoxPass1.Enabled = False
        Me.txtBoxPass1.Location = New System.Drawing.Point(320, 96)
        Me.txtBoxPass1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtBoxPass1.Size = New System.Drawing.Size(56, 20)
        Me.txtBoxPass1.Text = ""
        '
        'chkOptPassword
        '
        Me.chkOptPassword.Location = New System.Drawing.Point(312, 64)
        Me.chkOptPassword.Size = New System.Drawing.Size(208, 16)
        Me.chkOptPassword.Text = "Password protection"
        '
        'optLangEnglish
        '
        Me.optLangEnglish.Checked = True
        Me.optLangEnglish.Location = New System.Drawing.Point(104, 135)
        Me.optLangEnglish.Size = New System.Drawing.Size(112, 16)
        Me.optLangEnglish.Text = "English"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(16, 119)
        Me.Label15.Size = New System.Drawing.Size(144, 16)
        Me.Label15.Text = "Interface language:"
        '
        'optLangGreek
        '
        Me.optLangGreek.Location = New System.Drawing.Point(24, 135)
        Me.optLangGreek.Size = New System.Drawing.Size(112, 16)
        Me.optLangGreek.Text = "Greek"
        '
        'tabAbout
        '
        Me.tabAbout.Controls.Add(Me.lblVersionDate)
        Me.tabAbout.Controls.Add(Me.Label12)
        Me.tabAbout.Controls.Add(Me.lblVersion)
        Me.tabAbout.Controls.Add(Me.PictureBox1)
        Me.tabAbout.Controls.Add(Me.Label3)
        Me.tabAbout.Controls.Add(Me.Label2)
        Me.tabAbout.Location = New System.Drawing.Point(4, 4)
        Me.tabAbout.Size = New System.Drawing.Size(706, 166)
        Me.tabAbout.Text = "About"
        '
        'lblVersionDate
        '
        Me.lblVersionDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lblVersionDate.Location = New System.Drawing.Point(171, 128)
        Me.lblVersionDate.Size = New System.Drawing.Size(64, 16)
        Me.lblVersionDate.Text = "10 Oct, 2005"
        Me.lblVersionDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 96)
        Me.Label12.Size = New System.Drawing.Size(128, 16)
        Me.Label12.Text = "www.author.example"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lblVersion.Location = New System.Drawing.Point(80, 48)
        Me.lblVersion.Size = New System.Drawing.Size(32, 16)
        Me.lblVersion.Text = "v1.0"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(139, 32)
        Me.PictureBox1.Size = New System.Drawing.Size(96, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(8, 80)
        Me.Label3.Size = New System.Drawing.Size(128, 16)
        Me.Label3.Text = "by Jane Doe"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Size = New System.Drawing.Size(128, 32)
        Me.Label2.Text = "Logi.NET"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlReport
        '
        Me.pnlReport.Controls.Add(Me.lblExpRep2)
        Me.pnlReport.Controls.Add(Me.lblExpRep1)
        Me.pnlReport.Controls.Add(Me.lblReportSum)
        Me.pnlReport.Controls.Add(Me.btnReportHide)
        Me.pnlReport.Controls.Add(Me.lsvReport)
        Me.pnlReport.Location = New System.Drawing.Point(264, 192)
        Me.pnlReport.Size = New System.Drawing.Size(240, 272)
        Me.pnlReport.Visible = False
        '
        'lblExpRep2
        '
        Me.lblExpRep2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular)
        Me.lblExpRep2.Location = New System.Drawing.Point(8, 32)
        Me.lblExpRep2.Size = New System.Drawing.Size(224, 16)
        Me.lblExpRep2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblExpRep1
        '
        Me.lblExpRep1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Bold), System.Drawing.FontStyle))
        Me.lblExpRep1.Location = New System.Drawing.Point(16, 8)
        Me.lblExpRep1.Size = New System.Drawing.Size(208, 24)
        Me.lblExpRep1.Text = "Expense Report"
        Me.lblExpRep1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblReportSum
        '
        Me.lblReportSum.Location = New System.Drawing.Point(16, 248)
        Me.lblReportSum.Size = New System.Drawing.Size(96, 16)
        Me.lblReportSum.Text = "Sum: 0"
        '
        'btnReportHide
        '
        Me.btnReportHide.Location = New System.Drawing.Point(144, 240)
        Me.btnReportHide.Size = New System.Drawing.Size(80, 24)
        Me.btnReportHide.Text = "Hide"
        '
        'lsvReport
        '
        Me.lsvReport.Columns.Add(Me.ColumnHeader9)
        Me.lsvReport.Columns.Add(Me.ColumnHeader7)
        Me.lsvReport.Columns.Add(Me.ColumnHeader8)
        Me.lsvReport.FullRowSelect = True
        Me.lsvReport.Location = New System.Drawing.Point(8, 48)
        Me.lsvReport.Size = New System.Drawing.Size(224, 168)
        Me.lsvReport.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "#"
        Me.ColumnHeader9.Width = 30
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Category"
        Me.ColumnHeader7.Width = 110
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Amount"
        Me.ColumnHeader8.Width = 80
        '
        'pnlHelp
        '
        Me.pnlHelp.Controls.Add(Me.lblHelp2)
        Me.pnlHelp.Controls.Add(Me.lblHelp1)
        Me.pnlHelp.Location = New System.Drawing.Point(0, 192)
        Me.pnlHelp.Size = New System.Drawing.Size(248, 80)
        '
        'lblHelp2
        '
        Me.lblHelp2.ForeColor = System.Drawing.Color.Navy
        Me.lblHelp2.Location = New System.Drawing.Point(120, 56)
        Me.lblHelp2.Size = New System.Drawing.Size(112, 12)
        Me.lblHelp2.Text = "Idle..."
        Me.lblHelp2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblHelp1
        '
        Me.lblHelp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblHelp1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHelp1.Location = New System.Drawing.Point(16, 8)
        Me.lblHelp1.Size = New System.Drawing.Size(216, 48)
        Me.lblHelp1.Text = "Idle..."
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        '
        'pnlWelcome
        '
        Me.pnlWelcome.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlWelcome.Controls.Add(Me.btnWelcomeOK)
        Me.pnlWelcome.Controls.Add(Me.Label14)
        Me.pnlWelcome.Controls.Add(Me.Label13)
        Me.pnlWelcome.Controls.Add(Me.Label1)
        Me.pnlWelcome.Location = New System.Drawing.Point(32, 280)
        Me.pnlWelcome.Size = New System.Drawing.Size(192, 240)
        Me.pnlWelcome.Visible = False
        '
        'btnWelcomeOK
        '
        Me.btnWelcomeOK.Location = New System.Drawing.Point(72, 210)
        Me.btnWelcomeOK.Size = New System.Drawing.Size(48, 24)
        Me.btnWelcomeOK.Text = "OK"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label14.Location = New System.Drawing.Point(8, 152)
        Me.Label14.Size = New System.Drawing.Size(176, 48)
        Me.Label14.Text = "Consult the help file for an explanation of the application's mechanics"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label13.Location = New System.Drawing.Point(8, 8)
        Me.Label13.Size = New System.Drawing.Size(176, 48)
        Me.Label13.Text = "Welcome. It seems this is the first time Logi.NET is ran."
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(8, 56)
        Me.Label1.Size = New System.Drawing.Size(176, 96)
        Me.Label1.Text = "Before recording any expenses, you may want to configure your payment and expense" & _
        " categories. Logi.NET comes with some preconfigured categories, which you may de" & _
        "lete. "
        '
        'pnlInputBox
        '
        Me.pnlInputBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlInputBox.Controls.Add(Me.txtInputBox)
        Me.pnlInputBox.Controls.Add(Me.btnInputPanelCancel)
        Me.pnlInputBox.Controls.Add(Me.btnInputPanelOK)
        Me.pnlInputBox.Controls.Add(Me.lblInputTitle)
        Me.pnlInputBox.Location = New System.Drawing.Point(512, 192)
        Me.pnlInputBox.Size = New System.Drawing.Size(192, 136)
        Me.pnlInputBox.Visible = False
        '
        'txtInputBox
        '
        Me.txtInputBox.Location = New System.Drawing.Point(8, 72)
        Me.txtInputBox.Size = New System.Drawing.Size(176, 20)
        Me.txtInputBox.Text = ""
        '
        'btnInputPanelCancel
        '
        Me.btnInputPanelCancel.Location = New System.Drawing.Point(16, 104)
        Me.btnInputPanelCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnInputPanelCancel.Text = "Cancel"
        '
        'btnInputPanelOK
        '
        Me.btnInputPanelOK.Location = New System.Drawing.Point(104, 104)
        Me.btnInputPanelOK.Size = New System.Drawing.Size(72, 24)
        Me.btnInputPanelOK.Text = "OK"
        '
        'lblInputTitle
        '
        Me.lblInputTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblInputTitle.Location = New System.Drawing.Point(8, 16)
        Me.lblInputTitle.Size = New System.Drawing.Size(176, 48)
        Me.lblInputTitle.Text = "Please enter the expense type name:"
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(714, 552)
        Me.Controls.Add(Me.pnlInputBox)
        Me.Controls.Add(Me.pnlWelcome)
        Me.Controls.Add(Me.pnlHelp)
        Me.Controls.Add(Me.tab)
        Me.Controls.Add(Me.pnlReport)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = "Logi"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

#End Region

End Class
