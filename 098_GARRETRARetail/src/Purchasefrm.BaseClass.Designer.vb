Partial Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

End Class
