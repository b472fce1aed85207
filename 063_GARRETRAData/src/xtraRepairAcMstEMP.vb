' Renumbers accounts in the current year's MySQL database so that each one carries the TrnasID it
' had in the previous year's database, whose name is worked out from the current database name.
' The constructor opens one connection that every query shares; xShow shows the dialog, and the
' repair button runs RepairMaster. RepairMaster pairs previous-year accounts with current ones by
' name, flat number and street, then copies missing accounts over with CreateAccount or renumbers
' matches with UpdateAccountID. Any account already holding the wanted ID is moved to another
' number first. The amt column is cleared at the start and then records each renumbered account's
' former ID.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports DevExpress.XtraEditors

Imports RaldaDor

Public Class xtraRepairAcMstEMP
    Dim _Services As Services.Fetch
    ''' <summary>
    ''' Opened in the constructor and used by every query in the form; closed only in CloseMe.
    ''' </summary>
    Dim _CONN As MySql.Data.MySqlClient.MySqlConnection
    Dim _COMPANYID As Integer
    Dim _COMN As GARRETRA.Common.comfunc
    Dim _DATASAVE As GARRETRA.Common.DataSaver
    Dim _CTRLBIND As GARRETRA.Common.ControlBindings


    Sub New(ByVal databaseName As String)
        InitializeComponent()
        _Services = New Services.Fetch(databaseName)
        _COMN = New GARRETRA.Common.comfunc
        _DATASAVE = New GARRETRA.Common.DataSaver
        _CTRLBIND = New GARRETRA.Common.ControlBindings

        Try
            _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Disposing here makes xShow's IsDisposed check return before the dialog is shown.
            Call CloseMe()
        End Try
    End Sub

    Sub xShow(ByVal parent As Form, ByVal CompanyID As Integer)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Repair Account Master (Imported MDB Data Only)"
        _COMPANYID = CompanyID
        LBL_COMP.Text = "Repair Account Master of " & _CONN.Database
        LBL_MSG.Text = ""
        PBAR.EditValue = 0
        Me.ShowDialog(parent)
    End Sub

    ''' <summary>
    ''' Drops the helper objects and disposes the form; the Finally block still closes the
    ''' connection if disposing throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            _DATASAVE = Nothing
            _CTRLBIND = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub xtraImpEMPBalance_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' BTN_CLOSE is disabled only while RepairMaster runs, so a user close is refused until the
        ' repair finishes.
        If e.CloseReason = CloseReason.UserClosing AndAlso Not BTN_CLOSE.Enabled Then
            e.Cancel = True
            Exit Sub
        End If
        Call CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_TRANFER_Click(sender As Object, e As EventArgs) Handles BTN_TRANFER.Click
        ' The default button is No, so pressing Enter does not start the repair.
        If XtraMessageBox.Show("Are you sure you want to repair?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If RepairMaster() = True Then
                ' Removes the garretra rows with billid -100 and MenuType -1 only after every
                ' account was handled; if this delete fails, the success message is skipped and
                ' the form stays open.
                If _Services.ExecuteQuery("delete from garretra where (garretra.billid=-100) and (garretra.MenuType=-1); commit;", True, _CONN) = True Then
                    XtraMessageBox.Show("Master has been repaired successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            End If
        End If
    End Sub


    Private Function RepairMaster() As Boolean
        Dim bAns As Boolean = False
        Dim qry As String = ""
        Dim dTR As DataTable = New DataTable

        Dim NewDBName As String = _CONN.Database
        Dim NewDB10Yrs As String = ""
        Dim NewYearStart As String = ""
        Dim NewYearEnd As String = ""
        Dim PyDB As String = ""
        Dim OLD_ID As Integer = 0
        Dim NEW_ID As Integer = 0

        Try
            Cursor = Cursors.WaitCursor
            ' Both buttons stay disabled until the Finally block, which blocks re-entry and
            ' closing mid-run.
            BTN_CLOSE.Enabled = False
            BTN_TRANFER.Enabled = False
            PBAR.EditValue = 0
            Me.Refresh()

            ' Example: database "garretra10011002" leaves "10011002". The first four digits, 1001,
            ' give NewDB10Yrs 1000 and NewYearStart 1001, so PyDB is "garretra10001001". Digits
            ' after the fourth are not used.
            NewDBName = NewDBName.Replace("garretra", "")
            NewDB10Yrs = Mid(NewDBName, 1, 4)
            NewYearStart = Mid(NewDBName, 5, 8)
            NewDB10Yrs = Val(NewDB10Yrs) - 1
            NewYearStart = Val(NewDB10Yrs) + 1
            PyDB = "garretra" & NewDB10Yrs & NewYearStart


            ' Clearing amt means that a non-zero amt can only come from UpdateAccountID during
            ' this run, which IsOldYearIDExistedInCurrentYear relies on.
            qry = "update accountmaster set amt=0; commit;"
            Call _Services.ExecuteQuery(qry, True, _CONN)

            ' An unmatched old account gets ID_NEW -100 and NAME_NEW 'N'. MySQL's concat returns
            ' NULL when any part is NULL, so such accounts never match. The having clause drops
            ' pairs whose IDs already agree, and several current matches give one row each.
            qry = "select a.TrnasID as ID_OLD,a.AcName as NAME_OLD,ifnull(b.TrnasID,-100) as ID_NEW,ifnull(b.AcName,'N') as NAME_NEW from " & PyDB & ".accountmaster a " _
                & "left join garretra" & NewDBName & ".accountmaster b " _
                & "on (concat(b.AcName,b.AcFlatNo,b.AcStreetRd)=concat(a.AcName,a.AcFlatNo,a.AcStreetRd)) " _
                & "having (ID_OLD<>ID_NEW) " _
                & "ORDER BY ID_OLD,ID_NEW;"
            dTR = _COMN.GetData(qry, _CONN, False)
            PBAR.Properties.Maximum = dTR.Rows.Count

            For Each r As DataRow In dTR.Rows
                OLD_ID = Val(r("ID_OLD"))
                NEW_ID = Val(r("ID_NEW"))
                LBL_MSG.Text = r("NAME_OLD") : Application.DoEvents()


                ' Example: old ID 25 pairs with current ID 40, but current ID 25 belongs to
                ' another account. UpdateAccountID(25, 0) moves that account to a new number with
                ' amt 25, then UpdateAccountID(40, 25) gives the match ID 25 and amt 40.
                If IsOldYearIDExistedInCurrentYear(OLD_ID) = True Then

                    ' If the ID was found only through amt, no row has it, so nothing needs to be
                    ' moved before the copy or renumber.
                    If _Services.EntryExist("accountmaster", "TrnasID=" & OLD_ID, _CONN, False) <= 0 OrElse UpdateAccountID(OLD_ID, 0) = True Then

                        If NEW_ID = -100 Then
                            If CreateAccount(OLD_ID, PyDB, "garretra" & NewDBName) = True Then
                                LBL_CREATED.Text = Val(LBL_CREATED.Text) + 1
                            Else
                                ' Returning here leaves bAns False, while the rows already handled
                                ' keep their changes, since each statement carries its own commit.
                                Exit Function
                            End If
                        Else
                            If UpdateAccountID(NEW_ID, OLD_ID) = True Then
                                LBL_REPIED.Text = Val(LBL_REPIED.Text) + 1
                            Else
                                Exit Function
                            End If

                        End If

                    Else
                        Exit Function
                    End If

                Else
                    ' OLD_ID is not in use in the current year, so the copy or renumber can take
                    ' it directly.
                    If NEW_ID = -100 Then
                        If CreateAccount(OLD_ID, PyDB, "garretra" & NewDBName) = True Then
                            LBL_CREATED.Text = Val(LBL_CREATED.Text) + 1
                        Else
                            Exit Function
                        End If
                    Else
                        If UpdateAccountID(NEW_ID, OLD_ID) = True Then
                            LBL_REPIED.Text = Val(LBL_REPIED.Text) + 1
                        Else
                            Exit Function
                        End If

                    End If

                End If

                PBAR.EditValue += 1
                PBAR.Refresh()
            Next

            bAns = True


        Catch ex As Exception
            bAns = False
            XtraMessageBox.Show("[RepairMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Runs on success, early return and error alike, restoring the buttons, progress bar
            ' and cursor.
            dTR.Dispose()
            BTN_CLOSE.Enabled = True
            BTN_TRANFER.Enabled = True
            PBAR.EditValue = 0
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try
        Return bAns
    End Function

    ''' <summary>
    ''' True when a current account has TrnasID oldid, or when an account was moved off oldid
    ''' earlier in this run and so has amt equal to oldid. An error shows a message and gives False.
    ''' </summary>
    Private Function IsOldYearIDExistedInCurrentYear(ByVal oldid As Integer) As Boolean
        Dim bAns As Boolean = False
        Dim qry As String = ""
        Dim dTR As DataTable
        Try
            qry = "select trnasid from accountmaster where (trnasid=" & oldid & ");"
            dTR = _COMN.GetData(qry, _CONN, False)
            If dTR.Rows.Count > 0 Then
                bAns = True
            Else
                qry = "select trnasid from accountmaster where (amt=" & oldid & ");"
                dTR = _COMN.GetData(qry, _CONN, False)
                If dTR.Rows.Count > 0 Then
                    bAns = True
                Else
                    bAns = False
                End If
            End If


        Catch ex As Exception
            bAns = False
            XtraMessageBox.Show("[IsOldYearIDExistedInCurrentYear]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bAns
    End Function


    ''' <summary>
    ''' Gives the account with TrnasID oldID the number NewID, also setting AcGrpID to it and
    ''' storing oldID in amt. It then rewrites every column that refers to the account in the tables
    ''' listed in the batch.
    ''' </summary>
    Private Function UpdateAccountID(ByVal oldID As Integer, ByVal NewID As Integer) As Boolean
        Dim bAns As Boolean = False
        Dim qry As String = ""

        Try
            ' A NewID of zero or less asks for a free number: it comes from GetMaxNo, and the
            ' function returns False without changes when no account holds oldID.
            If NewID <= 0 Then
                NewID = _Services.GetMaxNo("accountmaster", "TrnasID", "", _CONN)
                If _Services.EntryExist("accountmaster", "TrnasID=" & oldID, _CONN, False) <= 0 Then Exit Function
            End If

            ' The statements go to ExecuteQuery as one batch, and its result becomes the return
            ' value. The accountmaster row is rewritten first, followed by the referencing tables.
            qry = "update accountmaster set trnasid=" & NewID & ",AcGrpID=" & NewID & ",amt=" & oldID & " where (trnasid=" & oldID & "); commit;" _
                & "update addless_master set actrnasid=" & NewID & " where (actrnasid=" & oldID & "); commit;" _
                & "update menumaster set actrnasid=" & NewID & " where (actrnasid=" & oldID & "); commit;" _
                & "update menumaster set ref_account=" & NewID & " where (ref_account=" & oldID & "); commit;" _
                & "update garretra set actrnasid=" & NewID & " where (actrnasid=" & oldID & "); commit;" _
                & "update garretra set refactrnasid=" & NewID & " where (refactrnasid=" & oldID & "); commit;" _
                & "update garretra set bcd=" & NewID & " where (bcd=" & oldID & "); commit;" _
                & "update billmaster set mnuactransid=" & NewID & " where (mnuactransid=" & oldID & "); commit;" _
                & "update billmaster set actrnasid=" & NewID & " where (actrnasid=" & oldID & "); commit;" _
                & "update billmaster set brokercode=" & NewID & " where (brokercode=" & oldID & "); commit;" _
                & "update billmaster set delivery=" & NewID & " where (delivery=" & oldID & "); commit;" _
                & "update bill_add_less_trans set actransid=" & NewID & " where (actransid=" & oldID & "); commit;" _
                & "update journaltrn_trans set mainacid=" & NewID & " where (mainacid=" & oldID & "); commit;" _
                & "update journaltrn_trans set partyacid=" & NewID & " where (partyacid=" & oldID & "); commit;" _
                & "update recdtrn set mnuactransid=" & NewID & " where (mnuactransid=" & oldID & "); commit;" _
                & "update recdtrn set actransid=" & NewID & " where (actransid=" & oldID & "); commit;" _
                & "update recdtrn_trans set alaccid=" & NewID & " where (alaccid=" & oldID & "); commit;" _
                & "update recdtrn_trans set bcd=" & NewID & " where (bcd=" & oldID & "); commit;"
            bAns = _Services.ExecuteQuery(qry, True, _CONN)

        Catch ex As Exception
            bAns = False
            XtraMessageBox.Show("[UpdateAccountID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bAns
    End Function

    ''' <summary>
    ''' Copies the previous-year account row into the current database, so the account keeps its old
    ''' TrnasID.
    ''' </summary>
    Private Function CreateAccount(ByVal oldid As Integer, ByVal pyDB As String, ByVal newDB As String) As Boolean
        Dim bAns As Boolean = False
        Dim qry As String = ""

        Try
            ' Because select * fills columns by position, both accountmaster tables must have the
            ' same column layout and order.
            qry = "insert " & newDB & ".accountmaster select * from " & pyDB & ".accountmaster where (" & pyDB & ".accountmaster.TrnasID=" & oldid & "); commit;"
            bAns = _Services.ExecuteQuery(qry, True, _CONN)

        Catch ex As Exception
            bAns = False
            XtraMessageBox.Show("[CreateAccount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bAns
    End Function


End Class
