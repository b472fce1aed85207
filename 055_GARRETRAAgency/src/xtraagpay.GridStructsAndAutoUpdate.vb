' Re-saves, one by one, every stored voucher of menu type 3002 for the current company, in
' ascending trnasid order, by loading each into this form and clicking its save button. It also
' declares two structures of integer fields. StartAutoUpdate asks for confirmation, raises the
' shared _autoUpdateStarted flag for the whole run and calls AutoUpdate for each row. AutoUpdate
' skips any voucher whose number another row also holds, and otherwise calls LoadVoucher and then
' btn_save.PerformClick. The first refusal or error ends the run, and Finally lowers the flag
' whether the run ends normally or by an exception.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Struct"
    ''' <summary>
    ''' Because this is a Structure, each assignment copies all of its fields, so changing a copy
    ''' leaves the original variable unchanged.
    ''' </summary>
    Private Structure stflxe
        Dim srno As Integer
        Dim type As Integer
        Dim bchq As Integer
        Dim bchqdt As Integer
        Dim bank As Integer
        Dim remTerms As Integer
        Dim rate As Integer
        Dim onamt As Integer
        Dim amt As Integer
        Dim DrCr As Integer
        Dim bal As Integer
        Dim billno As Integer
        Dim typeid As Integer
        Dim ALTransID As Integer
        Dim ALExpression As Integer
        Dim ALAmount As Integer
        Dim ALOutPut As Integer
        Dim ALBehavior As Integer
        Dim ALKind As Integer
        Dim ALAccID As Integer
        Dim ALCalWithBillAmt As Integer
        Dim billid As Integer
        Dim trid As Integer
        Dim vhno As Integer
        Dim old_val As Integer
        Dim save_flg As Integer
        Dim primary_biils As Integer
        Dim slipid As Integer
        Dim temp_id As Integer
        Dim bankid As Integer
        Dim chqIssued As Integer
        Dim chqSrno As Integer
        Dim rgIssued As Integer
        Dim esrno As Integer
        Dim rgpid As Integer
        Dim lrno As Integer
        Dim transpid As Integer
        Dim excessUpd As Integer
        Dim rgdispid As Integer
        Dim gamt As Integer
        Dim gst As Integer
        Dim recd_amt_div As Integer
    End Structure

    ''' <summary>
    ''' The same copy-on-assignment rule applies here.
    ''' </summary>
    Private Structure BillColumns
        Dim srno As Integer
        Dim days As Integer
        Dim bno As Integer
        Dim amt As Integer
        Dim pcs As Integer
        Dim qty As Integer
        Dim gamt As Integer
        Dim disc As Integer
        Dim rd As Integer
        Dim brok As Integer
        Dim gst As Integer
        Dim gst_perc As Integer
        Dim remarks As Integer
        Dim ddr As Integer
        Dim billid As Integer
        Dim buton As Integer
    End Structure
#End Region

#Region "Methods"
    Private Sub StartAutoUpdate()
        ' The default button is No, so pressing Enter cancels before any voucher is touched.
        If XtraMessageBox.Show("Are you sure you want to start auto update?",
                               My.Application.Info.Title,
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question,
                               MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return

        Dim sql As String = ""
        Dim dt As New DataTable()

        Dim success As Boolean = False
        Try
            ' The flag is set before the first load and cleared in Finally, so it stays True only
            ' while vouchers are being loaded and saved.
            _autoUpdateStarted = True

            sql = "select recdtrn_ag.trnasid as id," &
                  "recdtrn_ag.voucherno as vhno " &
                  "from recdtrn_ag where (recdtrn_ag.mnutype=3002) and (recdtrn_ag.companyid={0}) " &
                  "order by recdtrn_ag.trnasid;"
            sql = String.Format(sql, COMPANY_ID)
            dt = _COMNFUNC.GetData(sql, _CONN, False)

            ' Rows come in trnasid order, so after a stop every earlier voucher has been processed
            ' and every later one is untouched.
            For Each dr As DataRow In dt.Rows
                success = AutoUpdate(dr("id"), dr("vhno"))
                If Not success Then
                    success = False
                    Exit For
                End If
            Next

            ' With no matching rows the loop never runs and success stays False, so no completion
            ' message appears.
            If success Then
                XtraMessageBox.Show("Auto update completed.",
                                    My.Application.Info.Title,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[StartAutoUpdate]" & vbCrLf &
                                ex.Message,
                                My.Application.Info.Title,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
        Finally
            _autoUpdateStarted = False
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub

    Private Function AutoUpdate(id As Integer, vhno As Integer) As Boolean
        Dim success As Boolean = False
        Dim sql As String = ""
        Dim dt As New DataTable()

        Dim loadedVoucherNo As Integer = 0
        Dim prevLoadedVoucherNo As Integer = 0
        Dim negativeVoucherNo As Boolean = False
        Try
            negativeVoucherNo = (vhno < 0)

            sql = "select recdtrn_ag.trnasid as id," &
                  "recdtrn_ag.voucherno as vhno," &
                  "recdtrn_ag.transdate as vhdt " &
                  "from recdtrn_ag where (recdtrn_ag.mnutype=3002) and (recdtrn_ag.companyid={0}) and " &
                  "(recdtrn_ag.voucherno={1}) and (recdtrn_ag.trnasid<>{2});"
            sql = String.Format(sql, COMPANY_ID, vhno, id)
            dt = _COMNFUNC.GetData(sql, _CONN, False)

            ' A shared voucher number returns False before anything is loaded. For example, if ids
            ' 40 and 52 both hold voucher 15, processing id 40 finds id 52 and returns False, and
            ' the batch stops with id 52 and all later rows unprocessed.
            If dt.Rows.Count > 0 Then Return success

            loadedVoucherNo = vhno

            ' The voucher must be loaded first, because the save click acts on whatever the form
            ' holds at that moment.
            LoadVoucher(id, False)

            btn_save.PerformClick()

            ' True means only that no exception reached this method's catch; the save's own
            ' outcome is not checked here.
            success = True
        Catch ex As Exception
            ' Errors are shown here and returned as False, so the caller's catch never sees them
            ' and the batch simply stops.
            success = False
            XtraMessageBox.Show("[AutoUpdate]" & vbCrLf &
                                ex.Message,
                                My.Application.Info.Title,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try

        Return success
    End Function
#End Region
End Class
