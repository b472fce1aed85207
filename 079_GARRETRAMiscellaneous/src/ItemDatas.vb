' Plain data holders that pair a display name with an integer ID, some carrying extra integer or
' string fields. Each class keeps its values in private fields behind read/write properties, and
' the constructors assign through those properties rather than the fields directly. The classes do
' not reference each other or share any state. Each one returns only Name from ToString, so
' wherever an instance is turned into text the name is what appears, while the ID and any extras
' stay attached to the object for the caller to read back.
Imports System

''' <summary>
''' Holds a name, an integer ID and a free-text description.
''' </summary>
Public Class ItemData1
    Private sName As String
    Private iID As Integer
    Private iDesc As String

    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property

    Public Property ItemDataID() As Integer
        Get
            Return iID
        End Get
        Set(ByVal Value As Integer)
            iID = Value
        End Set
    End Property

    Public Property ItemDataDesc() As String
        Get
            Return iDesc
        End Get
        Set(ByVal Value As String)
            iDesc = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets both strings to "" and the ID to 0, so a freshly built object never returns Nothing
    ''' from Name or ItemDataDesc.
    ''' </summary>
    Public Sub New()
        Me.Name = ""
        Me.ItemDataID = 0
        Me.ItemDataDesc = ""
    End Sub

    ''' <summary>
    ''' Description is optional and defaults to "", so a two-argument call such as New("Pune", 7)
    ''' leaves ItemDataDesc empty rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ID As Integer, Optional ByVal Description As String = "")
        Me.Name = Name
        Me.ItemDataID = ID
        Me.ItemDataDesc = Description
    End Sub

    ''' <summary>
    ''' Returns only the name, so a control that renders items through ToString shows "Pune" while
    ''' the ID 7 stays on the item.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.Name
    End Function
End Class

''' <summary>
''' The same name and ID pair as ItemData1 without a description; the ID is read and written through
''' property b.
''' </summary>
Public Class ItemData2
    Private s2Name As String
    Private i2ID As Integer

    Public Property Name() As String
        Get
            Return s2Name
        End Get
        Set(ByVal Value As String)
            s2Name = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by i2ID; both constructors store their ID argument here, 0 by default.
    ''' </summary>
    Public Property b() As Integer
        Get
            Return i2ID
        End Get
        Set(ByVal Value As Integer)
            i2ID = Value
        End Set
    End Property

    Public Sub New()
        Me.Name = ""
        Me.b = 0
    End Sub

    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        Me.Name = Name
        Me.b = ID
    End Sub

    Public Overrides Function ToString() As String
        Return Me.Name
    End Function
End Class

''' <summary>
''' The same shape as ItemData2, except that the ID is exposed through property c.
''' </summary>
Public Class ItemData3
    Private s3Name As String
    Private i3ID As Integer

    Public Property Name() As String
        Get
            Return s3Name
        End Get
        Set(ByVal Value As String)
            s3Name = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by i3ID; the ID constructor argument lands here.
    ''' </summary>
    Public Property c() As Integer
        Get
            Return i3ID
        End Get
        Set(ByVal Value As Integer)
            i3ID = Value
        End Set
    End Property

    Public Sub New()
        Me.Name = ""
        Me.c = 0
    End Sub

    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        Me.Name = Name
        Me.c = ID
    End Sub

    Public Overrides Function ToString() As String
        Return Me.Name
    End Function
End Class

''' <summary>
''' Name and ID plus two integer extras; the full constructor requires all four values, with no
''' optional parameters.
''' </summary>
Public Class ItemData4

    Private sName As String
    Private iID As Integer

    Private ExtraItem1 As Integer
    Private ExtraItem2 As Integer

    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property

    Public Property ItemDataID() As Integer
        Get
            Return iID
        End Get
        Set(ByVal Value As Integer)
            iID = Value
        End Set
    End Property

    Public Property ItemDataExtra1() As Integer
        Get
            Return ExtraItem1
        End Get
        Set(ByVal Value As Integer)
            ExtraItem1 = Value
        End Set
    End Property

    Public Property ItemDataExtra2() As Integer
        Get
            Return ExtraItem2
        End Get
        Set(ByVal Value As Integer)
            ExtraItem2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Zeroes both extras along with the ID, and blanks the name.
    ''' </summary>
    Public Sub New()
        Me.Name = ""
        Me.ItemDataID = 0
        Me.ItemDataExtra1 = 0
        Me.ItemDataExtra2 = 0
    End Sub

    Public Sub New(ByVal Name As String, ByVal ID As Integer, ByVal ExtraItm1 As Integer, ByVal ExtraItm2 As Integer)
        Me.Name = Name
        Me.ItemDataID = ID
        Me.ItemDataExtra1 = ExtraItm1
        Me.ItemDataExtra2 = ExtraItm2
    End Sub

    Public Overrides Function ToString() As String
        Return Me.Name
    End Function
End Class

''' <summary>
''' Name and ID plus three extras, typed Integer, String, Integer in that order.
''' </summary>
Public Class ItemData5

    Private sName As String
    Private iID As Integer

    Private ExtraItem1 As Integer
    Private ExtraItem2 As String
    Private ExtraItem3 As Integer


    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property

    Public Property ItemDataID() As Integer
        Get
            Return iID
        End Get
        Set(ByVal Value As Integer)
            iID = Value
        End Set
    End Property

    Public Property ItemDataExtra1() As Integer
        Get
            Return ExtraItem1
        End Get
        Set(ByVal Value As Integer)
            ExtraItem1 = Value
        End Set
    End Property

    Public Property ItemDataExtra2() As String
        Get
            Return ExtraItem2
        End Get
        Set(ByVal Value As String)
            ExtraItem2 = Value
        End Set
    End Property
    Public Property ItemDataExtra3() As Integer
        Get
            Return ExtraItem3
        End Get
        Set(ByVal Value As Integer)
            ExtraItem3 = Value
        End Set
    End Property

    Public Sub New()
        Me.Name = ""
        Me.ItemDataID = 0
        Me.ItemDataExtra1 = 0
        Me.ItemDataExtra2 = ""
        Me.ItemDataExtra3 = 0

    End Sub
    ''' <summary>
    ''' Extras are positional; ExtraItm1 and ExtraItm3 are both Integer, so swapping them still
    ''' compiles and silently stores each value in the other property.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ID As Integer, ByVal ExtraItm1 As Integer, ByVal ExtraItm2 As String, ByVal ExtraItm3 As Integer)
        Me.Name = Name
        Me.ItemDataID = ID
        Me.ItemDataExtra1 = ExtraItm1
        Me.ItemDataExtra2 = ExtraItm2
        Me.ItemDataExtra3 = ExtraItm3

    End Sub

    ''' <summary>
    ''' Returns the name only, as the other four classes do.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.Name
    End Function
End Class
