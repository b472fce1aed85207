' A confirmation dialog that refreshes HSN codes and tax values on unprinted bills, using one
' MySQL connection opened in the constructor. When the checkbox is ticked, SetHSNCodeData first
' copies HSN codes and tax percentages from another schema's item master, then fills bill lines
' that have no rate. UpdateData then passes each unprinted bill to the shared comfunc helper. The
' update button runs these steps and deletes the 'OY' add/less rows. CloseMe releases the
' connection when the form closes or the connection fails to open.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Public Class xtra_upd_bill_addless

    Private _Service As RaldaDor.Services.Fetch, _CONN As MySqlConnection, _COMN As comfunc

    Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _COMN = New comfunc
        _Service = New RaldaDor.Services.Fetch(databasename)
        ' The connection stays open for the life of the form, and every query in the dialog uses
        ' it.
        _CONN = New MySqlConnection(_Service.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' If the connection fails to open, the form disposes itself, so the IsDisposed check
            ' in xShow stops the dialog from showing.
            CloseMe()
        End Try
    End Sub

    Public Sub xShow(ByVal parent As Form)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Update Invoice Tax Values [All Companies]"
        PBAR.EditValue = 0
        LBL_MSG.Text = ""
        Me.ShowDialog(parent)
    End Sub

    Private Sub CloseMe()
        Try
            _Service = Nothing
            _COMN = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' The connection is closed in Finally, so it is released even if Dispose throws. A
            ' State of 0 means the connection is already closed.
            If Not IsNothing(_CONN) Then
                If _CONN.State <> 0 Then
                    _CONN.Close()
                    _CONN.Dispose()
                End If
            End If
        End Try
    End Sub

    Private Sub xtra_upd_bill_addless_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Both the Cancel button and the window's close box end here, so resources are released on
        ' either path.
        CloseMe()
    End Sub

    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        Me.Close()
    End Sub

    Private Sub BTN_UPDATE_Click(sender As Object, e As EventArgs) Handles BTN_UPDATE.Click
        ' The default button is No, so pressing Enter does not start the update.
        If XtraMessageBox.Show("Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            If (UpdateData() = True) Then
                ' This delete runs only when UpdateData reports success, and its own result is not
                ' checked.
                _COMN.ExecuteQry("delete from bill_add_less_trans where (bill_add_less_trans.ttype='OY'); commit;", _CONN)
                XtraMessageBox.Show("Update completed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        End If
    End Sub

    Private Function UpdateData() As Boolean
        Dim res As Boolean = False, _Qry As String = "", _sDt As New DataTable, _tVou As Integer = 0
        Try
            BTN_UPDATE.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            PBAR.EditValue = 0
            LBL_MSG.Text = "Updating HSN Codes from running year.. Please wait.."
            ' DoEvents lets the label and progress bar repaint while the work runs on the UI
            ' thread.
            Application.DoEvents()
            '--- Update HSN code percentage from previous year if updated ----
            If SetHSNCodeData() = True Then

                ' Bills with printed='0' are handled in id order.
                _Qry = "select trnasid,voucherno from billmaster where (billmaster.printed='0') order by trnasid;"
                _sDt = _COMN.GetData(_Qry, _CONN, False)
                If _sDt.Rows.Count > 0 Then
                    ' The maximum equals the bill count, so the bar moves one step for each bill
                    ' processed.
                    PBAR.Properties.Maximum = _sDt.Rows.Count
                    For Each r As DataRow In _sDt.Rows
                        _tVou = Val(r.Item("trnasid"))
                        LBL_MSG.Text = "Updating Voucher : " + r.Item("voucherno").ToString
                        Application.DoEvents()
                        ' If the special-item update fails for a bill, the loop ends there.
                        ' Earlier bills stay updated and later ones are not processed.
                        If (_COMN.UpdateAddLessSpecialItems(_tVou, _CONN) = True) Then
                            _COMN.SplitGSTAmountForHSN(_tVou, Nothing, _CONN, "")
                            PBAR.PerformStep()
                            Application.DoEvents()
                        Else
                            Exit Function
                        End If
                    Next
                Else
                    XtraMessageBox.Show("There is no data to update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                XtraMessageBox.Show("Update HSN Code failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            res = True
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateData]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally runs on every exit, including the early Exit Function, so the button and
            ' cursor are always restored.
            If Not IsNothing(_sDt) Then _sDt.Dispose()
            BTN_UPDATE.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
        Return res
    End Function

    Private Function SetHSNCodeData() As Boolean
        Dim res As Boolean = False, _Qry As String = ""
        Try
            ' When the box is unchecked, no copying is done and True is returned, so the bill loop
            ' still runs.
            If (CHK_UPD_ITMMST.Checked = True) Then
                'update hsn & tax % to itemmaster
                _Qry = "update itemmaster,garretra20192020.itemmaster 19imst set itemmaster.itemvatper=19imst.itemvatper, itemmaster.hsncode=19imst.hsncode where(itemmaster.trnasid = 19imst.trnasid); commit;"
                If (_COMN.ExecuteQry(_Qry, _CONN) = True) Then
                    'SET DEFAULT HSN CODE AFTER 1-JUL 2017
                    _Qry = "update itemmaster, btrans set btrans.vatpercentage = itemmaster.itemvatper, btrans.hsncode = itemmaster.hsncode where(btrans.itemcode = itemmaster.trnasid) and (btrans.vatpercentage=0) and (btrans.billdt>='2017/07/01'); commit;"
                    ' The result of the second query becomes the return value. If the first query
                    ' fails, res stays False.
                    res = _COMN.ExecuteQry(_Qry, _CONN)
                End If
            Else
                'HSN CODE UPDATION NOT CHECKED..
                res = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetHSNCodeData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return res
    End Function

End Class
