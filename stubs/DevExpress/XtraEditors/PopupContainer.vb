' Stand-in for DevExpress (DevExpress.XtraEditors.Repository): the settings of a popup-container
' editor, the base DevExpress gives the checked combo box's settings (087 casts them to it to hide
' the text box).
Namespace DevExpress.XtraEditors.Repository

    Public Class RepositoryItemPopupContainerEdit
        Inherits RepositoryItemPopupBase
    End Class

End Namespace
