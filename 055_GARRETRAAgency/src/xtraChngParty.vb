Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

''' <summary>
''' Change party (Ctrl+F1 in the agency payment): moves every agency entry of the company from one
''' account to another - the purchase and sale bills (billmaster), the agency ledger
''' (garretra_agency) and the agency payments (recdtrn_ag), wherever the account stands in them as
''' party or as customer.
''' </summary>
Partial Public Class xtraChngParty

    Private _CONN As MySqlConnection
    Private _COMPANYID As Integer

    ''' <summary>
    ''' The tables and columns that name an agency entry's accounts, each changed for the company.
    ''' </summary>
    Private Shared ReadOnly PartyColumns As String()() = {
        New String() {"billmaster", "AcTrnasID", "CoID"},
        New String() {"billmaster", "mnuAcTransID", "CoID"},
        New String() {"garretra_agency", "AcTrnasID", "CompanyID"},
        New String() {"garretra_agency", "RefAcTrnasID", "CompanyID"},
        New String() {"recdtrn_ag", "AcTransID", "CompanyID"},
        New String() {"recdtrn_ag", "mnuAcTransID", "CompanyID"}}

    Public Sub xShow(ByVal parant As Form, ByVal mysqlconn As MySqlConnection, ByVal companyid As Integer)
        _CONN = mysqlconn
        _COMPANYID = companyid
        Me.Text = "Change Party"
        TXT_OLD.Tag = 0
        TXT_NEW.Tag = 0
        LBL_MSG.Text = ""
        Me.ShowDialog(parant)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Moves the company's entries of account pOldID to pNewID in one transaction and returns the
    ''' number of rows changed; -1 when the two are the same or either is missing, or on error
    ''' (nothing is then changed).
    ''' </summary>
    Public Function ChangeParty(ByVal pOldID As Integer, ByVal pNewID As Integer) As Integer
        If pOldID <= 0 OrElse pNewID <= 0 OrElse pOldID = pNewID Then Return -1
        Dim changed As Integer = 0
        Using trn As MySqlTransaction = _CONN.BeginTransaction()
            Try
                For Each c As String() In PartyColumns
                    Using cmd As New MySqlCommand("UPDATE `" & c(0) & "` SET `" & c(1) & "`=@new WHERE (`" & c(1) & "`=@old) AND (`" & c(2) & "`=@co);", _CONN, trn)
                        cmd.Parameters.AddWithValue("@new", pNewID)
                        cmd.Parameters.AddWithValue("@old", pOldID)
                        cmd.Parameters.AddWithValue("@co", _COMPANYID)
                        changed += cmd.ExecuteNonQuery()
                    End Using
                Next
                trn.Commit()
            Catch ex As Exception
                trn.Rollback()
                XtraMessageBox.Show("[ChangeParty]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return -1
            End Try
        End Using
        Return changed
    End Function

    Private Sub PickAccount(ByVal txt As TextEdit)
        Dim lst As New xtraLister(_CONN, False)
        Dim dt As DataTable = lst.xShow(Me, txt.Text.Trim, Enumerations.ACCOUNTTYPES.ALL, 0, _COMPANYID, False, 0)
        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
            txt.Text = dt.Rows(0).Item("PARTY").ToString
            txt.Tag = Val(dt.Rows(0).Item("P_ID"))
        End If
        lst.Dispose()
        BTN_CHANGE.Enabled = Val(TXT_OLD.Tag) > 0 AndAlso Val(TXT_NEW.Tag) > 0 AndAlso Val(TXT_OLD.Tag) <> Val(TXT_NEW.Tag)
    End Sub

    Private Sub TXT_ACCOUNT_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TXT_OLD.KeyDown, TXT_NEW.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then PickAccount(DirectCast(sender, TextEdit))
    End Sub

    Private Sub BTN_CHANGE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_CHANGE.Click
        If XtraMessageBox.Show("Move all entries of " & TXT_OLD.Text & " to " & TXT_NEW.Text & "?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
        Dim changed As Integer = ChangeParty(CInt(Val(TXT_OLD.Tag)), CInt(Val(TXT_NEW.Tag)))
        If changed >= 0 Then LBL_MSG.Text = changed & " entries changed."
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
End Class
