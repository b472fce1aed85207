''' <summary>
''' Column index holders of hndwoutform: flxLOT for the pending inward-voucher item grid
''' (flx_inw_items, whose SEL column ticks the items to send out), as hndwinwardform declares it.
''' </summary>
Partial Public Class hndwoutform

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
