Partial Class XtraMainUI
    Inherits DevExpress.XtraEditors.XtraForm

End Class
