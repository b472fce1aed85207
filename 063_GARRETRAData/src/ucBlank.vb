''' <summary>
''' The empty page of the developer options window (FluDesgDevOption): shown in the page container
''' while no option is open. Like the other pages it is one shared instance, filling its container.
''' </summary>
Public Class ucBlank
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private Shared _instance As ucBlank

    Public Shared Property instance() As ucBlank
        Get
            If _instance Is Nothing Then
                _instance = New ucBlank()
                _instance.Dock = DockStyle.Fill
            End If
            Return _instance
        End Get
        Set(ByVal value As ucBlank)
            _instance = value
        End Set
    End Property
End Class
