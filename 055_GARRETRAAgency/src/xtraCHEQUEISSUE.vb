#Region "Imports Directives"
Imports DevExpress.XtraEditors
#End Region

''' <summary>
''' Agency > DD/RG Issue: marks the DDs (payment lines of the agency payments, TypeID -1) or the
''' RGs (RGP/RGB adjustment lines) received for the suppliers as issued to them, the
''' CHQ_ISSUED/RG_ISSUED flags of recdtrn_trans_ag that the payment list and the issue report
''' filter on. An issued DD takes the next issue serial number (CHQ_SRNO), which the issue report
''' prints. With Issued ticked the window lists the issued lines and the action cancels the issue.
''' </summary>
Public Class xtraCHEQUEISSUE
    Inherits xtraAgCheckForm

    Friend WithEvents CMB_TYPE As New ComboBoxEdit
    Friend WithEvents CHK_ISSUED As New CheckEdit

    Public Sub New(ByVal database As String)
        MyBase.New(database, "Issue [Ctrl+S]")
        CMB_TYPE.Properties.Items.AddRange(New Object() {"DD", "RG"})
        CMB_TYPE.SelectedIndex = 0
        CHK_ISSUED.Text = "Issued"
        PNL_TOP.Controls.AddRange(New Control() {CMB_TYPE, CHK_ISSUED})
    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer)
        _COMPANYID = CompanyID
        _USERID = UserID
        ShowWindow(parant, "DD/RG Issue")
    End Sub

    ''' <summary>True when the window handles RG lines, False for DDs.</summary>
    Private ReadOnly Property IsRG As Boolean
        Get
            Return CMB_TYPE.SelectedIndex = 1
        End Get
    End Property

    Protected Overrides Function GetRows(ByVal dtFrom As Date, ByVal dtTo As Date) As DataTable
        Dim lineFilter As String = If(IsRG, "(recdtrn_trans_ag.ALBehavior IN ('RGP','RGB')) AND (recdtrn_trans_ag.RG_ISSUED=@issued)",
                                            "(recdtrn_trans_ag.TypeID=-1) AND (recdtrn_trans_ag.CHQ_ISSUED=@issued)")
        Return Query("SELECT recdtrn_trans_ag.TrnasID AS LINE_ID, recdtrn_ag.TransDate AS PAY_DATE, recdtrn_ag.VoucherNo AS VOUCHER, " &
                     "IFNULL(SUPP.AcName,SPACE(1)) AS SUPPLIER, IFNULL(CUST.AcName,SPACE(1)) AS CUSTOMER, " &
                     "recdtrn_trans_ag.BillOrCheqNo AS DD_RG_NO, recdtrn_trans_ag.BillOrChqDate AS DD_RG_DATE, " &
                     "(recdtrn_trans_ag.DrAmount+recdtrn_trans_ag.CrAmount+recdtrn_trans_ag.ALOutPut) AS AMOUNT, recdtrn_trans_ag.CHQ_SRNO AS SERIAL " &
                     "FROM recdtrn_trans_ag INNER JOIN recdtrn_ag ON (recdtrn_trans_ag.SlipID=recdtrn_ag.TrnasID) " &
                     "LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID=recdtrn_ag.AcTransID) LEFT JOIN accountmaster CUST ON (CUST.TrnasID=recdtrn_ag.mnuAcTransID) " &
                     "WHERE (recdtrn_ag.CompanyID=@coid OR @coid=0) AND (recdtrn_ag.TransDate BETWEEN @dtfrom AND @dtto) AND " & lineFilter & " " &
                     "ORDER BY recdtrn_ag.TransDate, recdtrn_trans_ag.SlipID, recdtrn_trans_ag.SrNo;",
                     "@coid", _COMPANYID, "@dtfrom", dtFrom, "@dtto", dtTo, "@issued", If(CHK_ISSUED.Checked, 1, 0))
    End Function

    ''' <summary>Issues the ticked line, or cancels its issue when the issued lines are listed.</summary>
    Protected Overrides Function ApplyRow(ByVal row As DataRow) As Boolean
        Dim issue As Integer = If(CHK_ISSUED.Checked, 0, 1)
        If IsRG Then
            Return Execute("UPDATE recdtrn_trans_ag SET RG_ISSUED=@issue WHERE (TrnasID=@id);", "@issue", issue, "@id", row("LINE_ID")) > 0
        End If
        Return Execute("UPDATE recdtrn_trans_ag SET CHQ_ISSUED=@issue, " &
                       "CHQ_SRNO=IF(@issue=1,(SELECT n FROM (SELECT IFNULL(MAX(CHQ_SRNO),0)+1 AS n FROM recdtrn_trans_ag) s),0) WHERE (TrnasID=@id);",
                       "@issue", issue, "@id", row("LINE_ID")) > 0
    End Function

    Private Sub Filter_Changed(sender As Object, e As EventArgs) Handles CMB_TYPE.SelectedIndexChanged, CHK_ISSUED.CheckedChanged
        BTN_SAVE.Text = If(CHK_ISSUED.Checked, "Cancel Issue [Ctrl+S]", "Issue [Ctrl+S]")
        If Me.Visible Then LoadRows()
    End Sub

    Private Sub xtraCHEQUEISSUE_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
    End Sub

End Class
