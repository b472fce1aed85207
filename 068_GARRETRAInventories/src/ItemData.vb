''' <summary>
''' Holds a name with one integer, kept in b: the company items of xtraInwProcess (name, TrnasID).
''' </summary>
Public Class ItemData2
    Private s2Name As String
    Private i2ID As Integer

    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        s2Name = Name
        i2ID = ID
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return s2Name
        End Get
    End Property

    Public ReadOnly Property b() As Integer
        Get
            Return i2ID
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return s2Name
    End Function
End Class

''' <summary>
''' A menu item of xtraInwProcess: the menu name and type with the menu account id, the account
''' name and the template (EPT) id.
''' </summary>
Public Class ItemData5
    Private sName As String
    Private iID As Integer
    Private ExtraItem1 As Integer
    Private ExtraItem2 As String
    Private ExtraItem3 As Integer

    Public Sub New(ByVal Name As String, ByVal ID As Integer, ByVal ExtraItm1 As Integer, ByVal ExtraItm2 As String, ByVal ExtraItm3 As Integer)
        sName = Name
        iID = ID
        ExtraItem1 = ExtraItm1
        ExtraItem2 = ExtraItm2
        ExtraItem3 = ExtraItm3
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

    Public ReadOnly Property ItemDataExtra1() As Integer
        Get
            Return ExtraItem1
        End Get
    End Property

    Public ReadOnly Property ItemDataExtra2() As String
        Get
            Return ExtraItem2
        End Get
    End Property

    Public ReadOnly Property ItemDataExtra3() As Integer
        Get
            Return ExtraItem3
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
