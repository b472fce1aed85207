Imports MySql.Data.MySqlClient

''' <summary>
''' Transactions > Sales Returns, entry type 3: the retail sales return. It is the retail
''' purchase return (pretrnfrm: bill header in billmaster, item lines in btrans, add/less lines
''' and the GARRETRA ledger posting) opened on a sales return menu type (701-799); what differs is
''' the side: the window is titled Sales Return, and the ledger rows the purchase return posts
''' (party debited, return account credited) are turned round after each save, so the customer is
''' credited and the sales return account debited; the lines it saves as goods out (sqty, spcs) are
''' turned into goods in (pqty, ppcs), as the ordinary sales return saves them.
''' </summary>
Public Class sretrnfrm
    Inherits pretrnfrm

    Private _SRCONN As MySqlConnection
    Private _SRFUNC As New GARRETRA.Common.comfunc
    Private _SRMENUTYPE As Integer
    Private _SRCOMPANYID As Integer
    ''' <summary>The last ledger row that is already on the sales return side.</summary>
    Private _POSTEDUPTO As Integer

    Public Sub New(DataBaseName As String, CompanyID As Integer, AcYear As String, UserID As Integer, EPTID As Integer)
        MyBase.New(DataBaseName, CompanyID, AcYear, UserID, EPTID)
        _SRCOMPANYID = CompanyID
        _SRCONN = New MySqlConnection(New RaldaDor.Services.Fetch(DataBaseName).GetConnectionString())
        _SRCONN.Open()
        _POSTEDUPTO = _SRFUNC.GetLastGARRETRAID(_SRCONN)
        ' Joined here, after the purchase return's own handler, so it runs after the save.
        AddHandler btnSave.Click, AddressOf SaleSide_Click
    End Sub

    Public Shadows Sub XShow(ByVal parant As Form, ByVal MenuName As String, MenuAcID As Integer, MenuType As Integer, MenuAcName As String)
        _SRMENUTYPE = MenuType
        MyBase.XShow(parant, MenuName, MenuAcID, MenuType, MenuAcName)
    End Sub

    ''' <summary>Runs after the purchase return's own save on the same click.</summary>
    Private Sub SaleSide_Click(sender As Object, e As EventArgs)
        _POSTEDUPTO = _SRFUNC.SwapGARRETRASides(_SRMENUTYPE, _SRCOMPANYID, _POSTEDUPTO, _SRCONN)
        Using cmd As New MySqlCommand("UPDATE btrans SET pqty=pqty+sqty, ppcs=ppcs+spcs, sqty=0, spcs=0 WHERE (menu_type=@menutype) AND (companyid=@coid) AND ((sqty<>0) OR (spcs<>0));", _SRCONN)
            cmd.Parameters.AddWithValue("@menutype", _SRMENUTYPE)
            cmd.Parameters.AddWithValue("@coid", _SRCOMPANYID)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub sretrnfrm_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        If Me.Text.Contains("Purchase Return") Then Me.Text = Me.Text.Replace("Purchase Return", "Sales Return")
    End Sub

    Private Sub sretrnfrm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If _SRCONN IsNot Nothing AndAlso _SRCONN.State <> ConnectionState.Closed Then _SRCONN.Close()
    End Sub

End Class
