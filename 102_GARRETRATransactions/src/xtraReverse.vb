' Shows a modal dialog for a reverse journal entry between a party account and a bank account the
' user picks. The constructor stores the entry's direction, amount, date, cheque and slip numbers.
' xShow then supplies the account, company, year and MySQL connection, loads any existing lines
' for the journal ID, and blocks until the dialog closes. Saving reloads that journal to reuse its
' master ID and voucher number. It then writes the master, a transaction line and a ledger record
' through DataSaver, each only if the previous write succeeded.
Imports System.Data.Sql
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Listers
Imports GARRETRA.Users.Manager
Imports RaldaDor.Services
Imports DevExpress.XtraEditors
Public Class xtraReverse
    Private _Services As Fetch
    Private _DataSaver As Common.DataSaver
    Private _MANAGEACLISTER As manageAccountLister
    Private _CONN As MySqlConnection
    Private _COID As Integer
    Private _ACID As Integer
    Private _ACYEAR As String
    Private _RETURN As Integer
    Private _PARTY_DBIT As Boolean
    Private _JRNLID As Integer
    Private _AMOUNT As Double
    Private _EDATE As Date
    Private _CHQNO As String
    Private _SLIPNO As String
    Private _RECPAYID As Integer
    ''' <summary>
    ''' These values are used unchanged by SaveData; the connection and company arrive only in
    ''' xShow.
    ''' </summary>
    Sub New(ByVal IsPartyAccountDebit As Boolean, ByVal JournalID As Integer, ByVal Amount As Double, ByVal EDate As Date, ByVal CHQNO As String, ByVal SLIPNO As String, ByVal RECPAYID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        _PARTY_DBIT = IsPartyAccountDebit
        _JRNLID = JournalID
        _AMOUNT = Amount
        _EDATE = EDate
        _CHQNO = CHQNO
        _SLIPNO = SLIPNO
        _RECPAYID = RECPAYID
        ' Add any initialization after the InitializeComponent() call.
        _Services = New Fetch("defaultsas")
        _DataSaver = New Common.DataSaver()
        _MANAGEACLISTER = New manageAccountLister()

    End Sub
    ''' <summary>
    ''' The fields are set before GetJournalData because the query needs _CONN. ShowDialog blocks,
    ''' so _RETURN is read only after the form closes.
    ''' </summary>
    Public Function xShow(ByVal parantfrm As Form, ByVal acid As Integer, ByVal coid As Integer, ByVal acyear As String, ByVal conn As MySqlConnection, ByVal PartyName As String) As Integer

        Me.Text = "Reverse Entry Journal"

        _ACID = acid
        _COID = coid
        _ACYEAR = acyear
        _CONN = conn


        TXT_PARTY.Text = PartyName

        GetJournalData()
        Me.ShowDialog(parantfrm)

        ' Stays 0 unless all three saves succeeded.
        Return _RETURN

    End Function
    ''' <summary>
    ''' Releases the helper objects and disposes the form, so the instance must not be shown again.
    ''' </summary>
    Public Sub CloseMe()

        _DataSaver = Nothing
        _Services = Nothing
        _MANAGEACLISTER = Nothing


        Dispose(True)
        GC.SuppressFinalize(Me)


    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub TXT_ACCOUNT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_ACCOUNT.KeyPress

        ' Key presses go to the account lister with the company and connection; the save later
        ' reads TXT_ACCOUNT.Tag as the chosen account ID.
        _MANAGEACLISTER.SelectAccount(e, Me.MdiParent, 0, TXT_ACCOUNT, e.KeyChar, 0, _COID, _CONN, Nothing, Nothing, Nothing, Nothing, 0, False, False, False, Nothing, Nothing)


    End Sub
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        ' Val of an empty or missing Tag gives 0, so the save is refused until an account is
        ' chosen.
        If Val(TXT_ACCOUNT.Tag) = 0 Then
            XtraMessageBox.Show("Invalid bank account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        SaveData()
        ' The form closes even if SaveData failed; the caller only sees a return of 0.
        Me.Close()
    End Sub
    Private Sub SaveData()
        Dim dt As New DataTable

        Dim JMasterID As Integer = 0
        Dim VoucherNo As Integer = 0
        Dim SlipNumber As String = _SLIPNO
        Dim ScrollNumber As String = ""

        Try
            ' GetJournalData overwrites these boxes with stored values, so the user's entries are
            ' kept and restored afterwards.
            Dim SelAcText As String = TXT_ACCOUNT.Text
            Dim SelAcTag As Object = TXT_ACCOUNT.Tag
            Dim SelRmk As String = TXT_RMK.Text
            dt = GetJournalData()
            TXT_ACCOUNT.Text = SelAcText
            TXT_ACCOUNT.Tag = SelAcTag
            TXT_RMK.Text = SelRmk

            ' The id column is the master's ID, so for journal 42 with rows, JMasterID becomes 42
            ' and keeps its voucher number; with no rows both stay 0.
            If dt.Rows.Count > 0 Then
                JMasterID = dt.Rows(0).Item("id")
                VoucherNo = dt.Rows(0).Item("VoucherNo")

            End If


            JMasterID = _DataSaver.SaveJournalMaster(JMasterID, VoucherNo, _SLIPNO, 501, _COID, _EDATE, 0, _SLIPNO, _CHQNO, _CONN, 0, 0, "")
            ' A result of zero or less stops the chain.
            If JMasterID > 0 Then
                ' The party direction travels as "1" for debit and "0" otherwise.
                If _DataSaver.SaveJournaltransactions(JMasterID, TXT_RMK.Text, Val(TXT_ACCOUNT.Tag), _ACID, IIf(_PARTY_DBIT, "1", "0"), _AMOUNT, _RECPAYID, 0, 0, 0, 0, TXT_RMK.Text, _CONN, 0, 0, 1, "", 0, True, "") Then
                    If _DataSaver.SaveGARRETRA(JMasterID, _PARTY_DBIT, 501, VoucherNo, "", _CHQNO, Val(TXT_ACCOUNT.Tag), _ACID, 0, 0, 0, _AMOUNT, _COID, _EDATE, 0, 0, TXT_RMK.Text, TXT_RMK.Text, 0, _ACYEAR, _SLIPNO, "1", _CONN, True, True, "", 2, "", 0, False) Then
                        _RETURN = JMasterID
                    End If
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SaveData]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally : dt.Dispose()
        End Try
    End Sub
    Private Function GetJournalData() As DataTable

        Dim strSQL As String = ""
        Dim Dt As New DataTable
        Try

            ' A journal ID of 0 or less skips the query and returns an empty table.
            If _JRNLID > 0 Then
                ' Each line is joined to its master for the voucher number and to the account
                ' master for a "Name [code]" label.
                strSQL = "select concat(accountmaster.AcName,' [',accountmaster.accode,']') as account,journaltrn_trans.*,journaltrn.VoucherNo,journaltrn.TrnasID as id from journaltrn_trans left join journaltrn on (journaltrn.TrnasID=journaltrn_trans.MasterTransID) left join accountmaster on (accountmaster.TrnasID=journaltrn_trans.MainAcID) where (journaltrn_trans.MasterTransID=@JournalID);"

                Using DAT As New MySqlDataAdapter(strSQL, _CONN)
                    DAT.SelectCommand.Parameters.AddWithValue("@JournalID", _JRNLID)
                    DAT.Fill(Dt)
                End Using
                ' Only the first row fills the form.
                If Dt.Rows.Count > 0 Then

                    TXT_ACCOUNT.Text = Dt.Rows(0).Item("account")
                    TXT_ACCOUNT.Tag = Val(Dt.Rows(0).Item("MainAcID"))
                    TXT_RMK.Text = Dt.Rows(0).Item("Remarks")

                    BTN_CLOSE.Text = "Delete"

                Else
                    BTN_CLOSE.Text = "Close [F9]"

                End If
            End If


        Catch ex As Exception
            ' After an error, the table is still returned, possibly empty.
            XtraMessageBox.Show("[GetJournalData]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return Dt


    End Function
End Class
