''' <summary>
''' Four plain holder classes each pair a name with an integer, with ItemData1 adding an optional
''' text description and ItemData4 adding two more integers. Each class keeps its values in private
''' fields that start as an empty string or zero. The fields are filled either by the parameterless
''' constructor followed by the property setters, or by one constructor that sets them all at once.
''' Each class overrides ToString to return only the name. The properties read and write the fields
''' directly with no checks, so any value, including Nothing for a string, is stored as given.
''' </summary>
Public Class ItemData1

    Dim sName As String = ""
    Dim iID As Integer = 0
    Dim iDesc As String = ""

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Description may be left out, in which case it stays an empty string, so New ItemData1("Pen",
    ''' 7) has Name "Pen", ItemDataID 7 and an empty ItemDataDesc.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ID As Integer, Optional ByVal Description As String = "")

        sName = Name
        iID = ID
        iDesc = Description

    End Sub

    Public Property Name As String
        Set(ByVal value As String)
            sName = value
        End Set
        Get
            Return sName
        End Get
    End Property

    Public Property ItemDataID As Integer
        Set(ByVal value As Integer)
            iID = value
        End Set
        Get
            Return iID
        End Get
    End Property

    Public Property ItemDataDesc As String
        Set(ByVal value As String)
            iDesc = value
        End Set
        Get
            Return iDesc
        End Get
    End Property


    ''' <summary>
    ''' Only the name is returned, so the ID and description never show when the object is turned
    ''' into text; an object from the parameterless constructor yields an empty string until Name is
    ''' set.
    ''' </summary>
    Public Overrides Function ToString() As String

        Return sName

    End Function
End Class

Public Class ItemData2

    Dim s2Name As String = ""
    Dim i2ID As Integer = 0

    Public Sub New()

    End Sub

    Public Sub New(ByVal Name As String, ByVal ID As Integer)

        s2Name = Name
        i2ID = ID

    End Sub

    Public Property Name As String
        Set(ByVal value As String)
            s2Name = value
        End Set
        Get
            Return s2Name
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the same integer field that the second constructor argument fills.
    ''' </summary>
    Public Property b As Integer
        Set(ByVal value As Integer)
            i2ID = value
        End Set
        Get
            Return i2ID
        End Get
    End Property


    Public Overrides Function ToString() As String

        Return s2Name

    End Function
End Class

Public Class ItemData3

    Dim s3Name As String = ""
    Dim i3ID As Integer = 0

    Public Sub New()

    End Sub

    Public Sub New(ByVal Name As String, ByVal ID As Integer)

        s3Name = Name
        i3ID = ID

    End Sub

    Public Property Name As String
        Set(ByVal value As String)
            s3Name = value
        End Set
        Get
            Return s3Name
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the same integer field that the second constructor argument fills.
    ''' </summary>
    Public Property c As Integer
        Set(ByVal value As Integer)
            i3ID = value
        End Set
        Get
            Return i3ID
        End Get
    End Property

    Public Overrides Function ToString() As String

        Return s3Name

    End Function
End Class
Public Class ItemData4

    Dim sName As String = ""
    Dim iID As Integer = 0
    Dim ExtraItem1 As Integer = 0
    Dim ExtraItem2 As Integer = 0

    Public Sub New()

    End Sub

    ''' <summary>
    ''' All four values are required here, while the parameterless constructor leaves both extras at
    ''' zero.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ID As Integer, ByVal ExtraItm1 As Integer, ByVal ExtraItm2 As Integer)

        sName = Name
        iID = ID
        ExtraItem1 = ExtraItm1
        ExtraItem2 = ExtraItm2
    End Sub

    Public Property Name As String
        Set(ByVal value As String)
            sName = value
        End Set
        Get
            Return sName
        End Get
    End Property

    Public Property ItemDataID As Integer
        Set(ByVal value As Integer)
            iID = value
        End Set
        Get
            Return iID
        End Get
    End Property

    Public Property ItemDataExtra1 As Integer
        Set(ByVal value As Integer)
            ExtraItem1 = value
        End Set
        Get
            Return ExtraItem1
        End Get
    End Property
    Public Property ItemDataExtra2 As Integer
        Set(ByVal value As Integer)
            ExtraItem2 = value
        End Set
        Get
            Return ExtraItem2
        End Get
    End Property

    ''' <summary>
    ''' As in the other three classes, two items with the same name but different IDs or extras
    ''' produce identical strings.
    ''' </summary>
    Public Overrides Function ToString() As String

        Return sName

    End Function
End Class
