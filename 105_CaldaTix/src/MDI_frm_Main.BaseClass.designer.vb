Partial Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

End Class
