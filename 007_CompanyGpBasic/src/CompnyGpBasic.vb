' Lets the user add a division or project under an existing company. ShowMeNow must be called to
' open the form: it creates the Fetch service and a dedicated MySQL connection, fills the company
' list and the group-name suggestions, then shows the form modally. The selected company's ID in
' _CompanyTransID limits the duplicate-name check and becomes the master ID of the new row. Saving
' checks both inputs through the ErrorProvider. It then inserts a companymaster row that copies
' the parent company's details, and marks the parent through a second stored procedure.
Option Explicit On
Option Strict On
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Public Class CompnyGpBasic

    ''' <summary>
    ''' Shows every caught error in one warning box, with the caller's tag in square brackets before
    ''' the exception text, so the failing routine can be identified from the message.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & ControlChars.NewLine _
                                    & "Please contact the Software Vendor to inform about this exception." _
                                    & ControlChars.NewLine & "Sorry for the inconvenience." & ControlChars.NewLine _
                                    & ControlChars.NewLine & "Exception Description: " & "[ " & ErrGeneratedIN & " ]" _
                                    & ControlChars.NewLine _
                                    & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
    Private Sub CompnyGpBasic_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' FormClosed runs only after the modal dialog ends, so Services and conn, both created
            ' in ShowMeNow, are released here at the end of the form's life.
            Services.Dispose()
            ' Since we have taken care of de-allocating managed and 
            ' unmanaged resources above, we don't need to have garbage 
            ' collector call our finalize method
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            ' The short tag identifies this handler in the message box.
            Exceptions(ex.Message, "FCLSED")
        Finally
            ' The Finally block closes the connection even when disposing throws, so the one
            ' opened in ShowMeNow is closed on every exit path.
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub
    Private Sub CompnyGpBasic_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    Private Sub CompnyGpBasic_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = "New Sub Division or Project"
    End Sub
    ''' <summary>
    ''' Created in ShowMeNow; every database helper call on this form goes through it.
    ''' </summary>
    Private Services As Fetch
    ''' <summary>
    ''' ID of the company selected in cmb_CompanyName; it stays 0 until the first selection is made.
    ''' </summary>
    Private _CompanyTransID As Integer
    Private _msgboxTitle As String
    Private _AcYear As String

    ''' <summary>
    ''' Opened in ShowMeNow and used by SaveData and UpdateMasterCo for their commands; closed when
    ''' the form closes.
    ''' </summary>
    Dim conn As MySqlConnection

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _msgboxTitle = ""
        _CompanyTransID = 0
        _AcYear = ""
    End Sub


    Public Sub ShowMeNow(ParantFrm As Form, DataBaseName As String, MsgBoxTitle As String, AcYear As String)
        ' Services and conn must exist before the loaders below and before any event handler
        ' touches the database, which is why they are created ahead of ShowDialog.
        Services = New Fetch(DataBaseName)
        'this is new connection for this child form
        'below connection will only be used to run sql command and reader object in the below methods.
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()

        _msgboxTitle = MsgBoxTitle
        _AcYear = AcYear
        ' The company list is filled first because selecting its first item sets _CompanyTransID,
        ' which the group suggestions then use.
        Call LoadExistedCompanies()
        Call SetAutoCompleteModeForGrpText()

        ' Blocks until the form closes, so the caller resumes only after a save or cancel.
        Me.ShowDialog(ParantFrm)
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        ' The button closes the form only when its caption is "&Close"; any other caption is
        ' replaced with "&Cancel" and the form stays open.
        If btn_Cancel.Text = "&Close" Then
            Me.Close()
        Else
            btn_Cancel.Text = "&Cancel"
        End If
    End Sub
    Private Sub cmb_CompanyName_KeyDown(sender As Object, e As KeyEventArgs) Handles cmb_CompanyName.KeyDown
        ' Enter acts like Tab, moving focus on and triggering the combo's Validating handler.
        If e.KeyCode = Keys.Enter Then System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtCoGpName_GotFocus(sender As Object, e As EventArgs) Handles txtCoGpName.GotFocus
        txtCoGpName.SelectAll()
    End Sub


    Private Sub txtCoGpName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCoGpName.KeyPress
        ' Character 13 is Enter; it moves focus to the next control, the same way the combo does.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Rebuilds the company combo from the service's DataSet. Column 0 of each row supplies the
    ''' display text and column 1 supplies the ID, both wrapped in ItemData3.
    ''' </summary>
    Private Sub LoadExistedCompanies()
        Dim DSet As New DataSet
        DSet = Services.GetExistedCompaniesINCurrentDataBase()
        Dim DTable As DataTable
        Dim DRow As DataRow
        If Not IsDBNull(DSet) Then
            With cmb_CompanyName
                ' Sorted is set before the items are added, so index 0 below is the alphabetically
                ' first company rather than the first row returned.
                .Sorted = True
                .BeginUpdate()
                .Items.Clear()
                .EndUpdate()
                For Each DTable In DSet.Tables
                    For Each DRow In DTable.Rows
                        .Items.Add(New ItemData3(CStr(DRow(0)), CInt(DRow(1))))
                    Next
                Next
                ' Selecting index 0 raises SelectedIndexChanged, which sets _CompanyTransID; an
                ' empty result leaves the ID at 0.
                If .Items.Count > 0 Then .SelectedIndex = 0

                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                ' Suggestions come from the combo's own items, so typed text can be completed only
                ' to a listed company.
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
        End If
        DTable = Nothing
        DRow = Nothing
        DSet.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the suggestion list for the group name from the groups of the company selected when
    ''' the form opens. It runs once, so later changes of company do not rebuild it.
    ''' </summary>
    Private Sub SetAutoCompleteModeForGrpText()
        Dim AutoCompleteList As New AutoCompleteStringCollection
        Dim Dset = New DataSet
        Dset = Services.GetCompanyGroups(_CompanyTransID)
        Dim DTable As DataTable
        Dim DRow As DataRow
        If Not IsDBNull(Dset) Then
            For Each DTable In Dset.Tables
                For Each DRow In DTable.Rows
                    ' Names are converted to proper case, so a stored "NORTH UNIT" is suggested as
                    ' "North Unit".
                    AutoCompleteList.Add(StrConv(CStr(DRow(0)), VbStrConv.ProperCase))
                Next
            Next
        End If
        DTable = Nothing
        DRow = Nothing
        Dset.Dispose()
        txtCoGpName.AutoCompleteMode = AutoCompleteMode.Suggest
        txtCoGpName.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtCoGpName.AutoCompleteCustomSource = AutoCompleteList
    End Sub

    Private Sub cmb_CompanyName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_CompanyName.SelectedIndexChanged
        ' Reads the ID from the ItemData3 object rather than the displayed text.
        Dim ComboText As ItemData3 = CType(cmb_CompanyName.Items(cmb_CompanyName.SelectedIndex), ItemData3)
        _CompanyTransID = ComboText.ID
    End Sub

    Private Sub cmb_CompanyName_Validating(sender As Object, e As CancelEventArgs) Handles cmb_CompanyName.Validating
        ' Flags typed text that matches no listed company; an empty error string means the value
        ' is accepted.
        If SearchInCombo(CType(cmb_CompanyName, ComboBox).Text) = False Then
            ErrProvidr.SetError(CType(cmb_CompanyName, Control), "Specified reference does not exist." &
                                                                               ControlChars.NewLine &
                                                                               "Refer only from the listed references.")
        Else
            ErrProvidr.SetError(CType(cmb_CompanyName, Control), "")
        End If
    End Sub
    ''' <summary>
    ''' Compares each item's ToString text with the given text, trimmed and ignoring case, so " acme
    ''' ltd" matches "ACME LTD". It returns True on the first match.
    ''' </summary>
    Private Function SearchInCombo(ComboText As String) As Boolean
        SearchInCombo = False
        For i As Integer = 0 To cmb_CompanyName.Items.Count - 1
            If cmb_CompanyName.Items(i).ToString.Trim.ToUpper = ComboText.Trim.ToUpper Then
                SearchInCombo = True
                Exit For
            End If
        Next
    End Function

    Private Sub btn_Addnew_Click(sender As Object, e As EventArgs) Handles btn_Addnew.Click
        ' Both validators are run directly with a Nothing event argument, which they never read.
        ' This ensures the error texts are current even if a control never lost focus.
        Call cmb_CompanyName_Validating(cmb_CompanyName, Nothing)
        Call txtCoGpName_Validating(txtCoGpName, Nothing)
        If ErrProvidr.GetError(cmb_CompanyName) <> "" Then
            MsgBox("Provide correct information before saving.", MsgBoxStyle.Critical, _msgboxTitle)
            Exit Sub
        End If
        If ErrProvidr.GetError(txtCoGpName) <> "" Then
            MsgBox("Provide correct information before saving.", MsgBoxStyle.Critical, _msgboxTitle)
            Exit Sub
        End If

        ' Disabling the button during the save blocks a second click from inserting a second row.
        btn_Addnew.Enabled = False
        If btn_Addnew.Text = "&Save" Then
            If SaveData() Then
                ' The parent is updated only after the insert succeeds.
                If UpdateMasterCo() Then
                    MessageBox.Show("Division/Project has saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' The form closes after any attempt with the "&Save" caption, whether or not the save
            ' worked; failures have already been reported by Exceptions.
            Me.Close()
        End If
        btn_Addnew.Enabled = True
    End Sub

    ''' <summary>
    ''' Inserts the new division as a companymaster row. The name comes from the text box, and most
    ''' other fields are copied from the parent company's row. It returns True only when the
    ''' procedure executes without an exception.
    ''' </summary>
    Private Function SaveData() As Boolean
        SaveData = False
        Dim RowsThisCompany As DataRow()
        Try
            ' If no row has the selected ID, RowsThisCompany(0) below throws; the Catch reports it
            ' and the function returns False.
            RowsThisCompany = Services.GetCompany(_CompanyTransID, False, conn).Tables(0).Select("TrnasID=" & CStr(_CompanyTransID))

            Using command As New MySqlCommand("Insert_CompanyMaster", conn)
                command.CommandType = CommandType.StoredProcedure
                ' The new TrnasID is taken from GetMaxNo on the companymaster TrnasID column,
                ' using this form's connection.
                command.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("companymaster", "TrnasID", "", conn))
                ' The short name is the first 10 characters of the trimmed, uppercased name, so
                ' "north plant unit" becomes "NORTH PLAN".
                command.Parameters.AddWithValue("pCoShtName", Mid(txtCoGpName.Text.Trim.ToUpper, 1, 10))
                command.Parameters.AddWithValue("pCoName", txtCoGpName.Text.Trim.ToUpper)
                command.Parameters.AddWithValue("pCoType", RowsThisCompany(0)("CoType"))
                command.Parameters.AddWithValue("pCoShopNo", RowsThisCompany(0)("CoShopNo"))
                command.Parameters.AddWithValue("pCoStreetRd", RowsThisCompany(0)("CoStreetRd"))
                command.Parameters.AddWithValue("pCoOthers", RowsThisCompany(0)("CoOthers"))
                command.Parameters.AddWithValue("pCoCityCode", RowsThisCompany(0)("CoCityCode"))
                command.Parameters.AddWithValue("pCoState", RowsThisCompany(0)("CoState"))
                command.Parameters.AddWithValue("pCoPhone", RowsThisCompany(0)("CoPhone"))
                command.Parameters.AddWithValue("pCoNatureBuss", RowsThisCompany(0)("CoNatureBuss"))
                command.Parameters.AddWithValue("pCoPAN", RowsThisCompany(0)("CoPAN"))
                command.Parameters.AddWithValue("pCoTAN", RowsThisCompany(0)("CoTAN"))
                command.Parameters.AddWithValue("pCoStateTIN", RowsThisCompany(0)("CoStateTIN"))
                command.Parameters.AddWithValue("pCoCentralTIN", RowsThisCompany(0)("CoCentralTIN"))
                command.Parameters.AddWithValue("pCoExciseNo", RowsThisCompany(0)("CoExciseNo"))
                command.Parameters.AddWithValue("pCoAYear", _AcYear)
                command.Parameters.AddWithValue("pUserID", RowsThisCompany(0)("UserID"))
                command.Parameters.AddWithValue("pCreatedOn", Now.Date)
                ' Links the new row to its parent company, and ShowAsMasterCo "0" marks it as a
                ' sub-entry.
                command.Parameters.AddWithValue("PMasterCoID", _CompanyTransID)
                command.Parameters.AddWithValue("pShowAsMasterCo", "0")
                command.Parameters.AddWithValue("pCoPerson", RowsThisCompany(0)("CoPerson"))
                command.Parameters.AddWithValue("pCoMobile", RowsThisCompany(0)("CoMobile"))
                command.Parameters.AddWithValue("pCoEmail", RowsThisCompany(0)("CoEmail"))
                command.Parameters.AddWithValue("pCoFactAdd", RowsThisCompany(0)("CoFactAdd"))
                command.Parameters.AddWithValue("pdestination", RowsThisCompany(0)("destination"))
                command.Parameters.AddWithValue("pdecimals", RowsThisCompany(0)("decimals"))
                command.Parameters.AddWithValue("paccode", " ")
                ' The stored date text is parsed and rewritten as yyyy/MM/dd, so a parent period
                ' start of 1 April 2023 is sent as "2023/04/01".
                command.Parameters.AddWithValue("pfromdt", Date.Parse(CStr(RowsThisCompany(0)("fromdt"))).ToString("yyyy/MM/dd"))
                command.Parameters.AddWithValue("ptodate", Date.Parse(CStr(RowsThisCompany(0)("todate"))).ToString("yyyy/MM/dd"))
                command.Parameters.AddWithValue("pcityname", RowsThisCompany(0)("cityname"))
                ' The group name parameter receives the parent's company name, while pCoName above
                ' holds the new division name.
                command.Parameters.AddWithValue("pgroupname", RowsThisCompany(0)("coname"))
                command.Parameters.AddWithValue("pcin", RowsThisCompany(0)("cin"))
                command.Parameters.AddWithValue("pbnk_detail1", RowsThisCompany(0)("bnk_detail1"))
                command.Parameters.AddWithValue("pbnk_detail2", RowsThisCompany(0)("bnk_detail2"))
                command.Parameters.AddWithValue("pstax", RowsThisCompany(0)("stax"))
                command.Parameters.AddWithValue("pcaladat", RowsThisCompany(0)("caladat"))
                command.Parameters.AddWithValue("pauto_pretn", RowsThisCompany(0)("auto_pretn"))
                command.Parameters.AddWithValue("pcopin", 0)
                'not using SMS INTEGRATION
                command.Parameters.AddWithValue("psms_uid", "")
                command.Parameters.AddWithValue("psms_key", "")
                command.Parameters.AddWithValue("psms_sdr_id", "")

                command.ExecuteNonQuery()
                SaveData = True
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SaveData")

        Finally
            RowsThisCompany = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Calls the update procedure for the parent company with ShowAsMasterCo set to "1". It returns
    ''' False, after reporting the error, if the call throws.
    ''' </summary>
    Private Function UpdateMasterCo() As Boolean
        UpdateMasterCo = False
        Try
            Using command As New MySqlCommand("Update_CompanyMaster_For_Group_Entry", conn)
                command.CommandType = CommandType.StoredProcedure
                command.Parameters.AddWithValue("pTrnasID", _CompanyTransID)
                command.Parameters.AddWithValue("pShowAsMasterCo", "1")
                command.ExecuteNonQuery()
                UpdateMasterCo = True
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateMasterCo")
        End Try
    End Function

    Private Sub txtCoGpName_Validating(sender As Object, e As CancelEventArgs) Handles txtCoGpName.Validating
        If txtCoGpName.Text.Trim.Length = 0 Then
            ErrProvidr.SetError(CType(txtCoGpName, Control), "Company group should be provided.")
            'Else, the textbox contains a valid string; is it a duplicate?
        Else
            ' Counts rows for this parent with the same name. Backslashes and single quotes are
            ' doubled before being placed in the quoted SQL literal, so O'Neil becomes O''Neil;
            ' the ID is appended as digits.
            Dim exist As Integer = (Services.EntryExist("companymaster", "CoName='" &
                                                    txtCoGpName.Text.Replace("\", "\\").Replace("'", "''") & "' AND MasterCoID=" &
                                                    CStr(_CompanyTransID) & ";", Nothing, False))
            ' Any nonzero count converts to True and marks the name as a duplicate.
            If CBool(exist) Then
                ErrProvidr.SetError(CType(txtCoGpName, Control), "Group reference already exist with this Company")
            Else
                ErrProvidr.SetError(CType(txtCoGpName, Control), "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The focused button is shown in red bold Tahoma 8 so the current choice stands out; the leave
    ''' handler restores black regular text.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(btn As Button)
        Dim NewFont As New Font("tahoma", 8, FontStyle.Bold)
        Try
            btn.ForeColor = Color.Red
            btn.Font = NewFont
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ChangeBtnColorOnLeave(btn As Button)
        Dim NewFont As New Font("tahoma", 8, FontStyle.Regular)
        Try
            btn.ForeColor = Color.Black
            btn.Font = NewFont
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both buttons, and sender identifies which button gained focus.
    ''' </summary>
    Private Sub btn_Addnew_Enter(sender As Object, e As EventArgs) Handles btn_Addnew.Enter, btn_Cancel.Enter
        Call ChangeBtnColorOnEnter(CType(sender, Button))
    End Sub

    Private Sub btn_Addnew_Leave(sender As Object, e As EventArgs) Handles btn_Addnew.Leave, btn_Cancel.Leave
        Call ChangeBtnColorOnLeave(CType(sender, Button))
    End Sub

End Class
