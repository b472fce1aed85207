''' <summary>
''' A product in the rate-level item list: its TRNASID, name, unit (PER), sale rate and item code.
''' ToString returns the name, so the combo shows the name while the rest travels with the item.
''' </summary>
Public Class ItemData5

    Private iID As Integer = 0
    Private sName As String = ""
    Private sPer As String = ""
    Private dRate As Double = 0
    Private sCode As String = ""

    Sub New(ByVal ID As Integer, ByVal Name As String, ByVal Per As String, ByVal Rate As Double, ByVal Code As String)
        iID = ID
        sName = Name
        sPer = Per
        dRate = Rate
        sCode = Code
    End Sub

    Public ReadOnly Property ItemDataID() As Integer
        Get
            Return iID
        End Get
    End Property

    Public ReadOnly Property ItemDataDesc() As String
        Get
            Return sPer
        End Get
    End Property

    Public ReadOnly Property ItemDataRate() As Double
        Get
            Return dRate
        End Get
    End Property

    Public ReadOnly Property ItemCode() As String
        Get
            Return sCode
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function

End Class
