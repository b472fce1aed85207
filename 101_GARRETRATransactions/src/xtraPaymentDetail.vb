Imports MySql.Data.MySqlClient

''' <summary>
''' Transactions > Payments, entry type 0: the detailed payment voucher. It is the detailed
''' receipt voucher (102, xtraReceiptDetail: recdtrn voucher, bills grid, add/less lines and the
''' GARRETRA ledger posting) opened on a payment menu type (300-399); what differs is the side:
''' the window is titled Payment, and the ledger rows the receipt posts (party credited, book
''' debited) are turned round after each save, so the party is debited and the book credited.
''' </summary>
Public Class xtraPaymentDetail
    Inherits xtraReceiptDetail

    Private _PAYCONN As MySqlConnection
    Private _PAYFUNC As New GARRETRA.Common.comfunc
    Private _PAYMENUTYPE As Integer
    Private _PAYCOMPANYID As Integer
    ''' <summary>The last ledger row that is already on the payment side.</summary>
    Private _POSTEDUPTO As Integer
    ''' <summary>The voucher being saved (its recdtrn id; 0 for a new one), taken as the save starts.</summary>
    Private _SAVINGID As Integer

    Public Sub New(databaseName As String, acyear As String, pUserid As Integer)
        MyBase.New(databaseName, acyear, pUserid)
        BillSide = GARRETRA.Listers.xtraBillLister.BILLTYPE.PURCHASE
        BillReturnSide = GARRETRA.Listers.xtraBillLister.BILLTYPE.PURCHASE_RETURN
        BillRange = "100 AND 199"
        PartRange = "300 AND 399"
        ReturnRange = "600 AND 699"
        _PAYCONN = New MySqlConnection(New RaldaDor.Services.Fetch(databaseName).GetConnectionString())
        _PAYCONN.Open()
        ' The receipt's buttons are its own (Friend) controls, so the save button is found by name.
        For Each btn As Control In Me.Controls.Find("BTN_SAVE", True)
            AddHandler btn.Click, AddressOf PaymentSide_Click
            ' The receipt's save turns its button off first, while the voucher's id is still shown.
            AddHandler btn.EnabledChanged, Sub(s, e)
                                               If Not CType(s, Control).Enabled Then _SAVINGID = CInt(Val(Me.Controls.Find("TXT_VOUCHER", True)(0).Tag))
                                           End Sub
        Next
    End Sub

    Public Shadows Sub xShow(ByVal frmParant As Form, ByVal CompanyID As Integer, ByVal menuType As Integer, Optional ByVal VoucherNo As Integer = 0)
        _PAYMENUTYPE = menuType
        _PAYCOMPANYID = CompanyID
        _POSTEDUPTO = _PAYFUNC.GetLastGARRETRAID(_PAYCONN)
        MyBase.xShow(frmParant, CompanyID, menuType, VoucherNo)
    End Sub

    ''' <summary>Runs after the receipt's own save on the same click.</summary>
    Private Sub PaymentSide_Click(sender As Object, e As EventArgs)
        _POSTEDUPTO = _PAYFUNC.SwapGARRETRASides(_PAYMENUTYPE, _PAYCOMPANYID, _POSTEDUPTO, _PAYCONN, _SAVINGID)
    End Sub

    Private Sub xtraPaymentDetail_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        If Me.Text.StartsWith("Receipt") Then Me.Text = "Payment" & Me.Text.Substring("Receipt".Length)
    End Sub

    Private Sub xtraPaymentDetail_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If _PAYCONN IsNot Nothing AndAlso _PAYCONN.State <> ConnectionState.Closed Then _PAYCONN.Close()
    End Sub

End Class
