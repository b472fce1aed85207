'Peace be upon Muhammad PBUH
'THIS CLASS CONTAINES INFORMATION DATA CLASSES

#Region "ItemData1"

''' <summary>
''' Plain data holders for list and menu items: each class keeps a display string and one or more
''' integer values in private fields and exposes them through simple get/set properties. The classes
''' share no state and call nothing else, so their order of use is free. Each parameterless
''' constructor leaves the strings empty and the numbers zero until properties are set. Each
''' ToString override returns only the display text (the name, or the menu description in
''' ItemData5), so any code that shows these objects through ToString shows that text while the
''' integer fields stay attached to the object for lookup.
''' </summary>
Public Class ItemData1

    Dim sName As String = ""
    Dim iID As Integer = 0
    Dim iDesc As String = ""

    Public Sub New()


    End Sub
    ''' <summary>
    ''' Description may be omitted, in which case the field keeps the same default the parameterless
    ''' constructor leaves.
    ''' </summary>
    Public Sub New(Name As String, ID As Integer, Optional Description As String = "")
        sName = Name
        iID = ID
        iDesc = Description
    End Sub

    Public Property Name As String
        Get
            Return sName
        End Get
        Set(value As String)
            sName = value
        End Set
    End Property

    Public Property ItemDataID As Integer
        Get
            Return iID
        End Get
        Set(value As Integer)
            iID = value
        End Set
    End Property

    Public Property ItemDataDesc As String
        Get
            Return iDesc
        End Get
        Set(value As String)
            iDesc = value
        End Set
    End Property
    ''' <summary>
    ''' Only the name is returned, so two items with equal names but different IDs display
    ''' identically.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return sName

    End Function
End Class
#End Region

#Region "ItemData2"
Public Class ItemData2
    Dim s2Name As String = ""
    Dim i2ID As Integer = 0

    Public Sub New()


    End Sub
    ''' <summary>
    ''' Stores both values as given, with no check on the name or the ID.
    ''' </summary>
    Public Sub New(Name As String, ID As Integer)
        s2Name = Name
        i2ID = ID

    End Sub


    Public Property Name As String
        Get
            Return s2Name
        End Get
        Set(value As String)
            s2Name = value
        End Set
    End Property


    ''' <summary>
    ''' b is the only writable path to i2ID; the read-only ID property returns the same field, so
    ''' setting b to 7 makes ID return 7.
    ''' </summary>
    Public Property b As Integer

        Get
            Return i2ID
        End Get
        Set(value As Integer)
            i2ID = value
        End Set
    End Property
    ''' <summary>
    ''' The menu lists read the stored ID under this name; it is the same value as b.
    ''' </summary>
    Public ReadOnly Property ID As Integer
        Get
            Return i2ID
        End Get
    End Property
    ''' <summary>
    ''' Display text is the name alone, matching ItemData1.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return s2Name

    End Function
End Class
#End Region

#Region "ItemData3"
Public Class ItemData3
    Dim s3Name As String = ""
    Dim i3ID As Integer = 0

    Public Sub New()


    End Sub
    Public Sub New(Name As String, ID As Integer)
        s3Name = Name
        i3ID = ID

    End Sub


    Public Property Name As String
        Get
            Return s3Name
        End Get
        Set(value As String)
            s3Name = value
        End Set
    End Property


    ''' <summary>
    ''' c is the only accessor for i3ID; unlike ItemData2 this class has no separate read-only ID
    ''' property.
    ''' </summary>
    Public Property c As Integer

        Get
            Return i3ID
        End Get
        Set(value As Integer)
            i3ID = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return s3Name

    End Function
End Class
#End Region

#Region "ItemData4"
Public Class ItemData4

    Dim sName As String = ""
    Dim iID As Integer = 0
    Dim ExtraItem1 As Integer = 0
    Dim ExtraItem2 As Integer = 0

    Public Sub New()


    End Sub
    ''' <summary>
    ''' All four values are required here; the two extra integers are stored unchanged and carry no
    ''' meaning inside this class.
    ''' </summary>
    Public Sub New(Name As String, ID As Integer, ExtraItm1 As Integer, ExtraItm2 As Integer)
        sName = Name
        iID = ID
        ExtraItem1 = ExtraItm1
        ExtraItem2 = ExtraItm2
    End Sub

    Public Property Name As String
        Get
            Return sName
        End Get
        Set(value As String)
            sName = value
        End Set
    End Property

    Public Property ItemDataID As Integer
        Get
            Return iID
        End Get
        Set(value As Integer)
            iID = value
        End Set
    End Property

    ''' <summary>
    ''' Both extra values default to 0 when the parameterless constructor is used.
    ''' </summary>
    Public Property ItemDataExtra1 As Integer
        Get
            Return ExtraItem1
        End Get
        Set(value As Integer)
            ExtraItem1 = value
        End Set
    End Property
    Public Property ItemDataExtra2 As Integer
        Get
            Return ExtraItem2
        End Get
        Set(value As Integer)
            ExtraItem2 = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return sName

    End Function
End Class
#End Region

#Region "ItemData5"

Public Class ItemData5
    Dim menudesc As String = ""

    Dim account As String = ""
    Dim acwithcode As String = ""
    Dim menutype As Integer = 0

    Dim acid As Integer = 0
    Dim balance As Double = 0.0

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Parameter order differs from field order: menu type comes second, before the account name.
    ''' For example, New("Assets", 3, "Cash", "1001 Cash", 5, 250.0) stores "Assets" as the
    ''' description, 3 as the type and 5 as the account ID.
    ''' </summary>
    Public Sub New(pmenudesc As String, pmenutype As Integer, paccount As String, pacwithcode As String, pacid As Integer, pbalance As Double)
        menudesc = pmenudesc
        account = paccount
        acwithcode = pacwithcode
        menutype = pmenutype
        acid = pacid
        balance = pbalance
    End Sub

    ''' <summary>
    ''' Can be used for menu type 3
    ''' </summary>
    Public Property AccountName As String
        Get
            Return account
        End Get
        Set(value As String)
            account = value
        End Set
    End Property
    ''' <summary>
    ''' can be used for menu type 3
    ''' </summary>
    Public Property AccountNameWithCode As String
        Get
            Return acwithcode
        End Get
        Set(value As String)
            acwithcode = value
        End Set
    End Property
    ''' <summary>
    ''' Can be used as a menu description or as an account type
    ''' </summary>
    ''' <returns>For Menu Type 1 - prints menu description
    ''' For Menu type 3, prints accounltype like assets, liability ec .....</returns>
    Public Property MenuDescription As String
        Get
            Return menudesc
        End Get
        Set(value As String)
            menudesc = value
        End Set
    End Property

    ''' <summary>
    ''' Menu Type means either submenu type 1 or item type 3
    ''' </summary>
    Public Property MenyType As Integer
        Get
            ' Any integer is accepted and stored; the 1 and 3 described above are not enforced
            ' here.
            Return menutype
        End Get
        Set(value As Integer)
            menutype = value
        End Set
    End Property
    ''' <summary>
    ''' Held as a Double; a new object created without arguments reports 0.0.
    ''' </summary>
    Public Property AccountBalance As Double
        Get
            Return balance
        End Get
        Set(value As Double)
            balance = value
        End Set
    End Property

    ''' <summary>
    ''' Returned exactly as passed in; zero after the parameterless constructor.
    ''' </summary>
    Public Property AccountID As Integer

        Get
            Return acid
        End Get
        Set(value As Integer)
            acid = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the description field, so for a type 3 row that stores an account type there, the
    ''' displayed text is that type rather than the account name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return menudesc

    End Function
End Class
#End Region
