Imports MySql.Data.MySqlClient

''' <summary>
''' Taka-wise sale challan (sale challan menus whose Tag marks them taka-wise). The sale challan
''' form enters the challan; this window differs in getting the reference account (the book whose
''' bills the challan is made against) with the display call instead of the constructor, so it
''' holds the constructor's arguments and opens the sale challan form then. A taka-wise challan
''' shows the form's TAKA column, so each line is one taka numbered on from the menu's last
''' (the form numbers a line when its item is entered), and on each save the menu's challan lines
''' are kept as the challans' takas (takas rows of trtype GOUT: the line's serial, taka number,
''' item, pieces and quantity), which the taka challan print (SALECHALN_TAKA) reads.
''' </summary>
Public Class frmTkaChalan

    Private ReadOnly PARENT_FORM As Form
    Private ReadOnly _DatabaseName As String
    Private ReadOnly _CompanyID As Integer
    Private ReadOnly _AcYear As String
    Private ReadOnly _UserID As Integer
    Private ReadOnly _EPTemplateID As Integer
    Private _MenuType As Integer

    ''' <summary>The sale challan window opened by ShowMeNow.</summary>
    Public Property Challan As salechallan.SaleChallanForm

    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer)
        PARENT_FORM = ParentFrm
        _DatabaseName = DataBaseName
        _CompanyID = CompanyID
        _AcYear = AcYear
        _UserID = UserID
        _EPTemplateID = EPTID
    End Sub

    ''' <summary>
    ''' Takawise is the menu's taka-wise flag (1 for the menus that open this window); RefAccountID
    ''' is the reference book, 0 for none.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String, ByVal Takawise As Integer, ByVal RefAccountID As Integer)
        Challan = New salechallan.SaleChallanForm(PARENT_FORM, _DatabaseName, _CompanyID, _AcYear, _UserID, _EPTemplateID, RefAccountID)
        Challan.ShowMeNow(MenuName, MenuAcID, MenuType, MenuAcName, 0)
        If Takawise <> 1 OrElse Challan.IsDisposed Then Exit Sub
        _MenuType = MenuType
        Dim entry As C1.Win.C1FlexGrid.C1FlexGrid = CType(Challan.Controls.Find("flx_Entry", True)(0), C1.Win.C1FlexGrid.C1FlexGrid)
        If entry.Cols.Contains("TAKA") Then entry.Cols("TAKA").Visible = True
        ' Joined after the form's own save handler, so it runs once the lines are written.
        AddHandler CType(Challan.Controls.Find("btn_Save", True)(0), Button).Click, AddressOf SaveTakas
    End Sub

    ''' <summary>Writes the takas of the menu's challans anew from their lines (ctrans).</summary>
    Private Sub SaveTakas(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Using conn As New MySqlConnection(New RaldaDor.Services.Fetch(_DatabaseName).GetConnectionString)
                conn.Open()
                Using cmd As New MySqlCommand("DELETE t FROM takas t INNER JOIN billmaster b ON (b.trnasid=t.billid) WHERE (b.menutype=@menutype) AND (b.coid=@coid) AND (t.trtype='GOUT');" &
                        "INSERT INTO takas (trnasid,trtype,takarow,uid,billid,ubillid,bsrno,taka,takano,itemcode,lotno,pcs,qty,dpcs,dqty,rate,amount,weight) " &
                        "SELECT m.maxid + ROW_NUMBER() OVER (ORDER BY b.trnasid, c.srno),'GOUT',c.trnasid,c.trnasid,b.trnasid,b.trnasid,c.srno," &
                        "IF(IFNULL(c.taka,'')='',0,c.taka),IF(IFNULL(c.taka,'')='',0,c.taka),c.itemcode,c.lotno,c.pcs,c.qty,c.pcs,c.qty,c.rate,c.amount,c.weight " &
                        "FROM ctrans c INNER JOIN billmaster b ON (b.trnasid=c.billtransid) CROSS JOIN (SELECT IFNULL(MAX(trnasid),0) AS maxid FROM takas) m " &
                        "WHERE (b.menutype=@menutype) AND (b.coid=@coid);", conn)
                    cmd.Parameters.AddWithValue("@menutype", _MenuType)
                    cmd.Parameters.AddWithValue("@coid", _CompanyID)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("[SaveTakas]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
