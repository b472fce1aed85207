Partial Public Class itemledgrform

    ''' <summary>
    ''' Opens the item ledger of one item for a period, as the item trial balance does when a row
    ''' is opened: the report is by ITEM, the item picked, the dates set, and the ledger shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parant As Form, ByVal pcoid As Integer, ByVal pAcYear As String, ByVal pUserid As Integer,
                         ByVal pItemName As String, ByVal pItemID As Integer, ByVal pFromDate As String, ByVal pToDate As String)
        ShowMeNow(parant, pcoid, pUserid)
        If IsDisposed Then Exit Sub
        Text = "Item Ledger - " & pItemName
        cmb_account.Text = "Item"
        txt_account.EditValue = pItemID
        txt_frm_dt.Text = pFromDate
        txt_to_dt.Text = pToDate
        btn_show.PerformClick()
    End Sub

End Class
