''' <summary>
''' Menu types that the main window passes to screens it opens from fixed menu items rather than
''' from menumaster rows (MDI_frm_Main.InventoryAgencyAndMiscMenus.vb). Each is the first menu type of the range that the
''' Transactions menu builder gives the same kind of voucher (MDI_frm_Main.TransactionMenuDropDown.vb), or the type that
''' the screen itself reads back.
''' </summary>
Public Enum VOUCHER_TYPE As Integer
    JOURNAL = 500
    ' The agency's return goods (Agency > Return Goods > Purchase Return): the RG voucher that the RG
    ' dispatch, the RG reports and the payment's RG adjustment read as billmaster.MenuType 10010.
    GSTPURRETURN = 10010
End Enum

''' <summary>The agency purchase order's menu type: 057's detail entry reads orders back as billmaster.MenuType=100001.</summary>
Public Enum GSTRATES2_ENUM As Integer
    AGPURCHORDER = 100001
End Enum
