''' <summary>
''' A list item of this part's combos: the shown name with its id (a menu's MenuType in
''' frminoutTransfer, a company's TrnasID in winimpform) and a description.
''' </summary>
Public Class ItemData1
    Private sName As String
    Private iID As Integer
    Private sDesc As String

    Public Sub New(ByVal Name As String, ByVal ID As Integer, Optional ByVal Description As String = "")
        sName = Name
        iID = ID
        sDesc = Description
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return sName
        End Get
    End Property

    Public ReadOnly Property ItemDataID() As Integer
        Get
            Return iID
        End Get
    End Property

    Public ReadOnly Property ItemDataDesc() As String
        Get
            Return sDesc
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
