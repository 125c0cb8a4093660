' Runs an expense-tracking screen of the form: on load it reads config.ini, opens or creates the
' SQL Server Compact database, lays out the controls and fills the type lists and the expense list
' view. InitDB must succeed before InitControls, because every fill and save goes through the
' shared db object. Saving, editing and deleting records all go through the list view, whose
' seventh column (SubItems index 6) holds each record's database id. Edit stores the chosen id in
' mlCurrentID and switches FormMode to edit mode, and btnOKNew then issues an update instead of an
' insert. Expense and payment type names are kept in their own tables and copied as plain text
' into each expense record.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Math
Imports System.Data.Common

Partial Public Class Form1
	Inherits System.Windows.Forms.Form
	
	

    ''' <summary>
    ''' Setting the mode also sets both help labels from the language resources; a value other than
    ''' the two listed modes changes only the stored mode.
    ''' </summary>
    Private Property FormMode() As Mode
        Get
            Return mMode
        End Get
        Set(ByVal Value As Mode)
            mMode = Value
            Select Case mMode
                Case Mode.cAddMode
                    lblHelp1.Text = moLang.Read("InputHelp1")
                    lblHelp2.Text = moLang.Read("addmode")
                Case Mode.cEditMode
                    lblHelp1.Text = moLang.Read("InputHelp2")
                    lblHelp2.Text = moLang.Read("editmode")
            End Select
        End Set
    End Property

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Close()
    End Sub

	''' <summary>
	''' Reloads every expense row into lsvData, numbering rows from 1 in reader order. Subitems are
	''' date, amount, expense type, payment type, notes and id, so the id always sits at SubItems
	''' index 6, which edit and delete rely on.
	''' </summary>
	Private Sub FillDataListView()
			
        Dim lItem As ListViewItem
        Dim lindex As Integer
		Dim strD As String
		Dim strA As String
		
        ' The list is hidden while it is rebuilt and shown again afterwards, even when the read
        ' fails.
        lsvData.Visible = False

        lsvData.Items.Clear()

        ' Any exception ends the loop silently and keeps the rows added before it.
        Try
            lindex = 0

            Dim myreader As SqlCeDataReader = db.Reader("select expensedate, amount, expensetype, paymenttype, notes1, id from expenses")

            Do While myreader.Read
                lindex = lindex + 1
                lItem = New ListViewItem
                lItem.Text = lindex
                ' Date, amount and id are read without a null check; only the three text columns
                ' get one.
                strD = FormatDateTime(CDate(myreader.GetValue(0)), DateFormat.ShortDate)
                ' The amount is formatted with one or two decimals in the current culture, so 7
                ' shows as 7.0 and 12.5 as 12.5.
                strA = Format(myreader.GetValue(1), "##0.0#")
                lItem.SubItems.Add(strD)
                lItem.SubItems.Add(strA)
                ' A null text column becomes an empty subitem so the column positions stay fixed.
                If Not myreader.IsDBNull(2) Then
                    lItem.SubItems.Add(myreader.GetString(2))
                Else
                    lItem.SubItems.Add("")
                End If
                If Not myreader.IsDBNull(3) Then
                    lItem.SubItems.Add(myreader.GetString(3))
                Else
                    lItem.SubItems.Add("")
                End If
                If Not myreader.IsDBNull(4) Then
                    lItem.SubItems.Add(myreader.GetString(4))
                Else
                    lItem.SubItems.Add("")
                End If
                lItem.SubItems.Add(myreader.GetValue(5).ToString)
                lsvData.Items.Add(lItem)
            Loop

            myreader.Close()
        Catch ex As Exception

        End Try

        lsvData.Visible = True
		
	End Sub
	
    ''' <summary>
    ''' Opens LogiNET.sdf in the application folder and, when the expenses table is missing, creates
    ''' all four tables with their seed rows. Returns False if any of that throws.
    ''' </summary>
    Private Function InitDB() As Boolean
		
        Try

            db = New DBMoreSupport(Nothing, modGlobals.MyApp.AppPath & "\LogiNET.sdf")
			
			' Only the expenses table is checked, so the other three tables are created and seeded
			' only together with it.
			If Not db.TableExists("expenses") Then
				db.ExecuteNonQuery("CREATE TABLE expenses (id integer PRIMARY KEY, amount money, expensetype nvarchar(30), paymenttype nvarchar(30), expensedate datetime)")
				db.ExecuteNonQuery("CREATE TABLE expensetypes (id integer PRIMARY KEY, name nvarchar(30))")
                db.ExecuteNonQuery("CREATE TABLE paymenttypes (id integer PRIMARY KEY, name nvarchar(30))")
				db.ExecuteNonQuery("CREATE TABLE idtable (id integer PRIMARY KEY, tablename nvarchar(30), idname nvarchar(30), value integer)")
				db.ExecuteNonQuery("insert into expensetypes (id,name) values (1,'" & "Meals" & "')")
                db.ExecuteNonQuery("insert into expensetypes (id,name) values (2,'" & "Fuel" & "')")
                db.ExecuteNonQuery("insert into expensetypes (id,name) values (3,'" & "Going out" & "')")
                db.ExecuteNonQuery("insert into expensetypes (id,name) values (4,'" & "Super Market" & "')")
                db.ExecuteNonQuery("insert into expensetypes (id,name) values (5,'" & "Games" & "')")
                db.ExecuteNonQuery("insert into expensetypes (id,name) values (6,'" & "Gifts" & "')")
                db.ExecuteNonQuery("insert into expensetypes (id,name) values (7,'" & "Rent" & "')")

                db.ExecuteNonQuery("insert into paymenttypes (id,name) values (1,'" & "Cash" & "')")
                db.ExecuteNonQuery("insert into paymenttypes (id,name) values (2,'" & "VISA" & "')")
                db.ExecuteNonQuery("insert into paymenttypes (id,name) values (3,'" & "Mastercard" & "')")
                db.ExecuteNonQuery("insert into paymenttypes (id,name) values (4,'" & "Diners" & "')")

                ' Each idtable row names a table, its id column and a starting value: 1 for
                ' expenses, 10 for the two type tables, whose seeded ids stop at 7 and 4.
                db.ExecuteNonQuery("insert into idtable (id,tablename,idname,value) values (1,'expenses','id',1)")
                db.ExecuteNonQuery("insert into idtable (id,tablename,idname,value) values (2,'expensetypes','id',10)")
				db.ExecuteNonQuery("insert into idtable (id,tablename,idname,value) values (3,'paymenttypes','id',10)")
			End If
			
		Catch ex As Exception
            Return False
		End Try

        ' Runs outside the Try and for both new and existing databases, so the notes1 column is
        ' present before any query reads it.
        If Not db.FieldExists("expenses", "notes1") Then
            db.AddField("expenses", "notes1", "nvarchar", 255)
        End If
        Return True
		
	End Function

	''' <summary>
	''' Fills both the entry combo and the management list from the same query, so they hold the
	''' same names in the same order. Reader exceptions are not caught here.
	''' </summary>
	Private Sub FillExpenseTypes()
		
		Dim myreader As SqlCeDataReader
		Dim sItem As String
		
        cmbExpense.Items.Clear()
        lstExpenses.Items.Clear()
		
		myreader = db.Reader("select name from expensetypes")
		Do While myreader.Read
			sItem = myreader.GetString(0)
			cmbExpense.Items.Add(sItem)
			lstExpenses.Items.Add(sItem)
		Loop
		
		myreader.Close()
		myreader = Nothing
		
    End Sub
	
	''' <summary>
	''' Works like FillExpenseTypes, for payment types.
	''' </summary>
	Private Sub FillPaymentTypes()
		
		Dim myreader As SqlCeDataReader
		Dim sItem As String
		
        cmbPayment.Items.Clear()
        lstPayments.Items.Clear()
		
		myreader = db.Reader("select name from paymenttypes")
		Do While myreader.Read
			sItem = myreader.GetString(0)
			cmbPayment.Items.Add(sItem)
			lstPayments.Items.Add(sItem)
		Loop
		
		myreader.Close()
		myreader = Nothing
		
	End Sub
	
    ''' <summary>
    ''' Positions the date pickers, fills the type lists and the expense list, and sets default
    ''' values. It needs db to be open.
    ''' </summary>
    Private Sub InitControls()


        ' One monospace font is shared by the lists and the small type-editing buttons below.
        Dim fnt As New System.Drawing.Font(FontFamily.GenericMonospace, 7.8, FontStyle.Regular)

        ' Each picker takes over the location, size and parent of its plc control before that
        ' control is moved below, so the move does not affect the picker.
        dtpFrom.Location = plcDtpFrom.Location
        dtpFrom.Size = plcDtpFrom.Size
        dtpFrom.Parent = plcDtpFrom.Parent

        dtpTo.Location = plcDtpTo.Location
        dtpTo.Size = plcDtpTo.Size
        dtpTo.Parent = plcDtpTo.Parent

        dtpDate.Location = plcDtpDate.Location
        dtpDate.Size = plcDtpDate.Size
        dtpDate.Parent = plcDtpDate.Parent

        dtpDate.Format = DateTimePickerControl.DateTimePickerFormat.Short
        dtpFrom.Format = DateTimePickerControl.DateTimePickerFormat.Short
        dtpTo.Format = DateTimePickerControl.DateTimePickerFormat.Short

        dtpFrom.Visible = True
        dtpDate.Visible = True
        dtpTo.Visible = True

        plcDtpFrom.Location = New System.Drawing.Point(8, 24)
        plcDtpFrom.Size = New System.Drawing.Size(104, 16)
        plcDtpFrom.Text = "Label16"

        Controls.Add(Calculator)
		
		' Only SqlCeException is handled here; other exceptions from the fills propagate to
		' Form1_Load.
		Try
			FillExpenseTypes()
			FillPaymentTypes()
		Catch ex As System.Data.SqlServerCe.SqlCeException
			db.ShowErrors(ex)
		End Try
        ' A first item is selected only when the list has one, since setting index 0 on an empty
        ' list throws.
        If lstExpenses.Items.Count > 0 Then
            lstExpenses.SelectedIndex = 0
        End If
		If lstPayments.Items.Count > 0 Then
            lstPayments.SelectedIndex = 0
        End If
		
        ' The report range defaults to the first day of the current month up to today.
        dtpFrom.Value = DateSerial(Year(Now), Month(Now), 1)
        dtpTo.Value = Today
		
        lsvData.Font = fnt
        lstExpenses.Font = fnt
        lstPayments.Font = fnt
		lsvReport.Font = fnt
		btnAddExp.Font = fnt
		btnAddPay.Font = fnt
		btnDelPay.Font = fnt
		btnDelExp.Font = fnt
		btnModExp.Font = fnt
		btnModPay.Font = fnt

        FillDataListView()
        ClearFields()

        lblVersion.Text = MyApp.Version()
        lblVersionDate.Text = FormatDateTime(MyApp.DateCreated(), DateFormat.ShortDate)
		
	End Sub

    ''' <summary>
    ''' Replaces the list contents with the string form of each source item and selects the first.
    ''' The source needs at least one item, because SelectedIndex 0 throws on an empty list.
    ''' </summary>
    Public Sub FillList(ByVal lst As System.Windows.Forms.ListBox, ByVal source As System.Collections.ArrayList)
        Dim i As Integer
        lst.Items.Clear()
        For i = 0 To source.Count - 1
            lst.Items.Add(source(i).ToString)
        Next i
        lst.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same as FillList, for a combo box, with the same non-empty precondition.
    ''' </summary>
    Public Sub FillCombo(ByVal cmb As System.Windows.Forms.ComboBox, ByVal source As System.Collections.ArrayList)
        Dim i As Integer
        cmb.Items.Clear()
        For i = 0 To source.Count - 1
            cmb.Items.Add(source(i).ToString)
        Next i
        cmb.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Startup sequence: settings, database, controls, option check boxes, language, then the
    ''' first-run welcome and the password prompt.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
		Dim booFirstRun As Boolean
		
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        booFirstRun = False
		
		' Checked before InitDB runs, because InitDB works with this same file.
		If Not File.Exists(MyApp.AppPath & "\LogiNET.sdf") Then
            booFirstRun = True
		End If
        InitMultiLang()
		
		' These keys and values are registered before config.ini is read.
		moSettings.AddSetting("ShowClose", "True")
		moSettings.AddSetting("AutoExport", "True")
		moSettings.AddSetting("Language", "English")
        moSettings.AddSetting("AskPassword", "false")
        moSettings.AddSetting("CheckPriorDate", "true")
        moSettings.AddSetting("Password", "false")
        moSettings.ReadSettings(MyApp.AppPath & "\config.ini")
		
		' If the database cannot be opened or created, the user is told and the application exits
		' without setting up any controls.
		If Not InitDB() Then
            MsgBox(moLang.Read("errordb1"), MsgBoxStyle.Critical, moLang.Read("errordb1h"))
			System.Windows.Forms.Application.Exit()
		Else
            InitControls()
            mfInitialized = True

            chkOptAutoExport.Checked = moSettings.GetBoolean("AutoExport")
            chkOptShowClose.Checked = moSettings.GetBoolean("ShowClose")
            chkOptPassword.Checked = moSettings.GetBoolean("AskPassword")
            chkOptCheckPriorDate.Checked = moSettings.GetBoolean("CheckPriorDate")

            ' Both password boxes get the stored value, so they match as soon as the form opens.
            If chkOptPassword.Checked Then
                txtBoxPass1.Text = moSettings.GetValue("Password")
                txtBoxPass2.Text = moSettings.GetValue("Password")
            End If

            SetOK()
			
            ' The comparison ignores case, so any spelling of greek picks Greek; every other value
            ' picks English.
            If UCase(moSettings.GetValue("Language")) = "GREEK" Then
                optLangGreek.Checked = True
            Else
                optLangEnglish.Checked = True
            End If

            FormMode = Mode.cAddMode

            If booFirstRun Then
                Welcome()
            End If

            Cursor.Current = Cursors.Default
            Application.DoEvents()

            tab.Visible = True

            ' The prompt appears only when asking is enabled and a non-empty password is stored.
            If moSettings.GetBoolean("AskPassword") And moSettings.GetValue("Password") <> "" Then
                ShowPassPanel(moLang.Read("PassPrompt"))
            End If

		End If
		
    End Sub

    ''' <summary>
    ''' The comparison is case sensitive: only the exact text True hides the minimize box, and any
    ''' other value, including true, shows it.
    ''' </summary>
    Private Sub SetOK()
        If moSettings.GetValue("ShowClose") = "True" Then
            Me.MinimizeBox = False
        Else
            Me.MinimizeBox = True
        End If
    End Sub

    ''' <summary>
    ''' Disables every top-level control and the menu, then enables and centres the welcome panel on
    ''' the primary screen.
    ''' </summary>
    Private Sub Welcome()

        Dim x As Integer
        Dim y As Integer
        Dim control As Control

        For Each control In Controls
            control.Enabled = False
        Next
        Me.MenuItem1.Enabled = False
        pnlWelcome.Enabled = True
        btnWelcomeOK.Enabled = True
        x = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        y = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        ' With a 240 by 320 screen and a 200 by 100 panel this gives x 20 and y (320-100)/2-16 =
        ' 94; the 16 raises the panel above true centre.
        pnlWelcome.Location = New System.Drawing.Point((x - pnlWelcome.Width) / 2, ((y - pnlWelcome.Height) / 2) - 16)
        pnlWelcome.Visible = True
		
    End Sub

    Private Sub pnlHelp_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlHelp.Paint
        Dim pen As New System.Drawing.Pen(Color.Black)
        ' The frame starts 2 pixels inside the panel and spans 236 by 70 pixels.
        e.Graphics.DrawRectangle(pen, 2, 2, 236, 70)
        pen.Dispose()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
        FormMode = Mode.cAddMode
    End Sub

    ''' <summary>
    ''' Resets the entry fields to a blank record dated today with amount 0.
    ''' </summary>
    Private Sub ClearFields()
        ' The combos may be empty, in which case selecting index 0 throws; that exception is
        ' ignored.
        Try
            cmbExpense.SelectedIndex = 0
            cmbPayment.SelectedIndex = 0
        Catch ex As Exception
        End Try

        txtAmount.Text = Format(0, "##0.0#")
        txtNotes.Text = ""
        dtpDate.Value = Today
    End Sub

    ''' <summary>
    ''' Saves the entry fields, as a new record in add mode or as an update of mlCurrentID in edit
    ''' mode, and mirrors the change in lsvData without reloading it.
    ''' </summary>
    Private Sub btnOKNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKNew.Click
		
		Dim sAmount As String
		Dim sDate As String
		Dim ln As ListViewItem
		Dim sValue As String
		Dim sSQL As String

        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ' Nothing is written unless the fields pass validation.
        If Not CheckFields() Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' A new id is requested in both modes; an empty result stops the save before any SQL is
        ' run.
        sValue = db.GetNewId("EXPENSES")

        If sValue = "" Then
            MsgBox(moLang.Read("ErrorDB2"), MsgBoxStyle.Information, moLang.Read("ErrorDB1h"))
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
		
        If FormMode = Mode.cAddMode Then


            ' The amount is read in the current culture and written with a dot decimal, so "12,50"
            ' with a decimal comma gives 12.5 and "1,000" with a comma group gives 1000. Text values
            ' are quoted by doubling single quotes.
            sSQL = "insert into expenses (id, amount, expensetype, paymenttype, expensedate, notes1) values " & _
                     "(" & sValue & ", " & Str(CDbl(txtAmount.Text)) & ", '" & Replace(cmbExpense.Text, "'", "''") & "', '" & Replace(cmbPayment.Text, "'", "''") & "'," & ConvertDate(dtpDate.Value) & ",'" & Replace(txtNotes.Text, "'", "''") & "')"
            db.ExecuteNonQuery(sSQL)

            '-----------------------------------------------------
            ln = New ListViewItem

            ' The new row's number continues the 1-based numbering used when the list is filled,
            ' and its id goes into the last subitem so the edit and delete handlers can find it.
            ln.Text = CStr(lsvData.Items.Count + 1)
            sDate = FormatDateTime(dtpDate.Value, DateFormat.ShortDate)
            sAmount = Format(CDbl(txtAmount.Text), "##0.0#")

            ln.SubItems.Add(sDate)
            ln.SubItems.Add(sAmount)
            ln.SubItems.Add(cmbExpense.Text)
            ln.SubItems.Add(cmbPayment.Text)
            ln.SubItems.Add(txtNotes.Text)
            ln.SubItems.Add(sValue)
            lsvData.Items.Add(ln)
            '-----------------------------------------------------

        Else
			
			' Matches on the id stored by the Edit handler, not on the selected row.
			sSQL = "update expenses set amount=" & Str(CDbl(txtAmount.Text)) & ", expensetype='" & Replace(cmbExpense.Text, "'", "''") & "', paymenttype='" & Replace(cmbPayment.Text, "'", "''") & "', expensedate=" & ConvertDate(dtpDate.Value) & ", notes1='" & Replace(txtNotes.Text, "'", "''") & "' where id=" & mlCurrentID
			db.ExecuteNonQuery(sSQL)
			
			'-----------------------------------------------------
            ' Updates the currently selected row, which must still be the row loaded by Edit. With
            ' no selection, SelectedIndices(0) throws.
            ln = lsvData.Items.Item(lsvData.SelectedIndices(0))
            ln.SubItems.Item(1).Text = FormatDateTime(dtpDate.Value, DateFormat.ShortDate)
            ln.SubItems.Item(2).Text = Format(CDbl(txtAmount.Text), "##0.0#")
            ln.SubItems.Item(3).Text = cmbExpense.Text
            ln.SubItems.Item(4).Text = cmbPayment.Text
            ln.SubItems.Item(5).Text = txtNotes.Text
            ln.SubItems.Item(6).Text = mlCurrentID.ToString()
            '-----------------------------------------------------
			
        End If


        ' The help text is set after the mode, because the mode setter also writes lblHelp1 and
        ' would otherwise overwrite the saved message.
        FormMode = Mode.cAddMode
        lblHelp1.Text = moLang.Read("RecSave")
		ClearFields()
		
        Cursor.Current = Cursors.Default
	End Sub

    ''' <summary>
    ''' Builds a quoted year/month/day literal without zero padding: year Y, month 3, day 5 gives
    ''' 'Y/3/5', quotes included. Time of day is dropped.
    ''' </summary>
    Private Function ConvertDate(ByVal dat As DateTime) As String
        Dim day As Integer
        Dim month As Integer
        Dim year As Integer
        Dim s As String

        year = DateAndTime.Year(dat)
        month = DateAndTime.Month(dat)
        day = DateAndTime.Day(dat)

        s = "'" & CStr(year) & "/" & CStr(month) & "/" & CStr(day) & "'"

        Return s
    End Function

    ''' <summary>
    ''' Returns False, after telling the user, when the amount is not numeric or when a past date is
    ''' refused. Notes are cut to 255 characters to fit the notes1 column.
    ''' </summary>
    Private Function CheckFields() As Boolean
		
        If Not IsNumeric(txtAmount.Text) Then
            MsgBox(moLang.Read("numcheck"), MsgBoxStyle.Information, moLang.Read("datainpH"))
            CheckFields = False
            Exit Function
        End If

        ' Today is midnight of the current day, so any date on an earlier day triggers the
        ' question when CheckPriorDate is on.
        If dtpDate.Value < Today And moSettings.GetBoolean("CheckPriorDate") Then
            If MsgBox(moLang.Read("DateCheck"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, moLang.Read("confirm")) = MsgBoxResult.No Then
                CheckFields = False
                Exit Function
            End If
        End If

        ' Truncation changes the text box itself, so the saved and displayed notes match.
        If txtNotes.Text.Length > 255 Then
            txtNotes.Text = txtNotes.Text.Substring(0, 255)
        End If

        CheckFields = True
		
    End Function
	
    ''' <summary>
    ''' Loads the selected record from the database into the entry fields and switches to edit mode
    ''' and the first tab. The id read here stays in mlCurrentID for the later update.
    ''' </summary>
    Private Sub btnDataEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataEdit.Click
		
		Dim myreader As SqlCeDataReader
		
        If lsvData.SelectedIndices.Count = 0 Then
            Beep()
            Exit Sub
        End If

		' SubItems index 6 holds the database id written when the row was added or loaded.
		mlCurrentID = CLng(lsvData.Items(lsvData.SelectedIndices(0)).SubItems(6).Text)
		
		myreader = db.Reader("select * from expenses where id=" & mlCurrentID)
        ' If no row has that id, the mode and fields stay as they were.
        If myreader.Read = True Then
            FormMode = Mode.cEditMode

            dtpDate.Text = myreader.Item("expensedate")
            cmbExpense.Text = myreader.Item("expensetype")
            cmbPayment.Text = myreader.Item("paymenttype")
            txtAmount.Text = myreader.Item("amount")
            ' Concatenating with an empty string turns a null notes value into empty text.
            txtNotes.Text = "" & myreader.Item("notes1")
            Me.tab.SelectedIndex = 0

        End If
        myreader.Close()

	End Sub

    ''' <summary>
    ''' After confirmation, deletes the selected record by its stored id and removes its row. The
    ''' other rows keep their numbers until the list is filled again.
    ''' </summary>
    Private Sub btnDataDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataDelete.Click

        If lsvData.SelectedIndices.Count = 0 Then
            Beep()
            Exit Sub
        End If
		
        ' The prompt shows the row number, not the database id.
        If MsgBox(moLang.Read("ConfirmLine") & lsvData.Items(lsvData.SelectedIndices(0)).Text & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, moLang.Read("confirm")) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        db.ExecuteNonQuery("delete from expenses where id=" & lsvData.Items(lsvData.SelectedIndices(0)).SubItems(6).Text)
        lsvData.Items.Remove(lsvData.Items(lsvData.SelectedIndices(0)))
        lblHelp1.Text = moLang.Read("ItemRemoved")
        ClearFields()
        FormMode = Mode.cAddMode
    End Sub

    ''' <summary>
    ''' The buttons are enabled on any selection change and never disabled here, so both handlers
    ''' check for a selection themselves.
    ''' </summary>
    Private Sub lsvData_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvData.SelectedIndexChanged
		
		btnDataDelete.Enabled = True
		btnDataEdit.Enabled = True
		
	End Sub

    ''' <summary>
    ''' Adds a new expense type under a fresh id, then refills both type controls. An empty input,
    ''' including Cancel, adds nothing.
    ''' </summary>
    Private Sub btnAddExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddExp.Click
        Dim exp As String
		
		exp = InputBox("Please enter the expense type name")
		
        If exp = "" Then Exit Sub
		
        ' Single quotes are doubled so that a name containing one stays inside the SQL literal.
        db.ExecuteNonQuery("insert into expensetypes (id,name) values (" & db.GetNewId("expensetypes") & ",'" & Replace(exp, "'", "''") & "')")
        FillExpenseTypes()
        If cmbExpense.Items.Count > 0 Then
            cmbExpense.SelectedIndex = 0
        End If
        lblHelp1.Text = moLang.Read("ExpTypeAdd")
		
	End Sub
	
    ''' <summary>
    ''' Renames the selected expense type, matching by its current name, so every type row with that
    ''' name changes. Existing expense records keep the old text.
    ''' </summary>
    Private Sub btnModExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModExp.Click
		
		Dim s As String
		Dim an As String
		
        ' Guards against no selection (index -1) before the list item is read.
        If lstExpenses.SelectedIndex < 0 Or lstExpenses.SelectedIndex >= lstExpenses.Items.Count Then
            Exit Sub
        End If

        s = lstExpenses.Items(lstExpenses.SelectedIndex)
        an = InputBox(moLang.Read("ExpTypeName"), , s)

        If an = "" Then
            Exit Sub
        End If

        Try
            ' The old name is read from the list again, not taken from s, so it is the selected
            ' item at the moment the update runs.
            db.ExecuteNonQuery("update expensetypes set name='" & Replace(an, "'", "''") & "' where name = '" & Replace(CStr(lstExpenses.Items(lstExpenses.SelectedIndex)), "'", "''") & "'")
            FillExpenseTypes()
            If cmbExpense.Items.Count > 0 Then
                cmbExpense.SelectedIndex = 0
            End If
            lblHelp1.Text = moLang.Read("Expcat") & " '" & s & "' " & moLang.Read("updated") & " '" & an & "'"
        Catch ex As Exception
            MsgBox(moLang.Read("ErrorDB2"), MsgBoxStyle.Information, moLang.Read("ErrorDB1h"))
        End Try

    End Sub
	
    ''' <summary>
    ''' After confirmation, deletes every expense type row with the selected name. Expense records
    ''' that use that name keep it as text.
    ''' </summary>
    Private Sub btnDelExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExp.Click
		
        If lstExpenses.SelectedIndex < 0 Or lstExpenses.SelectedIndex >= lstExpenses.Items.Count Then
            Exit Sub
        End If

        If MsgBox(moLang.Read("ConfirmCategoryDelete"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, moLang.Read("confirm")) = MsgBoxResult.No Then
            Exit Sub
        End If
		
        Try
            db.ExecuteNonQuery("delete from expensetypes where name = '" & Replace(CStr(lstExpenses.Items(lstExpenses.SelectedIndex)), "'", "''") & "'")
            FillExpenseTypes()
            If cmbExpense.Items.Count > 0 Then
                cmbExpense.SelectedIndex = 0
            End If
            lblHelp1.Text = moLang.Read("ExpTypeDel")
		Catch ex As Exception
			MsgBox(moLang.Read("ErrorDB2"), MsgBoxStyle.Information, moLang.Read("ErrorDB1h"))
		End Try
		
	End Sub
	
End Class
