''' <summary>
''' A combo item carrying a name and an id, as the agency forms fill their state and company
''' combos (New ItemData2(name, TrnasID)). ToString returns the name, so the combo shows it while
''' the id travels with the item; b (and Column1, as 058 reads it) give the id back.
''' </summary>
Public Class ItemData2
    Private s2Name As String = ""
    Private i2ID As Integer = 0

    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        s2Name = Name
        i2ID = ID
    End Sub

    Public ReadOnly Property b As Integer
        Get
            Return i2ID
        End Get
    End Property

    Public ReadOnly Property Column1 As Integer
        Get
            Return i2ID
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return s2Name
    End Function
End Class

''' <summary>
''' A combo item carrying an account group's name, its id (c) and its code prefix AcCd (item_3),
''' as the lister's new-group combo lists them.
''' </summary>
Public Class ItemData3
    Private s3Name As String = ""
    Private i3ID As Integer = 0
    Private s3Item3 As String = ""

    Public Sub New(ByVal Name As String, ByVal ID As Integer, ByVal Item3 As String)
        s3Name = Name
        i3ID = ID
        s3Item3 = Item3
    End Sub

    Public ReadOnly Property c As Integer
        Get
            Return i3ID
        End Get
    End Property

    Public ReadOnly Property item_3 As String
        Get
            Return s3Item3
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return s3Name
    End Function
End Class
