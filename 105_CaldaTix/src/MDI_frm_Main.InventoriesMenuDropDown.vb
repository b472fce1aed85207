' Rebuilds the Inventories submenus from the menu-master rows returned for the connected database,
' and opens purchase forms from a menu item's Tag. AddMenuMaster_Inventories_MenuDropDown clears
' twelve dropdowns, then turns each row with ShowAsMenu "1" into an item under the parent named in
' ParantMenu. Each item gets a click handler, a MouseDown handler (ActivateMenuProperty) and a
' semicolon-separated Tag carrying the row's fields. PurchaseDropDownMenu splits such a Tag and
' chooses a form by field 5. Option Compare Text makes the string comparisons and Select Case
' matches in this file case-insensitive.
Option Compare Text

Imports System.Drawing.Printing
Imports System.Math
Imports GARRETRA.Enums

Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

#Region "Master Add Menu Property"
    ''' <summary>
    ''' Fills the inventory dropdowns from the Inventories menu master. The field order in each Tag
    ''' differs by parent and trans_type, so any handler that splits a Tag must use the layout built
    ''' for its own parent.
    ''' </summary>
    Public Sub AddMenuMaster_Inventories_MenuDropDown()
        Dim Tooltiptext As String = ""
        Dim dsMenuMaster As New DataSet
        Dim Dt_menu As New DataTable
        Dim drMMrow As DataRow
        Dim menu_type As Integer = 0
        Dim MenuDesc As String = ""
        Dim menuactiontrg As Integer = 0
        Dim tempindx As Integer = 0
        Dim Acname As String = ""
        Dim ref_acname As Integer = 0
        ' These Objects only ever hold strings here, and are concatenated into Tags through
        ' ToString.
        Dim pmtshort As Object
        Dim mtype As Object
        Dim out_After_purch, designwise As Object
        ' The value is assigned from a string through implicit conversion, so non-numeric text
        ' throws and ends in the Catch block.
        Dim entryShortstyle As Integer = 0
        Dim print_at_once As Integer = 0

        ' These variables are reused for every row and keep only the latest item; earlier items
        ' stay in their parent's DropDownItems.
        Dim MasterMenuItems_1, MasterMenuItems_2 As ToolStripMenuItem
        Dim MasterMenuItems_3, MasterMenuItems_4 As ToolStripMenuItem
        Dim MasterMenuItems_5, MasterMenuItems_6 As ToolStripMenuItem
        Dim MasterMenuItems_7, MasterMenuItems_8 As ToolStripMenuItem
        Dim MasterMenuItems_9, MasterMenuItems_10, MasterMenuItems_11 As ToolStripMenuItem
        Dim MasterMenuItems_12 As ToolStripMenuItem

        Try

            'Inventories
            tsm_inv_Purchase.DropDownItems.Clear() : tsm_inv_Sales.DropDownItems.Clear()
            ' Clearing every dropdown first lets this method run again without duplicating items,
            ' and leaves the menus empty if it exits early or fails.
            inv_mill_out_TS.DropDownItems.Clear() : inv_mill_in_TS.DropDownItems.Clear()
            inv_handwork_out_TS.DropDownItems.Clear() : inv_handwork_in_TS.DropDownItems.Clear()
            tsm_inv_Inward.DropDownItems.Clear() : tsm_inv_Outward.DropDownItems.Clear()
            tsm_inv_Production.DropDownItems.Clear() : tsm_inv_Consumption.DropDownItems.Clear()
            tsm_inv_Transfer.DropDownItems.Clear() : tsm_inv_cutingcrd.DropDownItems.Clear()

            ' For the database named defaultsas, the menus stay cleared and nothing is fetched;
            ' Exit Sub still runs the Finally block.
            If InitializeApp.service_fetch.GetConnectedDatabaseName.ToUpper = "defaultsas".ToUpper Then
                Exit Sub
            End If

            ' Tables(0) throws if the fetch returns no tables, and the Catch block handles it.
            dsMenuMaster = InitializeApp.service_fetch.GetMenuMaster(RaldaDor.Services.Fetch.MenuForEnum.Inventories, InitializeApp.mysql_conn)
            Dt_menu = dsMenuMaster.Tables(0)

            ' An empty table adds no items, leaving every inventory dropdown empty.
            If Dt_menu.Rows.Count > 0 Then
                For Each drMMrow In Dt_menu.Rows
                    ' Integer.Parse throws on empty or non-numeric text, which stops the loop;
                    ' items already added from earlier rows remain.
                    menu_type = Integer.Parse(drMMrow("MenuType").ToString)
                    MenuDesc = drMMrow("MenuDesc").ToString
                    menuactiontrg = Integer.Parse(drMMrow("AcTrnasID").ToString)
                    tempindx = Integer.Parse(drMMrow("TemplateID").ToString)
                    Acname = drMMrow("AcName").ToString
                    ' This is an implicit conversion from the column value, so a DBNull or
                    ' non-numeric value throws here.
                    ref_acname = drMMrow("ref_account")
                    pmtshort = drMMrow("taka_wise").ToString
                    out_After_purch = drMMrow("out_after_purch").ToString
                    designwise = drMMrow("designwise").ToString
                    ' Val reads leading digits and returns a Double, e.g. "12abc" gives 12 and ""
                    ' gives 0, so mtype never throws.
                    mtype = Val(drMMrow("mtype").ToString)
                    entryShortstyle = drMMrow("shortentry").ToString
                    ' The Double from Val is rounded to an Integer; "1" gives 1.
                    print_at_once = Val(drMMrow("chkacp").ToString)

                    ' A blank or whitespace-only tultip becomes an empty tooltip; other text is
                    ' proper-cased, so "sales entry" shows as "Sales Entry".
                    Tooltiptext = IIf(drMMrow("tultip").ToString.Trim.Length = 0, "", StrConv(drMMrow("tultip").ToString, VbStrConv.ProperCase)).ToString
                    ' Rows with any ShowAsMenu value other than "1" add nothing.
                    If drMMrow("ShowAsMenu").ToString = "1" Then
                        ' A ParantMenu value matching none of these cases is skipped without a
                        ' message.
                        Select Case drMMrow("ParantMenu").ToString.ToUpper
                            Case "Purchase".ToUpper
                                ' Under Purchase, only Inward rows add an item; rows with any
                                ' other trans_type add nothing.
                                Select Case drMMrow("trans_type").ToString.ToUpper
                                    Case "Inward".ToUpper
                                        ' The leading "&" makes the first letter of the
                                        ' proper-cased description the keyboard access key, while
                                        ' the Tag keeps MenuDesc unchanged.
                                        MasterMenuItems_1 = Me.tsm_inv_Purchase.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Purchase_DropDown)
                                        MasterMenuItems_1.ToolTipText = Tooltiptext
                                        ' This Purchase layout has no marker field, so index 5 is
                                        ' taka_wise, 6 ref_account and 7 out_after_purch; other
                                        ' parents put a marker at index 5 and shift these fields
                                        ' by one.
                                        MasterMenuItems_1.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";" & pmtshort.ToString & ";" & ref_acname & ";" & out_After_purch.ToString
                                        AddHandler MasterMenuItems_1.MouseDown, AddressOf ActivateMenuProperty
                                End Select
                            ' Both branches below build the same item and Tag, so a Sale Challan
                            ' row adds an item whatever its trans_type.
                            Case "Sale Challan".ToUpper
                                Select Case drMMrow("trans_type").ToString.ToUpper
                                    Case "outward".ToUpper
                                        MasterMenuItems_2 = Me.tsm_inv_Sales.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Sale_DropDown)
                                        MasterMenuItems_2.ToolTipText = Tooltiptext
                                        ' Layout: marker "@S" at 5, taka_wise 6, ref_account 7,
                                        ' designwise 8, mtype 9; mtype concatenates as a whole
                                        ' number, e.g. "2".
                                        MasterMenuItems_2.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";@S;" & pmtshort.ToString & ";" & ref_acname & ";" & designwise.ToString & ";" & mtype
                                    Case Else
                                        MasterMenuItems_2 = Me.tsm_inv_Sales.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Sale_DropDown)
                                        MasterMenuItems_2.ToolTipText = Tooltiptext
                                        MasterMenuItems_2.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";@S;" & pmtshort.ToString & ";" & ref_acname & ";" & designwise.ToString & ";" & mtype
                                End Select
                                ' The MouseDown handler is attached once per item, after the
                                ' trans_type branch.
                                AddHandler MasterMenuItems_2.MouseDown, AddressOf ActivateMenuProperty
                            ' From here on the item is added before trans_type is checked, so a
                            ' row whose trans_type is neither Inward nor outward still adds an
                            ' item with no Tag.
                            Case "Mill Outward".ToUpper
                                MasterMenuItems_3 = Me.inv_mill_out_TS.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Mill_out_DropDown)
                                MasterMenuItems_3.ToolTipText = Tooltiptext
                                Select Case drMMrow("trans_type").ToString.ToUpper
                                    Case "Inward".ToUpper
                                        ' "#P" marks Inward and "#S" outward at index 5; only the
                                        ' outward layout adds print_at_once at index 10.
                                        MasterMenuItems_3.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#P;" & pmtshort.ToString & ";" & ref_acname & ";" & mtype
                                    Case "outward".ToUpper
                                        MasterMenuItems_3.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#S;" & pmtshort.ToString & ";" & ref_acname & ";" & mtype & ";" & print_at_once
                                End Select
                                AddHandler MasterMenuItems_3.MouseDown, AddressOf ActivateMenuProperty
                            Case "Mill Inward".ToUpper
                                MasterMenuItems_4 = Me.inv_mill_in_TS.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Mill_in_DropDown)
                                MasterMenuItems_4.ToolTipText = Tooltiptext
                                Select Case drMMrow("trans_type").ToString.ToUpper
                                    Case "Inward".ToUpper
                                        ' The literal "0" occupies index 8, pushing mtype to 9 for
                                        ' Inward, while the outward layout has mtype at 8.
                                        MasterMenuItems_4.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#P;" & pmtshort.ToString & ";" & ref_acname & ";0" & ";" & mtype
                                    Case "outward".ToUpper
                                        MasterMenuItems_4.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#S;" & pmtshort.ToString & ";" & ref_acname & ";" & mtype
                                End Select
                                AddHandler MasterMenuItems_4.MouseDown, AddressOf ActivateMenuProperty
                            Case "Handwork Outward".ToUpper
                                MasterMenuItems_5 = Me.inv_handwork_out_TS.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Handwork_out_DropDown)
                                MasterMenuItems_5.ToolTipText = Tooltiptext
                                Select Case drMMrow("trans_type").ToString.ToUpper
                                    Case "Inward".ToUpper
                                        ' Inward ends with designwise at 8; outward also appends
                                        ' mtype at 9.
                                        MasterMenuItems_5.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#P;" & pmtshort.ToString & ";" & ref_acname & ";" & designwise.ToString
                                    Case "outward".ToUpper
                                        MasterMenuItems_5.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#S;" & pmtshort.ToString & ";" & ref_acname & ";" & designwise.ToString & ";" & mtype
                                End Select
                                AddHandler MasterMenuItems_5.MouseDown, AddressOf ActivateMenuProperty
                            Case "Handwork Inward".ToUpper
                                MasterMenuItems_6 = Me.inv_handwork_in_TS.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Handwork_in_DropDown)
                                MasterMenuItems_6.ToolTipText = Tooltiptext
                                Select Case drMMrow("trans_type").ToString.ToUpper
                                    Case "Inward".ToUpper
                                        ' Inward appends a literal "1" at index 8; outward stops
                                        ' at ref_account, index 7.
                                        MasterMenuItems_6.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#P;" & pmtshort.ToString & ";" & ref_acname & ";1"
                                    Case "outward".ToUpper
                                        MasterMenuItems_6.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#S;" & pmtshort.ToString & ";" & ref_acname
                                End Select
                                AddHandler MasterMenuItems_6.MouseDown, AddressOf ActivateMenuProperty
                            ' Outward and Inward parents use the same two layouts as Handwork
                            ' Inward.
                            Case "Outward".ToUpper
                                MasterMenuItems_8 = Me.tsm_inv_Outward.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Outward_DropDown)
                                MasterMenuItems_8.ToolTipText = Tooltiptext
                                Select Case drMMrow("trans_type").ToString.ToUpper
                                    Case "Inward".ToUpper
                                        MasterMenuItems_8.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#P;" & pmtshort.ToString & ";" & ref_acname & ";1"
                                    Case "outward".ToUpper
                                        MasterMenuItems_8.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#S;" & pmtshort.ToString & ";" & ref_acname
                                End Select
                                AddHandler MasterMenuItems_8.MouseDown, AddressOf ActivateMenuProperty
                            Case "Inward".ToUpper
                                MasterMenuItems_7 = Me.tsm_inv_Inward.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Inward_DropDown)
                                MasterMenuItems_7.ToolTipText = Tooltiptext
                                Select Case drMMrow("trans_type").ToString.ToUpper
                                    Case "Inward".ToUpper
                                        MasterMenuItems_7.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#P;" & pmtshort.ToString & ";" & ref_acname & ";1"
                                    Case "outward".ToUpper
                                        MasterMenuItems_7.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";#S;" & pmtshort.ToString & ";" & ref_acname
                                End Select
                                AddHandler MasterMenuItems_7.MouseDown, AddressOf ActivateMenuProperty
                            ' Production ignores trans_type and always uses "@S"; it adds the
                            ' shortentry value at index 9 after designwise at 8.
                            Case "Production".ToUpper
                                MasterMenuItems_9 = Me.tsm_inv_Production.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Production_DropDown)
                                MasterMenuItems_9.ToolTipText = Tooltiptext
                                MasterMenuItems_9.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";@S;" & pmtshort.ToString & ";" & ref_acname & ";" & designwise.ToString & ";" & entryShortstyle.ToString
                                AddHandler MasterMenuItems_9.MouseDown, AddressOf ActivateMenuProperty
                            ' Consumption matches the Production layout but ends at designwise,
                            ' index 8.
                            Case "Consumption".ToUpper
                                MasterMenuItems_10 = Me.tsm_inv_Consumption.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Consumption_DropDown)
                                MasterMenuItems_10.ToolTipText = Tooltiptext
                                MasterMenuItems_10.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";@S;" & pmtshort.ToString & ";" & ref_acname & ";" & designwise.ToString
                                AddHandler MasterMenuItems_10.MouseDown, AddressOf ActivateMenuProperty
                            ' Transfer marks index 5 with "TP" for Inward and "TS" for outward
                            ' instead of "#P" and "#S".
                            Case "Transfer".ToUpper
                                MasterMenuItems_11 = Me.tsm_inv_Transfer.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_Transfer_DropDown)
                                MasterMenuItems_11.ToolTipText = Tooltiptext
                                Select Case drMMrow("trans_type").ToString.ToUpper
                                    Case "Inward".ToUpper
                                        MasterMenuItems_11.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";TP;" & pmtshort.ToString & ";" & ref_acname & ";1"
                                    Case "outward".ToUpper
                                        MasterMenuItems_11.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";TS;" & pmtshort.ToString & ";" & ref_acname
                                End Select
                                AddHandler MasterMenuItems_11.MouseDown, AddressOf ActivateMenuProperty
                            ' Cutting Challan ignores trans_type and always uses the "TS" marker,
                            ' ending at ref_account.
                            Case "Cutting Challan".ToUpper
                                MasterMenuItems_12 = Me.tsm_inv_cutingcrd.DropDownItems.Add("&" & StrConv(MenuDesc, VbStrConv.ProperCase), Nothing, AddressOf inv_CuttingCard_DropDown)
                                MasterMenuItems_12.ToolTipText = Tooltiptext
                                MasterMenuItems_12.Tag = Acname & ";" & menuactiontrg & ";" & menu_type & ";" & MenuDesc & ";" & tempindx & ";TS;" & pmtshort.ToString & ";" & ref_acname
                                AddHandler MasterMenuItems_12.MouseDown, AddressOf ActivateMenuProperty
                        End Select
                    End If
                Next
            End If

        Catch ex As Exception
            ' The error is reported and not rethrown, so callers continue with whatever items were
            ' added before the failure.
            Call Exceptions(ex.Message, "AddMenuMaster_Inventories_MenuDropDown")
        Finally
            ' On the early exit this disposes the empty DataSet and DataTable created at
            ' declaration; otherwise it disposes the fetched ones.
            dsMenuMaster.Dispose()
            Dt_menu.Dispose()
            drMMrow = Nothing
        End Try


    End Sub
#End Region

    ''' <summary>
    ''' Opens a purchase form from the sender's Tag, read late-bound. For a Purchase-layout Tag,
    ''' index 5 is taka_wise. The Tag needs at least six fields, and seven for case "0".
    ''' </summary>
    Public Sub PurchaseDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        ' Example: Tag "X;12;3;Cloth In;4;0;7;1" splits into eight fields; field 5 is "0", so
        ' purchasefrm gets template "4" and ref "7", then ShowMeNow("Cloth In", "12", "3", "X").
        Dim ActionTrgArr As String() = sender.Tag.ToString.Split(New Char() {CType(";", Char)})
        Select Case ActionTrgArr(5)
            Case "0" 'Cloth Inward
                Dim cm As New GARRETRA.Purchases.purchasefrm(Me, InitializeApp.service_fetch.GetConnectedDatabaseName, InitializeApp.gblCompanyID, InitializeApp.gblACYear, InitializeApp.gblUserID, ActionTrgArr(4), ActionTrgArr(6))
                cm.ShowMeNow(ActionTrgArr(3), ActionTrgArr(1), ActionTrgArr(2), ActionTrgArr(0))
            ' This form uses only the account, action id and menu type fields, indices 0 to 2.
            Case "1" 'Accessionary Inward
                Dim cm As New GARRETRA.Purchases.PurchaseShort(Me, InitializeApp.service_fetch.GetConnectedDatabaseName, InitializeApp.gblCompanyID, InitializeApp.gblACYear, InitializeApp.gblUserID)
                cm.ShowMeNow(ActionTrgArr(2), ActionTrgArr(0), ActionTrgArr(1))
            Case "2" 'Mill Inward
                ' The template id from index 4 goes to the constructor, and the trailing 0 is
                ' passed as the last ShowMeNow argument.
                Dim obj As New GARRETRA.AO.mpform(InitializeApp.service_fetch.GetConnectedDatabaseName, InitializeApp.gblCompanyID, InitializeApp.gblACYear, InitializeApp.gblUserID, ActionTrgArr(4))
                obj.ShowMeNow(Me, ActionTrgArr(2), ActionTrgArr(3), ActionTrgArr(0), ActionTrgArr(1), 0)
            Case "3" 'Retails Purchase

                ' The retail form takes the template id in its constructor and is opened through
                ' XShow with the owner form first.
                Dim cm As New GARRETRA.Retail.Purchasefrm(InitializeApp.service_fetch.GetConnectedDatabaseName, InitializeApp.gblCompanyID, InitializeApp.gblACYear, InitializeApp.gblUserID, ActionTrgArr(4))
                cm.XShow(Me, ActionTrgArr(3), ActionTrgArr(1), ActionTrgArr(2), ActionTrgArr(0))
            Case "4" 'Grig & Marking Purchase
                ' The same form as case "0", but with 0 in place of the ref_account field at index
                ' 6.
                Dim cm As New GARRETRA.Purchases.purchasefrm(Me, InitializeApp.service_fetch.GetConnectedDatabaseName, InitializeApp.gblCompanyID, InitializeApp.gblACYear, InitializeApp.gblUserID, ActionTrgArr(4), 0)
                cm.ShowMeNow(ActionTrgArr(3), ActionTrgArr(1), ActionTrgArr(2), ActionTrgArr(0))
            Case Else
                ' Any other field-5 value, or a Tag with a different layout, shows this message
                ' and opens no form.
                MessageBox.Show("Check the Menu Master entries of this Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select
        ' The cursor is reset only after the chosen form's show call returns.
        Me.Cursor = Cursors.Default
    End Sub
    
End Class
