''' <summary>
''' Masters > Merge Quality: merges the marked items/qualities into the kept one, as the city and
''' state merges do: every bill, challan, taka, stock and production line that names a marked item
''' is moved onto the kept item, then the marked items leave itemmaster.
''' </summary>
Public Class mrgItem
    Inherits MasterMergeForm

    Public Sub New(ByVal DatabaseName As String)
        MyBase.New(DatabaseName, "Item / Quality")
    End Sub

    Public Sub XShow(ByVal Parant As System.Windows.Forms.Form, CompId As Integer)
        ShowList(Parant, CompId)
    End Sub

    Protected Overrides ReadOnly Property MasterTable As String = "itemmaster"
    Protected Overrides ReadOnly Property KeyColumn As String = "trnasid"
    Protected Overrides ReadOnly Property NameColumn As String = "itemname"
    Protected Overrides ReadOnly Property References As String(,) = {
        {"btrans", "itemcode"}, {"ctrans", "itemcode"}, {"takas", "itemcode"}, {"takas", "itmcode"}, {"takatrans", "itemcode"},
        {"takadetails", "itemcode"}, {"pcktrans", "itemcode"}, {"ims_biltrans", "itemcode"},
        {"party_item_trans", "itemcode"}, {"item_sub_entry", "itemcode"}, {"item_stran", "itemcode"},
        {"item_rlvl", "itemcode"}, {"item_sub", "item_id"}, {"itemopeningmst", "itemid"},
        {"productionmst", "itemid"}, {"barcodes", "itemid"}, {"cutting", "itmid"}, {"designmaster", "qualityid"},
        {"ppfab_pro_trans", "item_id"}, {"ppfab_pro_rolls", "item_id"}, {"ppfab_con_rolls", "item_id"}}
End Class
