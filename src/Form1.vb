' Defines the main window of the program, which is started from the shared Main entry point. The
' constructor builds the form, and the WithEvents fields hold its controls, menus, list views and
' dialogs. A second group of private fields holds working state for the form: a language helper, a
' settings object, a database helper, a current mode, and the identifier and row of the current
' record. Three date pickers from DateTimePickerControl are created as fields rather than placed
' through the designer.
#Region " Imports "
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
#End Region

Partial Public Class Form1
   Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

   ''' <summary>
   ''' MyBase.New must run first so the Form base is fully built. In Visual Basic the instance field
   ''' initializers below, such as Calculator, moLang, moSettings and the three date pickers, run
   ''' right after that call. They therefore already exist when InitializeComponent runs and when
   ''' any event handler later touches them.
   ''' </summary>
   Public Sub New()
      MyBase.New()
      InitializeComponent()
   End Sub

   ''' <summary>
   ''' Passes the disposing flag unchanged to the Form base class, which disposes the controls in
   ''' its Controls collection when the flag is True. Nothing else is released here, so objects held
   ''' only in private fields are not disposed by this override.
   ''' </summary>
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      MyBase.Dispose(disposing)
   End Sub

   ''' <summary>
   ''' Shared, so it can serve as the entry point without an existing instance. Application.Run
   ''' starts the message loop on a new Form1 and returns only when that form closes.
   ''' </summary>
   Public Shared Sub Main()
      Application.Run(New Form1)
   End Sub

   ''' <summary>
   ''' Created by a field initializer, not by the designer, so it exists as soon as the base
   ''' constructor finishes. Declaring it WithEvents lets methods attach to its events with Handles
   ''' clauses.
   ''' </summary>
   Friend WithEvents Calculator As New PopupCalc

   ''' <summary>
   ''' Each of these control fields is WithEvents so handlers can bind with Handles clauses. Each is
   ''' Friend, so other code in the same assembly can reach the controls directly.
   ''' </summary>
   Friend WithEvents Label15 As System.Windows.Forms.Label
   Friend WithEvents lsvData As System.Windows.Forms.ListView
   Friend WithEvents ctxCalc As System.Windows.Forms.ContextMenu
   Friend WithEvents btnDataEdit As System.Windows.Forms.Button
   Friend WithEvents btnWelcomeOK As System.Windows.Forms.Button
   Friend WithEvents btnDataDelete As System.Windows.Forms.Button
   Friend WithEvents lblHelp2 As System.Windows.Forms.Label
   Friend WithEvents Label14 As System.Windows.Forms.Label
   Friend WithEvents tabData As System.Windows.Forms.TabPage
   Friend WithEvents tabInput As System.Windows.Forms.TabPage
   Friend WithEvents Label13 As System.Windows.Forms.Label
   Friend WithEvents btnModExp As System.Windows.Forms.Button
   Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
   Friend WithEvents btnAddExp As System.Windows.Forms.Button
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents btnDelExp As System.Windows.Forms.Button
   Friend WithEvents ctxCalculator As System.Windows.Forms.MenuItem
   Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
   Friend WithEvents pnlWelcome As System.Windows.Forms.Panel
   Friend WithEvents btnReportHide As System.Windows.Forms.Button
   Friend WithEvents pnlReport As System.Windows.Forms.Panel
   Friend WithEvents lsvReport As System.Windows.Forms.ListView
   Friend WithEvents lblVersionDate As System.Windows.Forms.Label
   Friend WithEvents optFilterPay As System.Windows.Forms.RadioButton
   Friend WithEvents lblVersion As System.Windows.Forms.Label
   Friend WithEvents optFilterExp As System.Windows.Forms.RadioButton
   Friend WithEvents btnExportXML As System.Windows.Forms.Button
   Friend WithEvents btnReportGen As System.Windows.Forms.Button
   Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
   Friend WithEvents btnPopup As System.Windows.Forms.Button
   Friend WithEvents Label12 As System.Windows.Forms.Label
   Friend WithEvents btnDeleteAll As System.Windows.Forms.Button
   Friend WithEvents lblExpRep2 As System.Windows.Forms.Label
   Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
   Friend WithEvents lblHelp1 As System.Windows.Forms.Label
   Friend WithEvents lblInputTitle As System.Windows.Forms.Label
   Friend WithEvents txtInputBox As System.Windows.Forms.TextBox
   Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
   Friend WithEvents pnlHelp As System.Windows.Forms.Panel
   Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
   Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
   Friend WithEvents optLangEnglish As System.Windows.Forms.RadioButton
   Friend WithEvents optLangGreek As System.Windows.Forms.RadioButton
   Friend WithEvents lblNotes As System.Windows.Forms.Label
   Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
   Friend WithEvents chkOptShowClose As System.Windows.Forms.CheckBox
   Friend WithEvents mnuReports As System.Windows.Forms.MenuItem
   Friend WithEvents chkOptAutoExport As System.Windows.Forms.CheckBox
   Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
   Friend WithEvents txtBoxPass1 As System.Windows.Forms.TextBox
   Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
   Friend WithEvents txtBoxPass2 As System.Windows.Forms.TextBox
   Friend WithEvents btnPassOK As System.Windows.Forms.Button
   Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
   Friend WithEvents chkOptPassword As System.Windows.Forms.CheckBox
   Friend WithEvents btnInputPanelCancel As System.Windows.Forms.Button
   Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
   Friend WithEvents btnInputPanelOK As System.Windows.Forms.Button
   Friend WithEvents tab As System.Windows.Forms.TabControl
   Friend WithEvents chkOptCheckPriorDate As System.Windows.Forms.CheckBox
   Friend WithEvents lstExpenses As System.Windows.Forms.ListBox
   Friend WithEvents lstPayments As System.Windows.Forms.ListBox
   Friend WithEvents tabReports As System.Windows.Forms.TabPage
   Friend WithEvents plcDtpFrom As System.Windows.Forms.Label
   Friend WithEvents plcDtpTo As System.Windows.Forms.Label
   Friend WithEvents txtNotes As System.Windows.Forms.TextBox
   Friend WithEvents tabAbout As System.Windows.Forms.TabPage
   Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
   Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents btnModPay As System.Windows.Forms.Button
   Friend WithEvents Label5 As System.Windows.Forms.Label
   Friend WithEvents tabOptions As System.Windows.Forms.TabPage
   Friend WithEvents btnAddPay As System.Windows.Forms.Button
   Friend WithEvents btnPlus As System.Windows.Forms.Button
   Friend WithEvents Label6 As System.Windows.Forms.Label
   Friend WithEvents Label7 As System.Windows.Forms.Label
   Friend WithEvents cmbExpense As System.Windows.Forms.ComboBox
   Friend WithEvents lblReportSum As System.Windows.Forms.Label
   Friend WithEvents cmbPayment As System.Windows.Forms.ComboBox
   Friend WithEvents btnOKNew As System.Windows.Forms.Button
   Friend WithEvents tabCategories As System.Windows.Forms.TabPage
   Friend WithEvents txtAmount As System.Windows.Forms.TextBox
   Friend WithEvents btnClear As System.Windows.Forms.Button
   Friend WithEvents btnExportHTML As System.Windows.Forms.Button
   Friend WithEvents Label8 As System.Windows.Forms.Label
   Friend WithEvents plcDtpDate As System.Windows.Forms.Label
   Friend WithEvents btnMinus As System.Windows.Forms.Button
   Friend WithEvents btnDelPay As System.Windows.Forms.Button
   Friend WithEvents Label9 As System.Windows.Forms.Label
   Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
   Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
   Friend WithEvents lblExpRep1 As System.Windows.Forms.Label
   Friend WithEvents tabManage As System.Windows.Forms.TabPage
   Friend WithEvents Label10 As System.Windows.Forms.Label
   Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
   Friend WithEvents Label11 As System.Windows.Forms.Label
   Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
   Friend WithEvents pnlInputBox As System.Windows.Forms.Panel
   Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader

#End Region

#Region " Shared Objects "
    ''' <summary>
    ''' Starts as False, so any check of this flag sees the form as not yet initialized until code
    ''' explicitly sets it to True.
    ''' </summary>
    Private mfInitialized As Boolean = False
    ''' <summary>
    ''' Built at construction time by its field initializer, so it is available before any control
    ''' event can fire.
    ''' </summary>
    Private moLang As New MultiLang
    ''' <summary>
    ''' Has no initializer and stays Nothing until it is assigned. Any use before that assignment
    ''' raises a NullReferenceException.
    ''' </summary>
    Private db As DBMoreSupport
    ''' <summary>
    ''' No initializer is given, so it starts at the Mode value equal to zero.
    ''' </summary>
    Private mMode As Mode
    ''' <summary>
    ''' Like mlCurrentRow, this Long starts at 0 until it is assigned.
    ''' </summary>
    Private mlCurrentID As Long
    Private mlCurrentRow As Long
    ''' <summary>
    ''' Created together with the form by its field initializer, so every Form1 instance has its own
    ''' Settings object.
    ''' </summary>
    Private moSettings As New Settings
#End Region

#Region " Date Pickers "
    ''' <summary>
    ''' These three pickers are created by field initializers, not placed by the designer, so they
    ''' exist before InitializeComponent runs. WithEvents lets their value-change and other events
    ''' be handled with Handles clauses.
    ''' </summary>
    Private WithEvents dtpFrom As New DateTimePickerControl.DateTimePicker
    Private WithEvents dtpTo As New DateTimePickerControl.DateTimePicker
    Private WithEvents dtpDate As New DateTimePickerControl.DateTimePicker
#End Region

End Class
