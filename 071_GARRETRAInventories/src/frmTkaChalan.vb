''' <summary>
''' Taka-wise sale challan (sale challan menus whose Tag marks them taka-wise). The sale challan
''' form already enters a challan taka by taka; this window differs only in getting the reference
''' account (the book whose bills the challan is made against) with the display call instead of
''' the constructor, so it holds the constructor's arguments and opens the sale challan form then.
''' </summary>
Public Class frmTkaChalan

    Private ReadOnly PARENT_FORM As Form
    Private ReadOnly _DatabaseName As String
    Private ReadOnly _CompanyID As Integer
    Private ReadOnly _AcYear As String
    Private ReadOnly _UserID As Integer
    Private ReadOnly _EPTemplateID As Integer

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
    ''' Takawise is 1 for every menu that opens this window (the taka grid is always on in the sale
    ''' challan form); RefAccountID is the reference book, 0 for none.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String, ByVal Takawise As Integer, ByVal RefAccountID As Integer)
        Challan = New salechallan.SaleChallanForm(PARENT_FORM, _DatabaseName, _CompanyID, _AcYear, _UserID, _EPTemplateID, RefAccountID)
        Challan.ShowMeNow(MenuName, MenuAcID, MenuType, MenuAcName, 0)
    End Sub

End Class
