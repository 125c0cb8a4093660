' Registers the form's interface strings in English and Greek under shared keys. It relabels the
' tabs, labels, buttons, list columns and menus from whichever language moLang holds, and handles
' the option check boxes, the password panel and the amount helpers. ChangeUILanguage reads the
' keys that InitMultiLang registers, and it does nothing until mfInitialized is set. The language
' buttons, option boxes and password setup all write strings through moSettings, and
' ValidatePassword reads back the "Password" value that btnPassOK_Click stores. The calculator,
' plus and minus handlers all read and rewrite txtAmount, and each first turns a non-numeric entry
' into "0".
Imports System.Data.SqlServerCe
Imports System.Data
Imports System.Drawing.Color
Imports System.Windows.Forms.Form
Imports System.Xml

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Two numbered states, 0 for adding and 1 for editing, matching the "AddMode" and "EditMode"
    ''' strings registered below.
    ''' </summary>
    Private Enum Mode As Integer
        cAddMode = 0
        cEditMode = 1
    End Enum

#Region " Windows Form Designer generated code "

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Opens the password panel with the localized "PassPrompt" text, read from whichever language
    ''' is active at the time of the click.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowPassPanel(moLang.Read("PassPrompt"))
    End Sub

#End Region


#Region " Language "

    ''' <summary>
    ''' Fills moLang with every key the form reads, first the English text and then the Greek text
    ''' under the same key names. When adding a key, add it in both blocks and keep the key spelled
    ''' the same, because ChangeUILanguage and the handlers look text up only by key.
    ''' </summary>
    Private Sub InitMultiLang()
        ' English is made the active language here; optLangGreek_CheckedChanged changes it later
        ' from the Options tab.
        moLang.Language = MultiLang.Languages.English

        moLang.AddString("Date", "Date", MultiLang.Languages.English)
        moLang.AddString("Amount", "Amount", MultiLang.Languages.English)
        moLang.AddString("Expense", "Expense", MultiLang.Languages.English)
        moLang.AddString("Payment", "Payment", MultiLang.Languages.English)
        moLang.AddString("Clear", "Clear", MultiLang.Languages.English)
        moLang.AddString("Enter", "Enter", MultiLang.Languages.English)
        moLang.AddString("Input", "Input", MultiLang.Languages.English)
        moLang.AddString("Reports", "Reports", MultiLang.Languages.English)
        moLang.AddString("Data", "Data", MultiLang.Languages.English)
        moLang.AddString("Manage", "Manage", MultiLang.Languages.English)
        moLang.AddString("Options", "Options", MultiLang.Languages.English)
        moLang.AddString("About", "About", MultiLang.Languages.English)
        moLang.AddString("Categories", "Categories", MultiLang.Languages.English)

        moLang.AddString("From", "From", MultiLang.Languages.English)
        moLang.AddString("To", "To", MultiLang.Languages.English)
        moLang.AddString("GroupByExpense", "Group by expense", MultiLang.Languages.English)
        moLang.AddString("GroupByPayment", "Group by payment", MultiLang.Languages.English)
        moLang.AddString("Generate", "Generate!", MultiLang.Languages.English)


        moLang.AddString("Edit", "Edit", MultiLang.Languages.English)
        moLang.AddString("Delete", "Delete", MultiLang.Languages.English)

        ' The keys from here to "PaymentCat" label the Manage and Options tabs, the author line
        ' and the category list titles.
        moLang.AddString("DelAll", "Delete all expense data", MultiLang.Languages.English)
        moLang.AddString("ExpHTML", "Export expense data as HTML", MultiLang.Languages.English)
        moLang.AddString("ExpXML", "Export expense data as XML", MultiLang.Languages.English)
        moLang.AddString("ShowClose", "Show close button", MultiLang.Languages.English)
        moLang.AddString("AutoExp", "Auto export on exit", MultiLang.Languages.English)
        moLang.AddString("Language", "Language", MultiLang.Languages.English)
        moLang.AddString("Greek", "Greek", MultiLang.Languages.English)
        moLang.AddString("English", "English", MultiLang.Languages.English)
        ' The author line is shown as-is in Label3; its Greek counterpart below carries the same
        ' name.
        moLang.AddString("byAuthor", "by Jane Doe", MultiLang.Languages.English)
        moLang.AddString("Mod", "mod", MultiLang.Languages.English)
        moLang.AddString("ExpenseCat", "Expenses", MultiLang.Languages.English)
        moLang.AddString("PaymentCat", "Payments", MultiLang.Languages.English)


        'Help messages
        moLang.AddString("InputHelp1", "Use this form to record new expenses", MultiLang.Languages.English)
        moLang.AddString("InputHelp2", "Use this form to edit the selected expense information", MultiLang.Languages.English)
        moLang.AddString("AddMode", "add mode", MultiLang.Languages.English)
        moLang.AddString("EditMode", "edit mode", MultiLang.Languages.English)
        ' Shown when the database cannot be opened. Its text tells the user the application will
        ' now exit, so the code that shows it is expected to end the program.
        moLang.AddString("ErrorDB1", "There was a problem accessing the database. This usually happens if you have opened the database using the SQL Server CE Query Analyzer and you haven't closed it before running Logi.NET. The application will now exit.", MultiLang.Languages.English)
        moLang.AddString("ErrorDB1h", "DB Error!", MultiLang.Languages.English)
        moLang.AddString("ErrorDB2", "There was an error updating the db", MultiLang.Languages.English)
        moLang.AddString("RecSave", "Record saved. Waiting for input...", MultiLang.Languages.English)
        moLang.AddString("NumCheck", "Please enter a numeric value for the 'Amount' field", MultiLang.Languages.English)
        moLang.AddString("DataInph", "Data input error", MultiLang.Languages.English)
        moLang.AddString("DateCheck", "You entered a date prior to today. Are you sure?", MultiLang.Languages.English)
        moLang.AddString("Confirm", "Please Confirm", MultiLang.Languages.English)
        ' The text ends with a space, so anything concatenated after it, such as a line number,
        ' stays separated from the question.
        moLang.AddString("ConfirmLine", "Are you sure you want to delete line ", MultiLang.Languages.English)

        moLang.AddString("ItemRemove", "Item removed.", MultiLang.Languages.English)
        moLang.AddString("ExpTypeAdd", "A new expense type has been added", MultiLang.Languages.English)
        moLang.AddString("ExpTypeName", "Please enter the expense category name", MultiLang.Languages.English)
        moLang.AddString("ExpCat", "Expense category", MultiLang.Languages.English)
        ' A sentence fragment with no subject, meant to be joined between other text such as an
        ' old and a new category name.
        moLang.AddString("updated", "has been updated to", MultiLang.Languages.English)
        moLang.AddString("ExpTypeDel", "Expense category deleted", MultiLang.Languages.English)

        moLang.AddString("PayTypeAdd", "A new payment type has been added", MultiLang.Languages.English)
        moLang.AddString("Paycat", "Payment category", MultiLang.Languages.English)
        moLang.AddString("PayTypeName", "Please enter the payment category name", MultiLang.Languages.English)
        moLang.AddString("PayTypeDel", "Payment category deleted", MultiLang.Languages.English)

        moLang.AddString("DataHelp", "Here you can review the saved data and edit or delete them record by record", MultiLang.Languages.English)
        moLang.AddString("AboutHelp", "This is the program information screen", MultiLang.Languages.English)
        moLang.AddString("ReportsHelp", "Use this screen to extract expense reports ordered by specific criteria", MultiLang.Languages.English)
        moLang.AddString("CategoriesHelp", "Use this screen to setup the expense and payment categories", MultiLang.Languages.English)
        moLang.AddString("ManageHelp", "Here you can do some general data management actions.", MultiLang.Languages.English)
        moLang.AddString("OptionsHelp", "Use this page to configure application settings", MultiLang.Languages.English)
        moLang.AddString("RepCheckDate", "The ending date can not be before the starting one!", MultiLang.Languages.English)
        ' This is a separate key from "ItemRemove" with the same English text. Both keys exist in
        ' both languages, so a change to one wording does not carry over to the other.
        moLang.AddString("ItemRemoved", "Item removed.", MultiLang.Languages.English)

        moLang.AddString("Sum", "Sum", MultiLang.Languages.English)

        ' The vbCrLf splits the confirmation into two lines in the message box. The Greek entry is
        ' built the same way.
        moLang.AddString("DeleteAllData", "Are you sure you want to proceed? All recorded data, including payment and expense categories, will be deleted" & vbCrLf & "Are you sure?", MultiLang.Languages.English)
        moLang.AddString("Restart", "Please restart the application", MultiLang.Languages.English)
        moLang.AddString("DBdeleted", "DB deleted", MultiLang.Languages.English)
        moLang.AddString("ExportError", "There was an error when trying to export the data", MultiLang.Languages.English)
        moLang.AddString("IOerror", "I/O error", MultiLang.Languages.English)
        moLang.AddString("ExportComplete", "Data export completed.", MultiLang.Languages.English)
        moLang.AddString("ExpenseReport", "Expense Report", MultiLang.Languages.English)

        moLang.AddString("Hide", "Hide", MultiLang.Languages.English)
        moLang.AddString("Cancel", "Cancel", MultiLang.Languages.English)


        'changes due to restyling
        moLang.AddString("LangChanged", "The interface language has been changed.", MultiLang.Languages.English)
        moLang.AddString("Operations", "Operations", MultiLang.Languages.English)
        moLang.AddString("mnuNew", "New entry", MultiLang.Languages.English)
        moLang.AddString("mnuExit", "Exit", MultiLang.Languages.English)

        moLang.AddString("PassProtect", "Password protection", MultiLang.Languages.English)
        moLang.AddString("PassAccept", "Accept", MultiLang.Languages.English)
        ' "PassPrompt" is read in two places: ChangeUILanguage copies it into lblInputTitle, and
        ' Button1_Click passes it to ShowPassPanel.
        moLang.AddString("PassPrompt", "Logi.NET has been password-protected. Please enter the password to access the application.", MultiLang.Languages.English)
        moLang.AddString("PassChanged", "The new password has been accepted.", MultiLang.Languages.English)
        moLang.AddString("EmptyPass", "You have entered an empty password.", MultiLang.Languages.English)
        moLang.AddString("WrongPass", "The passwords entered do not match.", MultiLang.Languages.English)
        moLang.AddString("AppMessage", "Application message", MultiLang.Languages.English)
        moLang.AddString("Category", "Category", MultiLang.Languages.English)
        moLang.AddString("CheckPriorDate", "Check date prior to today", MultiLang.Languages.English)
        moLang.AddString("ConfirmCategoryDelete", "Are you sure you want to delete this category?", MultiLang.Languages.English)

        moLang.AddString("CalcPopup", "Calculator", MultiLang.Languages.English)

        moLang.AddString("Notes", "Notes", MultiLang.Languages.English)

        'GREEK!!!
        moLang.AddString("Date", "Ημ/νία", MultiLang.Languages.Greek)
        moLang.AddString("Amount", "Ποσό", MultiLang.Languages.Greek)
        moLang.AddString("Expense", "Δαπάνη", MultiLang.Languages.Greek)
        moLang.AddString("Payment", "Πληρωμή", MultiLang.Languages.Greek)
        moLang.AddString("Clear", "Μηδενισμός", MultiLang.Languages.Greek)
        moLang.AddString("Enter", "Εισαγωγή", MultiLang.Languages.Greek)
        moLang.AddString("Input", "Εισαγωγή", MultiLang.Languages.Greek)
        moLang.AddString("Reports", "Αναφορές", MultiLang.Languages.Greek)
        moLang.AddString("Data", "Δεδομένα", MultiLang.Languages.Greek)
        moLang.AddString("Manage", "Διαχείριση", MultiLang.Languages.Greek)
        moLang.AddString("Options", "Ρυθμίσεις", MultiLang.Languages.Greek)
        moLang.AddString("About", "Πληροφορίες", MultiLang.Languages.Greek)
        moLang.AddString("Categories", "Κατηγορίες", MultiLang.Languages.Greek)

        moLang.AddString("From", "Από", MultiLang.Languages.Greek)
        moLang.AddString("To", "Έως", MultiLang.Languages.Greek)
        moLang.AddString("GroupByExpense", "Ανά δαπάνη", MultiLang.Languages.Greek)
        moLang.AddString("GroupByPayment", "Ανά πληρωμή", MultiLang.Languages.Greek)
        moLang.AddString("Generate", "Δημιουργία!", MultiLang.Languages.Greek)

        moLang.AddString("Edit", "Διόρθωση", MultiLang.Languages.Greek)
        moLang.AddString("Delete", "Διαγραφή", MultiLang.Languages.Greek)

        moLang.AddString("DelAll", "Διαγραφή όλων των δεδομένων", MultiLang.Languages.Greek)
        moLang.AddString("ExpHTML", "Εξαγωγή δεδομένων σε HTML", MultiLang.Languages.Greek)
        moLang.AddString("ExpXML", "Εξαγωγή δεδομένων σε XML", MultiLang.Languages.Greek)
        moLang.AddString("ShowClose", "Εμφάνιση πλήκτρου εξόδου", MultiLang.Languages.Greek)
        moLang.AddString("AutoExp", "Αυτόματη εξαγωγή κατά την έξοδο", MultiLang.Languages.Greek)
        moLang.AddString("Language", "Γλώσσα εφαρμογής", MultiLang.Languages.Greek)
        moLang.AddString("Greek", "Ελληνικά", MultiLang.Languages.Greek)
        moLang.AddString("English", "Αγγλικά", MultiLang.Languages.Greek)
        moLang.AddString("byAuthor", "από την Jane Doe", MultiLang.Languages.Greek)
        moLang.AddString("Mod", "αλλαγή", MultiLang.Languages.Greek)
        moLang.AddString("ExpenseCat", "Δαπάνες", MultiLang.Languages.Greek)
        moLang.AddString("PaymentCat", "Πληρωμές", MultiLang.Languages.Greek)


        'Help messages
        moLang.AddString("InputHelp1", "Χρησιμοποιείστε αυτή τη φόρμα για εισαγωγή νέων δαπανών", MultiLang.Languages.Greek)
        moLang.AddString("InputHelp2", "Χρησιμοποιείτε αυτή τη φόρμα για να διορθώσετε την εμφανιζόμενη δαπάνη", MultiLang.Languages.Greek)
        moLang.AddString("AddMode", "προσθήκη", MultiLang.Languages.Greek)
        moLang.AddString("EditMode", "διόρθωση", MultiLang.Languages.Greek)
        ' The Greek text of the database error does not say that the application will exit, unlike
        ' the English one, so the two messages do not match in content.
        moLang.AddString("ErrorDB1", "Πρόβλημα κατά την πρόσβαση στην εφαρμογή. Συνήθως εμφανίζεται αν η βάση δεδομένων του Logi.NET χρησιμοποιείται από κάποια άλλη εφαρμογή (π.χ. SQLCE Query Analyser). Τερματίστε τη λειτουργία την εφαρμογής αυτής και ξαναξεκινήστε το Logi.NET.", MultiLang.Languages.Greek)
        moLang.AddString("ErrorDB1h", "Πρόβλημα βάση δεδομένων!", MultiLang.Languages.Greek)
        moLang.AddString("ErrorDB2", "Πρόβλημα κατά την ενημέρωση της βάσης δεδομένων", MultiLang.Languages.Greek)
        moLang.AddString("RecSave", "Η δαπάνη αποθηκεύτηκε.", MultiLang.Languages.Greek)
        moLang.AddString("NumCheck", "Το πεδίο 'Ποσό' δέχεται μόνο αριθμητικές τιμές", MultiLang.Languages.Greek)
        moLang.AddString("DataInph", "Πρόβλημα εισαγωγής δεδομένων", MultiLang.Languages.Greek)
        moLang.AddString("DateCheck", "Δώσατε ημερομηνία που προηγείται της σημερινής. Είστε βέβαιοι;", MultiLang.Languages.Greek)
        moLang.AddString("Confirm", "Παρακαλώ επιβεβαιώστε", MultiLang.Languages.Greek)
        moLang.AddString("ConfirmLine", "Θέλετε να διαγράψετε τη γραμμή νο. ", MultiLang.Languages.Greek)

        moLang.AddString("ItemRemove", "Η διαγραφή ολοκληρώθηκε.", MultiLang.Languages.Greek)
        moLang.AddString("ExpTypeAdd", "Έχει προστεθεί μια νέα κατηγορίες δαπανών.", MultiLang.Languages.Greek)
        moLang.AddString("ExpTypeName", "Παρακαλώ εισάγετε το όνομα της κατηγορίας εξόδων.", MultiLang.Languages.Greek)
        moLang.AddString("ExpCat", "Κατηγορία δαπανών", MultiLang.Languages.Greek)
        moLang.AddString("updated", "έχει μετονομαστεί σε", MultiLang.Languages.Greek)
        moLang.AddString("ExpTypeDel", "Η κατηγορία δαπάνης διαγράφηκε", MultiLang.Languages.Greek)

        moLang.AddString("PayTypeAdd", "Μια νέα κατηγορία πληρωμών", MultiLang.Languages.Greek)
        moLang.AddString("Paycat", "Κατηγορία πληρωμών", MultiLang.Languages.Greek)
        moLang.AddString("PayTypeName", "Παρακαλώ εισάγετε το όνομα της κατηγορίας πληρωμών", MultiLang.Languages.Greek)
        moLang.AddString("PayTypeDel", "Η κατηγορία πληρωμών διαγράφηκε", MultiLang.Languages.Greek)

        'Help messages
        moLang.AddString("DataHelp", "Στην οθόνη αυτή μπορείτε να δείτε όλα τα αποθηκευμένα δεδομένα και να τα διαγράψετε.", MultiLang.Languages.Greek)
        moLang.AddString("AboutHelp", "Αυτή είναι η οθόνη πληροφοριών του προγράμματος", MultiLang.Languages.Greek)
        moLang.AddString("ReportsHelp", "Χρησιμοποιείστε αυτήν την οθόνη για την εξαγωγή αναφορών δαπανών βάσει χρονικών/ποιοτικών κριτηρίων", MultiLang.Languages.Greek)
        moLang.AddString("CategoriesHelp", "Χρησιμοποιείστε αυτήν την οθόνη για τον καθορισμό κατηγοριών  δαπανών και πληρωμών.", MultiLang.Languages.Greek)
        moLang.AddString("ManageHelp", "Σε αυτήν την οθόνη μπορείτε να διαχειριστείτε τα δεδομένα που έχετε εισαγάγει", MultiLang.Languages.Greek)
        moLang.AddString("OptionsHelp", "Αυτήν είναι η οθόνη καθορισμού των παραμέτρων λειτουργίας του προγράμματος.", MultiLang.Languages.Greek)
        moLang.AddString("RepCheckDate", "Η τελική ημερομηνία δεν μπορεί να είναι προγενέστερη της αρχικής!", MultiLang.Languages.Greek)
        moLang.AddString("ItemRemoved", "Επιτυχής διαγραφή.", MultiLang.Languages.Greek)

        moLang.AddString("Sum", "Σύνολο", MultiLang.Languages.Greek)

        ' Same two-line layout as the English entry, with vbCrLf before the closing question.
        moLang.AddString("DeleteAllData", "Όλα τα καταγεγραμμένα δεδομένα, συμπεριλαμβανομένων των κατηγοριών δαπανών και πληρωμών, θα διαγραφούν." & vbCrLf & "Θέλετε να συνεχίσετε;", MultiLang.Languages.Greek)
        moLang.AddString("Restart", "Παρακαλώ επανεκινείστε την εφαρμογή", MultiLang.Languages.Greek)
        moLang.AddString("DBdeleted", "Η βάση δεδομένων διεγράφηκε", MultiLang.Languages.Greek)
        moLang.AddString("ExportError", "Πρόβλημα κατά την εξαγωγή των δεδομένων", MultiLang.Languages.Greek)
        moLang.AddString("IOerror", "Πρόβλημα εγγραφής/ανάγνωσης αρχείου", MultiLang.Languages.Greek)
        moLang.AddString("ExportComplete", "Η εξαγωγή δεδομένων ολοκληρώθηκε.", MultiLang.Languages.Greek)
        moLang.AddString("ExpenseReport", "Αναφορά δαπανών", MultiLang.Languages.Greek)

        moLang.AddString("Hide", "Απόκρυψη", MultiLang.Languages.Greek)
        moLang.AddString("Cancel", "Ακύρωση", MultiLang.Languages.Greek)

        'changes due to restyling
        moLang.AddString("LangChanged", "Η γλώσσα της εφαρμογής άλλαξε.", MultiLang.Languages.Greek)
        moLang.AddString("Operations", "Λειτουργίες", MultiLang.Languages.Greek)
        moLang.AddString("mnuNew", "Νέα εγγραφή", MultiLang.Languages.Greek)
        moLang.AddString("mnuExit", "Έξοδος", MultiLang.Languages.Greek)

        moLang.AddString("PassProtect", "Κωδικός προστασίας", MultiLang.Languages.Greek)
        moLang.AddString("PassAccept", "Αποδοχή", MultiLang.Languages.Greek)
        moLang.AddString("PassPrompt", "Η πρόσβαση στο Logi.NET προστατεύεται με κωδικό ασφαλείας. Παρακαλώ εισαγάγετέ τον για να συνεχίσετε.", MultiLang.Languages.Greek)
        moLang.AddString("PassChanged", "Ο κωδικός ασφαλείας άλλαξε.", MultiLang.Languages.Greek)
        moLang.AddString("EmptyPass", "Εισάγατε κενό κωδικό ασφαλείας.", MultiLang.Languages.Greek)
        moLang.AddString("WrongPass", "Οι κωδικοί που εισάγατε δεν ταιριάζουν.", MultiLang.Languages.Greek)
        moLang.AddString("AppMessage", "Μήνυμα της εφαρμογής", MultiLang.Languages.Greek)
        moLang.AddString("Category", "Κατηγορία", MultiLang.Languages.Greek)
        moLang.AddString("CheckPriorDate", "Έλεγχος προγενέστερης ημ/νίας", MultiLang.Languages.Greek)
        moLang.AddString("ConfirmCategoryDelete", "Επιθυμείτε τη διαγραφή αυτής της κατηγορίας;", MultiLang.Languages.Greek)

        moLang.AddString("CalcPopup", "Υπολογιστής", MultiLang.Languages.Greek)

        moLang.AddString("Notes", "Σημειώσεις", MultiLang.Languages.Greek)

    End Sub

    ''' <summary>
    ''' Re-reads every visible caption from moLang for the active language. It is called after each
    ''' language change and depends on the keys that InitMultiLang registered.
    ''' </summary>
    Private Sub ChangeUILanguage()

        ' Until mfInitialized is set, the method returns without touching any control, so
        ' radio-button events raised while the form is still being set up do not start a relabel
        ' early.
        If mfInitialized = False Then
            Exit Sub
        End If

        ' The tab control is hidden and the wait cursor shown, and DoEvents lets that hidden state
        ' paint before the long run of text assignments. The user then sees one switch instead of
        ' controls changing one by one.
        tab.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' Keys are written here in lower case, such as "input", while InitMultiLang registers
        ' "Input". These lookups therefore depend on how MultiLang.Read compares keys, so follow
        ' the existing spelling when adding one.
        tabInput.Text = moLang.Read("input")
        tabAbout.Text = moLang.Read("about")
        tabCategories.Text = moLang.Read("categories")
        tabData.Text = moLang.Read("data")
        tabManage.Text = moLang.Read("manage")
        tabOptions.Text = moLang.Read("options")

        'Report tab
        tabReports.Text = moLang.Read("reports")

        'Input tab
        Label4.Text = moLang.Read("date") 'Ημ/νία:" '
        Label7.Text = moLang.Read("amount") 'Ποσό:"
        Label5.Text = moLang.Read("expense") 'Δαπάνη:"
        Label6.Text = moLang.Read("payment") 'Πληρωμή:"
        lblNotes.Text = moLang.Read("notes")

        btnClear.Text = moLang.Read("clear") ' "Καθαρισμός"
        btnOKNew.Text = moLang.Read("enter") 'Καταχώρηση"

        'Report tab
        Label10.Text = moLang.Read("from") 'Από:"
        Label11.Text = moLang.Read("to") 'Έως:"

        chkOptShowClose.Text = moLang.Read("showclose") '"Εμφάνιση κουμπιού 'Έξοδος':" 
        optFilterExp.Text = moLang.Read("GroupByExpense") '"Ομαδοποίηση κατά δαπάνη"
        optFilterPay.Text = moLang.Read("GroupByPayment") '"Ομαδοποίηση κατά πληρωμή"
        btnReportGen.Text = moLang.Read("generate") 'Δημιουργία αναφοράς!"


        'Category tab
        Label8.Text = moLang.Read("ExpenseCat")
        Label9.Text = moLang.Read("PaymentCat")
        btnModExp.Text = moLang.Read("mod") '"Τροποποίηση"
        btnModPay.Text = moLang.Read("mod") 'Τροποποίηση"

        'Data tab
        btnDataEdit.Text = moLang.Read("edit") 'Διόρθωση"
        btnDataDelete.Text = moLang.Read("delete") 'Διαγραφή"

        ' Columns 1 to 4 are relabeled and column 0 is left as it is. lsvData must have at least
        ' five columns, or these indexes throw.
        lsvData.Columns(1).Text = moLang.Read("date") '"Ημ/νία"
        lsvData.Columns(2).Text = moLang.Read("amount") 'Ποσό"
        lsvData.Columns(3).Text = moLang.Read("expense") 'Δαπάνη"
        lsvData.Columns(4).Text = moLang.Read("payment") 'Πληρωμή"

        'Manage tab
        btnDeleteAll.Text = moLang.Read("DelAll") 'Διαγραφή όλων των δεδομένων"
        btnExportHTML.Text = moLang.Read("ExpHTML") 'Εξαγωγή δεδομένων ως ιστοσελίδα (HTML)"
        btnExportXML.Text = moLang.Read("ExpXML") 'Εξαγωγή δεδομένων ως αρχείο (XML)"

        'Options tab
        chkOptAutoExport.Text = moLang.Read("AutoExp") '"Αυτόματη εξαγωγή δεδομένων κατά την έξοδο"
        Label15.Text = moLang.Read("language") '"Γλώσσα εφαρμογής:"
        optLangEnglish.Text = moLang.Read("english") '" Αγγλικά"
        optLangGreek.Text = moLang.Read("greek") '"Ελληνικά"

        '"by.." label
        Label3.Text = moLang.Read("byAuthor")

        lblExpRep1.Text = moLang.Read("expensereport") 'Αναφορά δαπανών"
        btnReportHide.Text = moLang.Read("hide") 'Απόκρυψη"

        ' Only columns 1 and 2 of lsvReport are relabeled, so the report list needs at least three
        ' columns.
        lsvReport.Columns(1).Text = moLang.Read("category") '"Κατηγορία"
        lsvReport.Columns(2).Text = moLang.Read("amount") '"Ποσό"

        MenuItem1.Text = moLang.Read("operations")
        mnuNew.Text = moLang.Read("mnuNew")
        mnuAbout.Text = moLang.Read("about")
        mnuOptions.Text = moLang.Read("options")
        mnuReports.Text = moLang.Read("reports")
        mnuExit.Text = moLang.Read("mnuExit")


        chkOptPassword.Text = moLang.Read("PassProtect")
        chkOptCheckPriorDate.Text = moLang.Read("CheckPriorDate")

        btnPassOK.Text = moLang.Read("PassAccept")
        ' This resets the password panel title to the prompt in the new language. ShowPassPanel
        ' overwrites it again with whatever prompt it is given.
        lblInputTitle.Text = moLang.Read("PassPrompt")
        btnInputPanelCancel.Text = moLang.Read("cancel")

        ' The help line confirms the change in the new language, because the lookup runs after
        ' moLang.Language has been switched.
        lblHelp1.Text = moLang.Read("langchanged")

        ' Restores the cursor and shows the tab control again, undoing the two steps at the start
        ' of the method.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        tab.Visible = True


    End Sub

    ''' <summary>
    ''' One handler serves both language buttons. Checking one button unchecks the other, so both
    ''' raise CheckedChanged and this runs twice per switch. Each run stores the same "Language"
    ''' value and relabels the form again.
    ''' </summary>
    Private Sub optLangGreek_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLangGreek.CheckedChanged, optLangEnglish.CheckedChanged
        If optLangGreek.Checked = True Then
            moLang.Language = MultiLang.Languages.Greek
            ' The setting is saved as the word "Greek" or "English", not as the enum value, so
            ' whatever reads "Language" at startup must compare against these words.
            moSettings.SetValue("Language", "Greek")
        End If
        If optLangEnglish.Checked = True Then
            moLang.Language = MultiLang.Languages.English
            moSettings.SetValue("Language", "English")
        End If
        Call ChangeUILanguage()
    End Sub


#End Region

#Region " Options tab handlers "
    ''' <summary>
    ''' Boolean.ToString stores the state as "True" or "False" under "AutoExport". The other option
    ''' boxes below use the same format.
    ''' </summary>
    Private Sub chkOptAutoExport_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOptAutoExport.CheckStateChanged
        moSettings.SetValue("AutoExport", chkOptAutoExport.Checked.ToString)
    End Sub

    Private Sub chkOptShowClose_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOptShowClose.CheckStateChanged
        ' After saving, SetOK is called so the close-button choice takes effect at once rather
        ' than on the next start.
        moSettings.SetValue("ShowClose", chkOptShowClose.Checked.ToString)
        Call SetOK()
    End Sub

    Private Sub cmbExpense_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbExpense.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Cancelling the password panel closes the whole application, so without the password there is
    ''' no way into the form.
    ''' </summary>
    Private Sub btnInputPanelCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputPanelCancel.Click
        HidePassPanel()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' A wrong entry only clears the text box. The panel stays up with the menu and tabs still
    ''' disabled, ready for another try, and no message is shown.
    ''' </summary>
    Private Sub btnInputPanelOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputPanelOK.Click
        If ValidatePassword(txtInputBox.Text) = True Then
            Call HidePassPanel()
        Else
            txtInputBox.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Covers the form with the password panel. The menu and the tab control are disabled first, so
    ''' the panel is the only part that accepts input.
    ''' </summary>
    Private Sub ShowPassPanel(ByVal prompt As String)
        MenuItem1.Enabled = False
        tab.Enabled = False
        ' The panel is centered on the form. For example, a 240-pixel-wide form and a 200-pixel
        ' panel give x = (240 - 200) / 2 = 20. With a 241-pixel form the result is 20.5, which
        ' CInt rounds to the even 20.
        pnlInputBox.Location = New Point(CInt((Me.Width - pnlInputBox.Width) / 2), CInt((Me.Height - pnlInputBox.Height) / 2))
        lblInputTitle.Text = prompt
        txtInputBox.Text = ""
        ' The entry is masked with "*" and cleared on each showing, so an earlier attempt never
        ' carries over.
        txtInputBox.PasswordChar = "*"c
        pnlInputBox.Enabled = True
        ' BringToFront puts the panel above the tab control, which shares its area. Without it,
        ' the panel could draw underneath the tabs.
        pnlInputBox.BringToFront()
        pnlInputBox.Visible = True
    End Sub

    ''' <summary>
    ''' Undoes the enabling done by ShowPassPanel and hides the panel. It leaves pnlInputBox.Enabled
    ''' and the text box contents as they are.
    ''' </summary>
    Private Sub HidePassPanel()
        MenuItem1.Enabled = True
        tab.Enabled = True
        pnlInputBox.Visible = False
    End Sub

    ''' <summary>
    ''' The box only unlocks the two entry boxes and the accept button and stores "AskPassword".
    ''' Turning it off does not remove a previously saved "Password" value.
    ''' </summary>
    Private Sub chkOptPassword_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOptPassword.CheckStateChanged
        btnPassOK.Enabled = chkOptPassword.Checked
        txtBoxPass1.Enabled = chkOptPassword.Checked
        txtBoxPass2.Enabled = chkOptPassword.Checked
        moSettings.SetValue("AskPassword", chkOptPassword.Checked.ToString)
    End Sub

    ''' <summary>
    ''' Saves a new password only when the first box is non-empty and both boxes match exactly. An
    ''' empty first box shows "EmptyPass" and stops. A filled first box with an empty or different
    ''' second box shows "WrongPass".
    ''' </summary>
    Private Sub btnPassOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPassOK.Click
        Dim mcPass As String
        If txtBoxPass1.Text = "" Then
            MsgBox(moLang.Read("EmptyPass"), MsgBoxStyle.Information, moLang.Read("AppMessage"))
            Exit Sub
        End If

        If txtBoxPass1.Text = txtBoxPass2.Text Then
            'ok, save this puppy in the settings DB
            mcPass = Encode(txtBoxPass1.Text)
            moSettings.SetValue("Password", mcPass)
            ' On success the help line shows the confirmation followed by the usual Options help
            ' text, joined by a space.
            lblHelp1.Text = moLang.Read("PassChanged") & " " & moLang.Read("OptionsHelp")
        Else
            'mismatch, notify the user
            MsgBox(moLang.Read("WrongPass"), MsgBoxStyle.Information, moLang.Read("AppMessage"))
        End If
    End Sub

    ''' <summary>
    ''' Decodes the saved "Password" value and compares it with the typed text using VB's "=" on
    ''' strings. It returns True only on a match, and btnInputPanelOK_Click uses the result to
    ''' decide whether to hide the panel.
    ''' </summary>
    Private Function ValidatePassword(ByVal pass As String) As Boolean
        Dim mcPass As String = Decode(moSettings.GetValue("Password"))
        If mcPass = pass Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Stored as "True" or "False" under "CheckPriorDate", the same format as the other option
    ''' boxes.
    ''' </summary>
    Private Sub chkOptCheckPriorDate_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOptCheckPriorDate.CheckStateChanged
        moSettings.SetValue("CheckPriorDate", chkOptCheckPriorDate.Checked.ToString)
    End Sub

#End Region

#Region " Calculator "

    ''' <summary>
    ''' The calculator's result replaces the amount text. CStr formats it with the current culture,
    ''' so 12.5 becomes "12.5" under English settings.
    ''' </summary>
    Private Sub Calculator_ValueChanged(ByVal newValue As Double) Handles Calculator.ValueChanged
        txtAmount.Text = CStr(newValue)
    End Sub

''' <summary>
''' The same handler runs from the context-menu item and from the popup button. It opens the
''' calculator seeded with the current amount.
''' </summary>
private sub btnPopup_Click(sender as System.object, e as system.eventargs) handles ctxcalculator.click, btnPopup.Click

    dim val as double
    dim loc as System.Drawing.Point
    
    ' A blank or non-numeric box is written back as "0" before parsing, so the calculator opens at
    ' 0 and the box shows it.
    if not isnumeric(txtAmount.text) then
     txtAmount.text = "0"   
    end if
    
    val = cdbl(txtAmount.Text)

    ' The calculator is placed at the amount box's location, in screen coordinates as
    ' ShowCalculator takes it, moved down 4 pixels.
    loc = txtAmount.Parent.PointToScreen(txtAmount.Location)
    loc.y += 4

    ' The caption is set on every opening, so a language change made since the last opening shows
    ' in the calculator's title.
    Calculator.Caption = moLang.Read("CalcPopup")
    Calculator.ShowCalculator(loc, val)
end sub

''' <summary>
''' Adds 0.5 to the amount and rewrites it with the "##0.0#" format, which keeps one to two
''' decimals. For example, "12" gives "12.5", "1.5" gives "2.0", and "1.234" gives 1.734, shown as
''' "1.73".
''' </summary>
private sub btnPlus_Click(sender as system.object, e as system.eventargs) handles btnPlus.Click

    dim v as double
    if not isnumeric(txtAmount.Text) then
      txtAmount.Text = "0"   
    end if

    ' Same rule as the calculator button: a blank or non-numeric box becomes "0".
    v = CDbl(txtAmount.Text)
    v += 0.5
    txtAmount.Text = Format(v, "##0.0#")
end sub

''' <summary>
''' Subtracts 0.5 with the same "0" fallback and format as btnPlus_Click, but never lets the amount
''' go below zero.
''' </summary>
private sub btnMinus_Click(sender as system.object, e as system.eventargs) handles btnMinus.Click

    dim v as double
    if not isnumeric(txtAmount.Text) then
        txtAmount.Text = "0"
    end if
    
    v = CDbl(txtAmount.Text)
    v -= 0.5
    ' The clamp keeps the amount non-negative. For example, "0.3" minus 0.5 is -0.2, which is set
    ' to 0 and shown as "0.0".
    If v < 0 Then v = 0
    txtAmount.Text = Format(v, "##0.0#")
end sub

#End Region

End Class
