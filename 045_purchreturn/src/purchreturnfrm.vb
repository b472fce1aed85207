''' <summary>
''' The purchase return and debit note of the menus whose entry is not taka-wise: the taka-wise
''' return (pReturnTaka) without takas picked per line, its lines naming the purchase bill they
''' return from where they do. RefAccountID is the menu's reference account (its purchase
''' vouchers' menu account).
''' </summary>
Public Class purchreturnfrm
    Inherits pReturnTaka

    Private ReadOnly _refAccountID As Integer

    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer, ByVal RefAccountID As Integer)
        MyBase.New(ParentFrm, DataBaseName, CompanyID, AcYear, UserID, EPTID)
        _refAccountID = RefAccountID
    End Sub

    Public Overloads Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String)
        ShowMeNow(MenuName, MenuAcID, MenuType, MenuAcName, 0, _refAccountID, 0)
    End Sub

End Class
