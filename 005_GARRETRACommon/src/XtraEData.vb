' Shows, in a modal dialog, the e-way bill and e-invoice data stored for one bill, with bar and QR
' codes, and lets the user blank that bill's IRN details. A caller invokes XShow, which stores the
' connection and identifiers in fields, sets up the QR symbology, then loads the joined
' billmaster/eway row; the dialog opens only when loading succeeds. The stored bill id drives both
' the read query and the reset updates. Closing the form, by button, F9 or after a reset, disposes
' it through the FormClosing handler.
Imports System.Windows.Forms

Public Class XtraEData
#Region "Local variables"
    ''' <summary>
    ''' Supplied by the caller in XShow; this form runs its reads and updates on it but never opens
    ''' or closes it.
    ''' </summary>
    Private mysql_conn As MySql.Data.MySqlClient.MySqlConnection
    Private comFunc As comfunc
    ''' <summary>
    ''' Bill id matched against billmaster.trnasid and eway.billid in every query here.
    ''' </summary>
    Private invoiceid As Integer
    Private company_id As Integer
    Private user_id As Integer
    Private menu_type As Integer
#End Region
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        comFunc = New comfunc
    End Sub
    ''' <summary>
    ''' Fields must be assigned before LoadEData reads them, and SetQRCode runs first so the QR
    ''' symbology exists before the signed QR text is assigned to the control.
    ''' </summary>
    Public Sub XShow(ByVal parent As System.Windows.Forms.Form, ByVal billid As Integer, ByVal billno As String,
                    ByVal companyid As Integer, ByVal userid As Integer, ByVal menutype As Integer, mysqlConn As MySql.Data.MySqlClient.MySqlConnection)
        Me.Text = "E-data of E-Invoice " & billno
        mysql_conn = mysqlConn
        invoiceid = billid
        company_id = companyid
        user_id = userid
        menu_type = menutype
        SetQRCode()
        ' LoadEData returns False only when the query throws or finds no row; then the dialog is
        ' never shown and the form is disposed at once.
        If (LoadEData() = True) Then
            Me.ShowDialog(parent)
        Else
            CloseMe()
        End If
    End Sub
#Region "Local modules"
    ''' <summary>
    ''' Any exception during disposal is swallowed, so closing never surfaces an error to the user.
    ''' </summary>
    Private Sub CloseMe()
        Try
            comFunc = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub XtraEData_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub SetQRCode()
        Try
            ' Byte compaction, error correction level M and automatic version let the symbol size
            ' grow to fit whatever signed payload is loaded.
            BarCodeEInv.Symbology = New DevExpress.XtraPrinting.BarCode.QRCodeGenerator
            BarCodeEInv.AutoModule = True
            BarCodeEInv.ShowText = False
            CType(BarCodeEInv.Symbology, DevExpress.XtraPrinting.BarCode.QRCodeGenerator).CompactionMode = DevExpress.XtraPrinting.BarCode.QRCodeCompactionMode.Byte
            CType(BarCodeEInv.Symbology, DevExpress.XtraPrinting.BarCode.QRCodeGenerator).ErrorCorrectionLevel = DevExpress.XtraPrinting.BarCode.QRCodeErrorCorrectionLevel.M
            CType(BarCodeEInv.Symbology, DevExpress.XtraPrinting.BarCode.QRCodeGenerator).Version = DevExpress.XtraPrinting.BarCode.QRCodeVersion.AutoVersion
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetQRCode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Function LoadEData() As Boolean
        Dim ret_val As Boolean = False
        Dim qry As String = ""
        Dim dt As New DataTable
        Try
            ' Only the first joined row is read; a bill with no eway row yields zero rows and a
            ' False result.
            qry = "select billmaster.irn,eway.* from billmaster inner join eway on (eway.billid=billmaster.trnasid) where (billmaster.trnasid=" & invoiceid & ");"
            dt = comFunc.GetData(qry, mysql_conn, False)
            If (dt.Rows.Count > 0) Then
                ' At least one of the trimmed e-way number or IRN must be non-blank; each section
                ' is then filled or blanked on its own, e.g. an empty eway_no with a present irn
                ' shows "No data available" and hides the e-way code, while the e-invoice fields
                ' fill and reset is enabled.
                If (dt.Rows(0)("eway_no").ToString.Trim.Length > 0 Or dt.Rows(0)("irn").ToString.Trim.Length > 0) Then
                    If (dt.Rows(0)("eway_no").ToString.Trim.Length > 0) Then
                        txtEwbNumber.Text = dt.Rows(0)("eway_no")
                        ' Parsed with the current culture and shown as day/month/year with 12-hour
                        ' time and an AM/PM marker.
                        txtEwayDate.Text = DateTime.Parse(dt.Rows(0)("eway_dt")).ToString("dd/MM/yyyy hh:mm tt")
                        BarCodeEway.Text = dt.Rows(0)("eway_no")
                    Else
                        txtEwbNumber.Text = "No data available"
                        txtEwayDate.Text = ""
                        BarCodeEway.Visible = False
                    End If
                    If (dt.Rows(0)("irn").ToString().Trim().Length > 0) Then
                        txtEInvNumber.Text = dt.Rows(0)("ackno")
                        txtEInvDate.Text = DateTime.Parse(dt.Rows(0)("ackdt")).ToString("dd/MM/yyyy hh:mm tt")
                        txtEInvIRN.Text = dt.Rows(0)("irn")
                        BarCodeEInv.Text = dt.Rows(0)("signedqrcode")
                        lnkResetEInv.Enabled = True
                    Else
                        txtEInvNumber.Text = "No data available"
                        txtEInvDate.Text = ""
                        txtEInvIRN.Text = ""
                        BarCodeEInv.Visible = False
                        lnkResetEInv.Enabled = False
                        ' Without an IRN the e-invoice fields become editable, save is disabled
                        ' and reset is blocked.
                        txtEInvNumber.Properties.ReadOnly = False
                        txtEInvDate.Properties.ReadOnly = False
                        txtEInvIRN.Properties.ReadOnly = False
                        BTN_SAVE.Enabled = False
                    End If
                    ret_val = True
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("No electronic data available.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    lnkResetEInv.Enabled = False
                    txtEInvNumber.Properties.ReadOnly = False
                    txtEInvDate.Properties.ReadOnly = False
                    txtEInvIRN.Properties.ReadOnly = False
                    BTN_SAVE.Enabled = False
                    ret_val = True
                End If
            End If
        Catch ex As Exception
            ret_val = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadEData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every path, including after an exception.
            If (IsNothing(dt) = False) Then
                dt.Dispose()
            End If
        End Try
        Return ret_val
    End Function
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub XtraEData_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F9 with no modifier closes; Ctrl+F8 resets only while the reset link is enabled, that
        ' is, only when an IRN was loaded.
        If (e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F9) Then
            btnClose.PerformClick()
        End If
        If (e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.F8 And lnkResetEInv.Enabled = True) Then
            Me.ResetEInvoiceIrn()
        End If
    End Sub
    Private Sub ResetEInvoiceIrn()
        Dim qry As String = ""
        Dim ret As DialogResult
        ret = DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you that, Is this a cancelled or deleted e-invoice on online portal?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If (ret = DialogResult.Yes) Then
            ' Both updates and the commit go as one batch, writing a single space into each
            ' e-invoice column. Only on success are the action log written and the form closed; a
            ' False result leaves the dialog open.
            qry = "update billmaster set irn=space(1) where (trnasid=" & invoiceid & ");" &
            "update eway set irn=space(1),ackno=space(1),ackdt=space(1),signedqrcode=space(1) where (billid=" & invoiceid & "); commit;"
            If (comFunc.ExecuteQry(qry, mysql_conn) = True) Then
                comFunc.WriteActionLog(Me.MdiParent, company_id, user_id, invoiceid, menu_type, Enumerations.LogActions.EDATARESET, mysql_conn, "")
                DevExpress.XtraEditors.XtraMessageBox.Show("IRN has been reset. You can regenerate e-invoice from online option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        End If
    End Sub
    Private Sub lnkResetEInv_Click(sender As Object, e As EventArgs) Handles lnkResetEInv.Click
        ResetEInvoiceIrn()
    End Sub
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        Dim ret As DialogResult
        ' No is the default button, so pressing Enter declines.
        ret = DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to update data?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If (ret = Windows.Forms.DialogResult.Yes) Then
        End If
    End Sub
#End Region
End Class
