' Handles inventory menu drop-down clicks for the main MDI window by turning the clicked item's
' Tag into a form and showing it. Each handler splits the Tag on semicolons and reads the fields
' by fixed position. It then builds the chosen form with the connected database name, and usually
' the global company, accounting-year and user IDs, before calling its show method. Most show
' calls pass fields 3, 1, 2 and 0 in that order, while other positions pick the form or add extra
' arguments. Because Option Compare Text is on, the string tests on tag fields, such as "#P" or
' "TP", ignore case.
Option Compare Text

Imports GARRETRA.Core
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports GARRETRA.Common
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Options.interface_Options
Imports GARRETRA.LiveUpdate.interface_LiveUpdate
Imports GARRETRA.Masters.interface_Misc
Imports GARRETRA.Masters
Imports GARRETRA.Users.Manager
Imports System.Drawing.Printing
Imports GARRETRA.Data.Manager.interface_DataManager
Imports CaldaTix.InitializeApp
Imports GARRETRA.Inventories
Imports CaldaTix.MDI_frm_Main
Imports CaldaTix.MDI_frm_LogIn
Imports GARRETRA.Transactions
Imports GARRETRA.Accounts
Imports GARRETRA.Listers

Partial Public Class MDI_frm_Main
    Inherits Form

#Region "Inventory"

    ''' <summary>
    ''' Field 6 equal to "1" opens frmTkaChalan. Otherwise field 8 equal to "1" opens frmTakaInward,
    ''' and anything else opens SaleChallanForm, so field 6 wins when both are "1". Example: the Tag
    ''' "A;10;20;X;5;#S;0;2;1;3" has field 6 "0" and field 8 "1", so frmTakaInward opens with 5 for
    ''' its constructor and 2 from field 7 as the last show argument.
    ''' </summary>
    Public Sub inv_Sale_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim vTag As String() = sender.Tag.ToString.Split(CType(";", Char))
        If vTag(6) = "1" Then
            Dim taka As New GARRETRA.Inventories.frmTkaChalan(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer))
            taka.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType(vTag(6), Integer), CType(vTag(7), Integer))

        ElseIf vTag(8) = "1" Then
            Dim Takainwardform As New GARRETRA.Inventories.frmTakaInward(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer))
            ' The literal 1 stands where the other branch passes field 6; this branch runs only
            ' when field 6 is not "1".
            Takainwardform.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType("1", Integer), CType(vTag(7), Integer))
        Else
            ' Fields 7 and 9 are read on this path, so the Tag must have at least ten fields here.
            ' CType throws on non-numeric text.
            Dim chlncalform As New salechallan.SaleChallanForm(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer), CType(vTag(7), Integer))
            chlncalform.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType(vTag(9), Integer))
        End If
        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Field 5 "#P" opens millinfrm and "#S" opens milloutfrm; any other value opens nothing. The
    ''' "#S" path reads field 9 and so needs ten fields, while "#P" needs nine.
    ''' </summary>
    Public Sub inv_Mill_out_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim vTag As String() = sender.Tag.ToString.Split(CType(";", Char))
        Select Case vTag(5)
            Case "#P"
                Dim millinf As New millin.millinfrm(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer))
                millinf.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType(vTag(6), Integer), CType(vTag(7), Integer), CType(vTag(8), Integer))
            Case "#S"

                Dim milloutf As New millout.milloutfrm(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer))
                milloutf.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType(vTag(6), Integer), CType(vTag(7), Integer), CType(vTag(8), Integer), CType(vTag(9), Integer))
        End Select
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The body matches inv_Mill_out_DropDown line for line, so both handlers behave the same for
    ''' the same Tag.
    ''' </summary>
    Public Sub inv_Mill_in_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim vTag As String() = sender.Tag.ToString.Split(CType(";", Char))
        Select Case vTag(5)
            Case "#P"
                Dim millinf As New millin.millinfrm(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer))
                millinf.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType(vTag(6), Integer), CType(vTag(7), Integer), CType(vTag(8), Integer))
            Case "#S"
                Dim milloutf As New millout.milloutfrm(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer))
                milloutf.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType(vTag(6), Integer), CType(vTag(7), Integer), CType(vTag(8), Integer), CType(vTag(9), Integer))
        End Select
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub inv_Handwork_out_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim vTag As String() = sender.Tag.ToString.Split(CType(";", Char))
        ' The database check runs on every click. A result above zero from EntryExist, looking for
        ' the fixed CertNo text in tdslimit, selects the job-work forms by field 5. Otherwise it
        ' falls back to hndwoutform.
        If service_fetch.EntryExist("tdslimit", "CertNo", "DALVETIX", Nothing, False) > 0 Then
            Select Case vTag(5)
                Case "#P"
                    Dim jbwoutf As New jobworkins.jobworkinfrm(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer))
                    jbwoutf.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType(vTag(6), Integer), CType(vTag(7), Integer))
                Case "#S"
                    Dim jbwinf As New jobworkouts.jobworkoutfrm(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer))
                    jbwinf.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType(vTag(6), Integer), CType(vTag(7), Integer))
            End Select
        Else
            Dim hndwoutf As New hndwoutform(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer), CType(vTag(7), Integer))
            ' Field 8 becomes a Boolean through Val, so "1", " 1" or "1abc" give True, and blank
            ' or non-numeric text gives False. Field 9 still goes through CType and must be
            ' numeric.
            hndwoutf.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType(IIf(Val(vTag(8)) = 1, True, False), Boolean), CType(vTag(9), Integer))
        End If

        Me.Cursor = Cursors.Default
    End Sub
    Public Sub inv_Handwork_in_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim vTag As String() = sender.Tag.ToString.Split(CType(";", Char))
        ' Same check and job-work forms as inv_Handwork_out_DropDown. Only the fallback differs,
        ' opening hndwinwardform with just the four common show arguments.
        If service_fetch.EntryExist("tdslimit", "CertNo", "DALVETIX", Nothing, False) > 0 Then
            Select Case vTag(5)
                Case "#P"

                    Dim jbwoutf As New jobworkins.jobworkinfrm(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer))
                    jbwoutf.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType(vTag(6), Integer), CType(vTag(7), Integer))

                Case "#S"

                    Dim jbwinf As New jobworkouts.jobworkoutfrm(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer))
                    jbwinf.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0), CType(vTag(6), Integer), CType(vTag(7), Integer))
            End Select
        Else
            Dim hndwinf As New hndwinwardform(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer), CType(vTag(7), Integer))
            hndwinf.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0))
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub inv_Outward_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim vTag As String() = sender.Tag.ToString.Split(CType(";", Char))
        ' Fields 4 and 7 both go to the constructor through CType, which throws on blank or
        ' non-numeric text, unlike Val.
        Dim outwdform As New outwardform(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer), CType(vTag(7), Integer))
        outwdform.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0))
        Me.Cursor = Cursors.Default
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub inv_Inward_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim vTag As String() = sender.Tag.ToString.Split(CType(";", Char))
        Dim inwdform As New inwardform(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer), CType(vTag(7), Integer))
        inwdform.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0))
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub inv_Production_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim vTag As String() = sender.Tag.ToString.Split(CType(";", Char))
        ' Only "0" and "8" in field 9 open a form; other values just reset the cursor.
        Select Case vTag(9)
            Case "0"
                Dim prodcform As New prodcform(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer), CType(vTag(7), Integer))
                prodcform.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0))
            Case "8"
                Dim frm1 As Form
                ' Open forms are matched by name in upper case. A matching window is brought
                ' forward instead of a new one being built.
                For Each frm1 In Application.OpenForms()
                    If frm1.Name.ToUpper = "PPFAB_PRODUCTION" Then
                        frm1.Activate()
                        ' Return leaves the method here, so the cursor is reset first.
                        Me.Cursor = Cursors.Default
                        Return
                    End If
                Next
                Me.Cursor = Cursors.WaitCursor
                ' This form takes only the database name. xShow receives the owner, the company ID
                ' and field 2, without the year or user IDs.
                Dim pp_production As New ppfab_production(service_fetch.GetConnectedDatabaseName)
                pp_production.xShow(Me, gblCompanyID, CType(vTag(2), Integer))
                Me.Cursor = Cursors.Default
        End Select
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub inv_Consumption_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim vTag As String() = sender.Tag.ToString.Split(CType(";", Char))
        Dim consumform As New consumform(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer), CType(vTag(7), Integer))
        consumform.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0))
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub inv_Transfer_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim vTag As String() = sender.Tag.ToString.Split(CType(";", Char))
        ' Only "TP" reacts, with a message box; other values leave just the cursor reset.
        Select Case vTag(5)
            Case "TP"
                MessageBox.Show("Load DLL here...")
            Case "TS"
        End Select
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub inv_CuttingCard_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim vTag As String() = sender.Tag.ToString.Split(CType(";", Char))
        ' Val turns field 6 into a number, so "1" and "1.0" both pick xtraCutting. It is built
        ' without the owner form and with a fixed 0 as its last constructor argument, and receives
        ' Me through xShow instead. Otherwise cutingrepoform gets fields 4 and 7 like the other
        ' forms.
        If Val(vTag(6)) = 1 Then
            Dim intfrm As New GARRETRA.Inventories.xtraCutting(service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, 0)
            intfrm.xShow(Me, vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0))
        Else
            Dim intfrm As New cutingrepoform(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CType(vTag(4), Integer), CType(vTag(7), Integer))
            intfrm.ShowMeNow(vTag(3), CType(vTag(1), Integer), CType(vTag(2), Integer), vTag(0))
        End If
        Me.Cursor = Cursors.Default
    End Sub
#End Region

End Class
