' The refresh kinds and add/less grid column indexes this form uses but none of its pieces
' declares; the same declarations as in the sibling entry forms (salereturnfrm, pReturnTaka).
Partial Public Class SaleDesgnIxvezoBasicFrm

    Private Enum EumRefresh
        All = 1
        EntryType = 2
        ItemList = 3
        Broker = 4
        Transporter = 5
        Haste = 6
        AccountList = 7
    End Enum

    Public Structure AddLessCols
        Dim SrNo As Integer
        Dim Description As Integer
        Dim PostInAC As Integer
        Dim RateAmount As Integer
        Dim OnAmount As Integer
        Dim ALAmount As Integer
        Dim Remarks As Integer
        Dim OutPut As Integer
        Dim TransID As Integer
        Dim ACTransID As Integer
        Dim Expression As Integer
        Dim Behavior As Integer
        Dim CalWithBill As Integer
        Dim Kind As Integer
        Dim SourceVal As Integer
        Dim recpay_id As Integer
    End Structure

End Class
