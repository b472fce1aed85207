''' <summary>
''' Column index holders of hndwinwardform: flxLOT for the inward-voucher lister grid
''' (flx_inw_vhers, indexes set in SetInwardVhLister), AddLessCols for the add/less grid.
''' </summary>
Partial Public Class hndwinwardform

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

    Public Structure flxLOT
        Dim SRNO As Integer
        Dim SEL As Integer
        Dim CHDATE As Integer
        Dim CHALLNNO As Integer
        Dim VOUHCER As Integer
        Dim DESIGN As Integer
        Dim ITEMS As Integer
        Dim PATYNAME As Integer
        Dim MENU As Integer
        Dim BILL_ID As Integer
        Dim ACTRANSID As Integer
    End Structure
End Class

''' <summary>
''' An entry of the haste and transporter combo boxes: the shown name, the master's TrnasID and a
''' description.
''' </summary>
Public Class ItemData1
    Public Property Name As String
    Public Property ItemDataID As Integer
    Public Property ItemDataDesc As String

    Public Sub New(ByVal pName As String, ByVal pID As Integer, ByVal pDesc As String)
        Name = pName : ItemDataID = pID : ItemDataDesc = pDesc
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
