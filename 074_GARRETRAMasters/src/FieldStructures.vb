Imports System

''' <summary>
''' Equals is not overridden, so Items.IndexOf or Contains finds an item only by the same
''' instance, not by an equal name and ID.
''' </summary>
Public Class ItemData1
    Private sName As String = "" ' name to show on list.
    Private iID As Integer = 0 ' ID to pass along to next choice.
    Private iDesc As String = ""

    ''' <summary>
    ''' An item built this way shows as a blank entry and carries ID 0 until Name and ItemDataID
    ''' are set.
    ''' </summary>
    Public Sub New()
        ' nothing necessary.
    End Sub

    ''' <summary>
    ''' Description defaults to an empty string, so ItemDataDesc stays non-Nothing unless
    ''' Nothing is passed or assigned.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ID As Integer, Optional ByVal Description As String = "")
        Me.sName = Name
        Me.iID = ID
        Me.iDesc = Description
    End Sub

    Public Property Name() As String
        Set(ByVal Value As String)
            Me.sName = Value
        End Set
        Get
            Return Me.sName
        End Get
    End Property

    Public Property ItemDataID() As Integer
        Set(ByVal Value As Integer)
            Me.iID = Value
        End Set
        Get
            Return Me.iID
        End Get
    End Property

    Public Property ItemDataDesc() As String
        Set(ByVal Value As String)
            Me.iDesc = Value
        End Set
        Get
            Return Me.iDesc
        End Get
    End Property
    ''' <summary>
    ''' The list control shows this text, so the name is what the user sees and the ID never
    ''' appears. If Name is set to Nothing, this returns Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Generates the text shown in the combo box
        Return Me.sName
    End Function
End Class
Public Class ItemData2
    Private s2Name As String = "" ' name to show on list.
    Private i2ID As Integer = 0 ' ID to pass along to next choice.

    Public Sub New()
        ' nothing necessary.
    End Sub

    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        Me.s2Name = Name
        Me.i2ID = ID
    End Sub

    Public Property Name() As String
        Set(ByVal Value As String)
            Me.s2Name = Value
        End Set
        Get
            Return Me.s2Name
        End Get
    End Property

    ''' <summary>
    ''' c reads and writes the ID given to the constructor. It is the only way to get that ID
    ''' back from an ItemData2.
    ''' </summary>
    Public Property c() As Integer
        Set(ByVal Value As Integer)
            Me.i2ID = Value
        End Set
        Get
            Return Me.i2ID
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' Generates the text shown in the combo box
        Return Me.s2Name
    End Function
End Class
Public Class ItemData3
    Private s3Name As String = "" ' name to show on list.
    Private i3ID As Integer = 0 ' ID to pass along to next choice.

    Public Sub New()
        ' nothing necessary.
    End Sub

    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        Me.s3Name = Name
        Me.i3ID = ID
    End Sub

    Public Property Name() As String
        Set(ByVal Value As String)
            Me.s3Name = Value
        End Set
        Get
            Return Me.s3Name
        End Get
    End Property

    ''' <summary>
    ''' d reads and writes the ID given to the constructor. It is the only way to get that ID
    ''' back from an ItemData3.
    ''' </summary>
    Public Property d() As Integer
        Set(ByVal Value As Integer)
            Me.i3ID = Value
        End Set
        Get
            Return Me.i3ID
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' Generates the text shown in the combo box
        Return Me.s3Name
    End Function
End Class
Public Class ItemData4
    Private sName As String = "" ' name to show on list.
    Private iID As Integer = 0 ' ID to pass along to next choice.
    Private ExtraItem1 As Integer = 0
    Private ExtraItem2 As Integer = 0

    Public Sub New()
        ' nothing necessary.
    End Sub

    ''' <summary>
    ''' Both extra numbers are stored as given, with no range check. After New() they are both
    ''' 0.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ID As Integer, ByVal ExtraItm1 As Integer, ByVal ExtraItm2 As Integer)
        Me.sName = Name
        Me.iID = ID
        Me.ExtraItem1 = ExtraItm1
        Me.ExtraItem2 = ExtraItm2
    End Sub

    Public Property Name() As String
        Set(ByVal Value As String)
            Me.sName = Value
        End Set
        Get
            Return Me.sName
        End Get
    End Property

    Public Property ItemDataID() As Integer
        Set(ByVal Value As Integer)
            Me.iID = Value
        End Set
        Get
            Return Me.iID
        End Get
    End Property
    Public Property ItemDataExtra1() As Integer
        Set(ByVal Value As Integer)
            Me.ExtraItem1 = Value
        End Set
        Get
            Return Me.ExtraItem1
        End Get
    End Property
    Public Property ItemDataExtra2() As Integer
        Set(ByVal Value As Integer)
            Me.ExtraItem2 = Value
        End Set
        Get
            Return Me.ExtraItem2
        End Get
    End Property
    Public Overrides Function ToString() As String
        ' Generates the text shown in the combo box
        Return Me.sName
    End Function
End Class
