' Lets the user pick an account by name, shows any existing opening entry for it, and saves,
' replaces or deletes that entry in the GARRETRA table for the current company. ShowMeNow must be
' called before the form appears, because Load uses the company id it stores to fill the account
' list. The Tag of the account name box holds the resolved account id. Typing resets it to 0,
' Enter looks the name up in the cached account DataSet and loads the matching entry, and Save and
' Delete both key on that Tag. One MySqlConnection, opened in the constructor, is passed to each
' query here and closed when the form closes.
Imports RaldaDor.Services
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators

''' <summary>
''' Screen for one account's opening balance in the selected company. The entry is a row in GARRETRA with
''' BillID -100.
''' </summary>
Public Class OpbalBasic
    Private Services As Fetch
    ''' <summary>
    ''' Because every read, the delete and the transaction statements go through this one
    ''' connection, they share one MySQL session, which is what lets "start transaction", the delete
    ''' and the commit or rollback act together.
    ''' </summary>
    Private conn As MySqlConnection

    ''' <summary>
    ''' Context copied in by ShowMeNow; until then it stays 0 or empty, so Load would query company
    ''' 0.
    ''' </summary>
    Private _CoId As Integer = 0
    Private _MsgBoxTitle As String = ""
    Private _AcYear As String = ""
    Private _UserID As Integer = 0
    ''' <summary>
    ''' Replaced by the result of GetAccountMaster in LoadAccounts; autocomplete reads AcName from
    ''' every table, while GetAcTransID searches only the first table.
    ''' </summary>
    Private _DSet_Accounts As New DataSet(dataSetName:="AccDSet")

    Dim validators As New verify


#Region "Exception Handling"
    ''' <summary>
    ''' Every catch in the form routes here with a short tag naming where it failed, shown in
    ''' brackets above the exception message.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & ControlChars.CrLf & _
                             "Please contact the Software Vendor to inform about this exception." & ControlChars.CrLf &
                             "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                             "Exception Description: [ " & ErrGeneratedIN & " ]" & ControlChars.CrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub
#End Region

    ''' <summary>
    ''' The connection opens immediately, so a bad database name or an unreachable server raises
    ''' here, before the caller gets the form.
    ''' </summary>
    Public Sub New(ByVal DataBaseName As String)
        InitializeComponent()
        Services = New Fetch(DataBaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
    End Sub

    ''' <summary>
    ''' Stores the context, hides Delete until an existing entry is loaded, defaults to debit, then
    ''' shows the form modeless and owned by ParantFrm.
    ''' </summary>
    Public Sub ShowMeNow(ByVal ParantFrm As Form, ByVal CompanyID As Integer, ByVal mTitle As String, ByVal AcYear As String, ByVal UserID As Integer)
        _CoId = CompanyID : _MsgBoxTitle = mTitle
        _AcYear = AcYear : _UserID = UserID
        Me.BTN_DELETE.Visible = False
        optDr.Checked = True
        Me.Show(ParantFrm)
    End Sub

    ''' <summary>
    ''' The connection is closed in Finally so it is released even when disposing the DataSet or the
    ''' form throws.
    ''' </summary>
    Private Sub OpbalBasic_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            validators = Nothing
            Services = Nothing
            _DSet_Accounts.Dispose()
            Me.Dispose()
        Catch ex As Exception
            Exceptions(ex.Message, "FCLSED")
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' PerformClick does nothing on a hidden or disabled button, so Ctrl+Delete acts only after an
    ''' existing entry has been loaded, and F8 is ignored while a save is running.
    ''' </summary>
    Private Sub OpbalBasic_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.KeyCode = Keys.F8 Then btn_Addnew.PerformClick()
        If e.Control = False And e.KeyCode = Keys.F9 Then btn_Cancel.PerformClick()
        If e.Control = True And e.KeyCode = Keys.Delete Then Me.BTN_DELETE.PerformClick()
    End Sub

    ''' <summary>
    ''' Tag starts at 0 so no account counts as chosen until Enter resolves a name.
    ''' </summary>
    Private Sub OpbalBasic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Opening Balance"
        LoadAccounts(_CoId)
        txtAccountName.Tag = 0
    End Sub
    ''' <summary>
    ''' Enter moves focus to the next control, giving keyboard-only entry; the same pattern repeats
    ''' for the radio buttons and the bank account box.
    ''' </summary>
    Private Sub numAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles numAmount.KeyPress, numstmtamt.KeyPress
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub
    Private Sub optDr_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbStmtDr.KeyPress, optDr.KeyPress
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub optCr_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles optCr.KeyPress, rbStmtCr.KeyPress
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' The name is resolved only when Tag is not already set, and TextChanged resets Tag on any
    ''' edit, so each edit forces a fresh lookup. A name that is not found leaves Tag at 0 and the
    ''' previous values on screen, and the save check then rejects it.
    ''' </summary>
    Private Sub txtAccountName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAccountName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtAccountName.Tag <= 0 Then
                If txtAccountName.Text.Length > 0 Then
                    txtAccountName.Tag = GetAcTransID(txtAccountName.Text)
                    If txtAccountName.Tag > 0 Then
                        LoadOpening(txtAccountName.Tag)
                    End If
                End If
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Copies the stored entry onto the controls, or resets them to a blank debit entry when none
    ''' exists. Whichever of DR and CR is nonzero sets the amount and side: DR 0 with CR 2500 shows
    ''' 2500 as Credit. The statement amount is stored signed, so -300 shows 300 with the statement
    ''' Credit button checked. If several rows match, each overwrites the controls and the last one
    ''' stays on screen.
    ''' </summary>
    Private Sub LoadOpening(ByVal mAcTransID As Integer)
        Dim dTempDetails As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            dTempDetails = GetOpeningEntry(mAcTransID, _CoId)
            If dTempDetails.Rows.Count > 0 Then
                For Each dRow As DataRow In dTempDetails.Rows
                    If Val(dRow("DR")) = 0 Then
                        numAmount.Value = dRow("CR")
                        optCr.Checked = True : optDr.Checked = False
                    Else
                        numAmount.Value = dRow("DR")
                        optCr.Checked = False : optDr.Checked = True
                    End If
                    txt_bacno.Text = CStr(dRow("BNK_AC_NO"))

                    If Val(dRow("STMTAMT")) < 0 Then
                        rbStmtCr.Checked = True
                    Else
                        rbStmtDr.Checked = True
                    End If
                    numstmtamt.Value = Math.Abs(Val(dRow("STMTAMT")))
                    BTN_DELETE.Visible = True
                Next
            Else
                numAmount.Value = 0
                numstmtamt.Value = 0
                optDr.Checked = True
                rbStmtDr.Checked = True
                Me.BTN_DELETE.Visible = False
                Me.txt_bacno.Clear()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadOpening")
        Finally
            dTempDetails.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Matches the opening row on account, BillID -100, MenuType -1 and company, and aliases the
    ''' columns to the names LoadOpening reads. If the query fails, the error is shown and an empty
    ''' table is returned, so LoadOpening falls back to a blank entry.
    ''' </summary>
    Private Function GetOpeningEntry(ByVal acid As Integer, ByVal companyid As Integer) As DataTable
        Dim rData As New DataTable
        Dim Query As String = ""
        Try
            Query = "SELECT DrAmount as DR,CrAmount as CR,rpbills as BNK_AC_NO,ALOnAmount as STMTAMT " & _
                    "FROM GARRETRA WHERE GARRETRA.AcTrnasID=@acid AND GARRETRA.BillID=-100 AND " & _
                    "GARRETRA.MenuType=-1 AND GARRETRA.CompanyID=@companyid;"

            Using dAdap As New MySqlDataAdapter(Query, conn)
                dAdap.SelectCommand.Parameters.AddWithValue("@acid", acid)
                dAdap.SelectCommand.Parameters.AddWithValue("@companyid", companyid)
                dAdap.Fill(rData)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetOpeningEntry")
        End Try
        Return rData
    End Function
    ''' <summary>
    ''' Sets the error text that btn_Addnew_Click checks: empty text, or a Tag of 0 or less because
    ''' the name was never resolved or did not match. It never reads e, which is why the direct call
    ''' can pass Nothing, and it never cancels, so focus can still leave the box.
    ''' </summary>
    Private Sub txtAccountName_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAccountName.Validating
        If (txtAccountName.Text.Trim.Length = 0) Then
            ErrProvdr.SetError(txtAccountName, "Invalid Account reference.")
        ElseIf (txtAccountName.Tag <= 0) Then
            ErrProvdr.SetError(txtAccountName, "Referred Account does not exist.")
        Else
            ErrProvdr.SetError(txtAccountName, "")
        End If
    End Sub
    ''' <summary>
    ''' The account is checked again here because Validating may not have run for the current text.
    ''' On success the caption becomes Update and the form resets for the next account. The button
    ''' stays disabled until Finally.
    ''' </summary>
    Private Sub btn_Addnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Addnew.Click
        txtAccountName_Validating(txtAccountName, Nothing)
        If ErrProvdr.GetError(txtAccountName) <> "" Then
            MessageBox.Show("Invalid account reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Try
            btn_Addnew.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            If (SaveOpBalEntry(txtAccountName.Tag)) Then
                btn_Addnew.Text = "&Update [F8]"
                MessageBox.Show("Opening Balance has been saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtAccountName.Clear()
                txtAccountName.Tag = 0
                numAmount.Value = 0 : numstmtamt.Value = 0
                rbStmtDr.Checked = True : optDr.Checked = True
                txt_bacno.Clear()
                txtAccountName.Focus()
            Else
                Exceptions("Could not Save the Sub-Transactions.", "SaveSubTransactions")
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Addnew_CLK")
        Finally
            btn_Addnew.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' The row date is the company's period start, read through validators. If EntryExist returns
    ''' an id above 0, that row's clearing details are read, the row is deleted, and a replacement
    ''' is saved with those details and the old id. Otherwise a fresh row is saved with default
    ''' details. iReturn then picks commit or rollback.
    ''' </summary>
    Private Function SaveOpBalEntry(ByVal iACID As Integer) As Boolean
        Dim iReturn As Boolean = False
        Dim iEntryExist As Integer = 0, sDetails() As String
        ' The debit default is the absolute typed amount; Credit replaces it below with the
        ' negated value, so 300 is stored as -300 for credit.
        Dim stmtAMt As Double = Math.Abs(Val(Me.numstmtamt.Text))
        Dim strPeriodStart As String = validators.GetCompanyPediodStart(_CoId, conn, 0, "")
        Try
            If rbStmtCr.Checked Then
                stmtAMt = Val(Me.numstmtamt.Text) * -1
            End If
            iEntryExist = Services.EntryExist("garretra", "MenuType=-1 AND AcTrnasID=" & iACID & " AND BillID=-100 AND CompanyID=" & _CoId, conn, False)
            If iEntryExist > 0 Then
                ' Split on ';' and indexed 0 to 2: item 0 is parsed as a date and items 1 and 2 go
                ' into the save. The clearing data therefore needs at least three fields.
                sDetails = Services.GetGARRETRAClearingData(iEntryExist, conn).Split(";")
                ' The delete and the replacement row run in one transaction, committed below only
                ' when the row saved.
                Services.ExecuteQuery("start transaction;", True, conn)
                Services.ExecuteQuery("DELETE FROM garretra WHERE TrnasID=" & iEntryExist, True, conn)

                ' The amount goes in unsigned, and the debit or credit choice travels separately
                ' as optDr.Checked. The old id and the details read above carry over to the
                ' replacement row.
                iReturn = Services.SaveGARRETRATransaction(0, -100, "OpBal", -1, iACID, _CoId, -1, CDate(Format(Date.Parse(strPeriodStart), "yyyy-MM-dd")), Val(Me.numAmount.Text), 0, "", CDate(Format(New Date(1979, 5, 26), "yyyy-MM-dd")), 0, 0, 0, "Opening Balance Entry", sDetails(2), _UserID, sDetails(1), Date.Parse(sDetails(0)), "G", 0, 0, stmtAMt, 0, 0, _AcYear, Me.optDr.Checked, conn, iEntryExist, True, 1, True, 0, Me.txt_bacno.Text.Trim.ToUpper, "BILL", "", "", "0", Date.MinValue, False, 0)

            Else
                ' Same arguments as the replacement path, but with id 0 and default clearing
                ' details in place of sDetails.
                iReturn = Services.SaveGARRETRATransaction(0, -100, "OpBal", -1, iACID, _CoId, -1, CDate(Format(Date.Parse(strPeriodStart), "yyyy-MM-dd")), Val(Me.numAmount.Text), 0, "", CDate(Format(New Date(1979, 5, 26), "yyyy-MM-dd")), 0, 0, 0, "Opening Balance Entry", "0", _UserID, "", New Date(1979, 5, 26), "G", 0, 0, stmtAMt, 0, 0, _AcYear, Me.optDr.Checked, conn, 0, True, 1, True, 0, Me.txt_bacno.Text.Trim.ToUpper, "BILL", "", "", "0", Date.MinValue, False, 0)

            End If

        Catch ex As Exception
            Exceptions(ex.Message, "SaveOpBalEntry()")
        End Try
        ' This runs after the catch, so an exception during the save leaves iReturn False and ends
        ' in rollback.
        Services.ExecuteQuery(If(iReturn, "commit;", "rollback;"), True, conn)
        Return iReturn
    End Function
    ''' <summary>
    ''' Names come from every table in the account DataSet. The DataSet stays cached for
    ''' GetAcTransID, so accounts added after Load are not found until the form is reopened.
    ''' </summary>
    Private Sub LoadAccounts(ByVal CompanyID As Integer)
        Dim lstACCNames As New AutoCompleteStringCollection
        Dim dt As New DataTable, dRow As DataRow

        Try
            Me.Cursor = Cursors.WaitCursor
            _DSet_Accounts = Services.GetAccountMaster(CompanyID, conn)
            For Each dt In _DSet_Accounts.Tables
                For Each dRow In dt.Rows
                    lstACCNames.Add(CStr(dRow("AcName")))
                Next
            Next
            txtAccountName.AutoCompleteSource = AutoCompleteSource.CustomSource
            txtAccountName.AutoCompleteCustomSource = lstACCNames
            txtAccountName.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAccounts")
        Finally
            Me.Cursor = Cursors.Default
            GetAcTransID("")
        End Try
    End Sub
    ''' <summary>
    ''' Exact match on AcName, ignoring case, in the first table, returning the first match's
    ''' TrnasID, so duplicate names resolve to the earliest row. No match, or a failure, returns 0,
    ''' which callers treat as unresolved.
    ''' </summary>
    Private Function GetAcTransID(ByVal mAcName As String) As Integer
        Dim mReturned As Integer = 0
        Dim dRow As DataRow

        Try
            Me.Cursor = Cursors.WaitCursor
            For Each dRow In _DSet_Accounts.Tables(0).Rows
                If dRow("AcName").ToString.ToUpper = mAcName.ToUpper Then
                    mReturned = dRow("TrnasID")
                    Exit For
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetAcTransID")
        Finally
            dRow = Nothing
            Me.Cursor = Cursors.Default
        End Try
        Return mReturned
    End Function
    ''' <summary>
    ''' Any edit, including an autocomplete fill, unresolves the account, so Save and Delete cannot
    ''' act on an id that no longer matches the text.
    ''' </summary>
    Private Sub txtAccountName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAccountName.TextChanged
        txtAccountName.Tag = 0
    End Sub
    Private Sub txt_bacno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_bacno.KeyPress
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Red text marks whichever of Save and Cancel has focus; Leave restores black.
    ''' </summary>
    Private Sub btn_Addnew_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Enter, btn_Addnew.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_Addnew_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Leave, btn_Addnew.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Deletes by the same keys as GetOpeningEntry, using the resolved Tag, after a Yes/No prompt
    ''' that defaults to No. The fields are cleared and the button hidden only when ExecuteQuery
    ''' reports success.
    ''' </summary>
    Private Sub BTN_DELETE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DELETE.Click
        Dim sQry As String = ""
        Try
            If MessageBox.Show("Are you sure you want to delete this opening entry?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                sQry = "delete from garretra where (BillID=-100) and (AcTrnasID=" & Val(txtAccountName.Tag) & ") and (MenuType=-1) and (CompanyID=" & _CoId & ");"

                If Services.ExecuteQuery(sQry, True, conn) Then
                    MessageBox.Show("Opening entry has been removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.BTN_DELETE.Visible = False : txtAccountName.Text = "" : txtAccountName.Tag = 0
                    numAmount.Value = 0 : numstmtamt.Value = 0
                    optDr.Checked = True : rbStmtDr.Checked = True
                End If

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Delete")
        End Try
    End Sub


    Private Sub numstmtamt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numstmtamt.TextChanged

    End Sub
End Class
