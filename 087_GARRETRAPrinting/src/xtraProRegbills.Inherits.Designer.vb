Partial Class xtraProRegbills
    Inherits DevExpress.XtraEditors.XtraForm

End Class
