''' <summary>
''' Four small holder classes each pair a display name with an integer ID. Each one overrides
''' ToString to return only the name, so an instance placed in a list or combo box shows its name
''' while the ID stays attached to it. ItemData1 also carries an optional description, and ItemData4
''' carries two extra integers. ItemData2 and ItemData3 have the same shape, with only a name and an
''' ID. Nothing is validated: every value is stored exactly as given.
''' </summary>
Public Class ItemData1
	Private sName As String = ""
	Private iID As Integer = 0
	Private iDesc As String = ""

	''' <summary>
	''' Resets the fields to the same empty name, zero ID and empty description that the field
	''' initialisers already give, so both constructors start from the same known state.
	''' </summary>
	Public Sub New()
		sName = ""
		iID = 0
		iDesc = ""
	End Sub
	''' <summary>
	''' The description may be left out, and it is then stored as an empty string; for example New
	''' ItemData1("Tools", 7) gives ToString "Tools", ID 7 and description "".
	''' </summary>
	Public Sub New(Name As String, ID As Integer, Optional Description As String = "")
		sName = Name
		iID = ID
		iDesc = Description
	End Sub
	Public Property Name() As String
		Get
			Return sName
		End Get
		Set(ByVal value As String)
			sName = value
		End Set
	End Property
	Public Property ItemDataID() As Integer
		Get
			Return iID
		End Get
		Set(ByVal value As Integer)
			iID = value
		End Set
	End Property
	''' <summary>
	''' The description is not part of ToString, so it never appears in list text and has to be read
	''' through this property.
	''' </summary>
	Public Property ItemDataDesc() As String
		Get
			Return iDesc
		End Get
		Set(ByVal value As String)
			iDesc = value
		End Set
	End Property
	Public Overrides Function ToString() As String
		Return sName
	End Function
End Class
Public Class ItemData2
	Private s2Name As String = ""
	Private i2ID As Integer = 0

	Public Sub New()
		s2Name = ""
		i2ID = 0
	End Sub
	Public Sub New(Name As String, ID As Integer)
		s2Name = Name
		i2ID = ID
	End Sub
	Public Property Name() As String
		Get
			Return s2Name
		End Get
		Set(ByVal value As String)
			s2Name = value
		End Set
	End Property
	Public Property ItemDataID() As Integer
		Get
			Return i2ID
		End Get
		Set(ByVal value As Integer)
			i2ID = value
		End Set
	End Property
	Public Overrides Function ToString() As String
		Return s2Name
	End Function
End Class
Public Class ItemData3
	Private s3Name As String = ""
	Private i3ID As Integer = 0

	Public Sub New()
		s3Name = ""
		i3ID = 0
	End Sub
	Public Sub New(Name As String, ID As Integer)
		s3Name = Name
		i3ID = ID
	End Sub
	Public Property Name() As String
		Get
			Return s3Name
		End Get
		Set(ByVal value As String)
			s3Name = value
		End Set
	End Property
	Public Property ItemDataID() As Integer
		Get
			Return i3ID
		End Get
		Set(ByVal value As Integer)
			i3ID = value
		End Set
	End Property
	Public Overrides Function ToString() As String
		Return s3Name
	End Function
End Class
Public Class ItemData4
	Private sName As String = ""
	Private iID As Integer = 0
	Private ExtraItem1 As Integer = 0
	Private ExtraItem2 As Integer = 0
	Public Sub New()
		sName = ""
		iID = 0
		ExtraItem1 = 0
		ExtraItem2 = 0
	End Sub
	''' <summary>
	''' The two extras are stored as given, with no check against the name or ID; what they mean is
	''' left to the code that creates the item.
	''' </summary>
	Public Sub New(Name As String, ID As Integer, ExtraItm1 As Integer, ExtraItm2 As Integer)
		sName = Name
		iID = ID
		ExtraItem1 = ExtraItm1
		ExtraItem2 = ExtraItm2
	End Sub
	Public Property Name() As String
		Get
			Return sName
		End Get
		Set(ByVal value As String)
			sName = value
		End Set
	End Property
	Public Property ItemDataID() As Integer
		Get
			Return iID
		End Get
		Set(ByVal value As Integer)
			iID = value
		End Set
	End Property
	Public Property ItemDataExtra1() As Integer
		Get
			Return ExtraItem1
		End Get
		Set(ByVal value As Integer)
			ExtraItem1 = value
		End Set
	End Property
	Public Property ItemDataExtra2() As Integer
		Get
			Return ExtraItem2
		End Get
		Set(ByVal value As Integer)
			ExtraItem2 = value
		End Set
	End Property
	Public Overrides Function ToString() As String
		Return sName
	End Function
End Class
