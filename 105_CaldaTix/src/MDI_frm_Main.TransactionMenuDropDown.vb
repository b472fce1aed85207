' Rebuilds the transaction dropdown menus of the main MDI form from the rows of a menu master
' table. The method first runs the other submenu builders and empties twelve transaction
' dropdowns. Unless the connected database is "defaultsas", it then fetches the menu rows and,
' when the NFTC check passes, puts an import entry at the top of the payment dropdown. Each row
' flagged to show as a menu becomes an item in the dropdown chosen by its MenuType range. Every
' item carries a semicolon-joined Tag whose field order depends on the dropdown, and the click
' handlers read that Tag.
Option Compare Text

#Region " Imports Statements "

Imports GARRETRA.Core
Imports GARRETRA.Core.Config
Imports GARRETRA.Common
Imports DevExpress.XtraLayout

Imports System.Drawing.Drawing2D
Imports CaldaTix.RaldaDor
Imports System.Windows.Forms.VisualStyles
Imports GARRETRA.Listers.Product

Imports System.Security.Cryptography


Imports GARRETRA.Masters.Menus


#End Region

Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

#Region " Menu Control "


    ''' <summary>
    ''' Can be called again to rebuild the menus, because every dropdown it fills is cleared before
    ''' any items are added.
    ''' </summary>
    Public Sub AddMenuMaster_Transaction_MenuDropDown()
        Dim ds1 As New DataSet
        Dim dt1 As New DataTable
        Dim row As DataRow

        Dim sub_Menu As String = ""
        Dim sub_Menu_ID As Integer = 0
        Dim Top_Menu_ID As Integer
        Dim tltip_help As String = ""


        ' These per-row values are overwritten on each pass of the loop; the "0" and 0 defaults
        ' only matter before the first row is read.
        Dim templateID As Integer = 0
        Dim smenuname As String = ""
        Dim seawaychal As String = "0"
        Dim sizewisechal As String = "0"
        Dim takachal As Integer = 0
        Dim refacid As Integer = 0
        Dim mtypetrn As Integer = 0
        Dim catlog As String = "0"
        Dim shortentry As String = "0"

        Dim item As ToolStripMenuItem = Nothing
        Dim item_vch As ToolStripMenuItem = Nothing
        Dim item2 As ToolStripMenuItem = Nothing
        Dim item3 As ToolStripMenuItem = Nothing
        Dim item4 As ToolStripMenuItem = Nothing
        Dim item5 As ToolStripMenuItem = Nothing
        Dim item6 As ToolStripMenuItem = Nothing
        Dim item7 As ToolStripMenuItem = Nothing
        Dim item8 As ToolStripMenuItem = Nothing
        Dim item9 As ToolStripMenuItem = Nothing
        Dim item10 As ToolStripMenuItem = Nothing
        Dim item12 As ToolStripMenuItem = Nothing


        Dim com1 As comfunc
        Dim item_sep As ToolStripSeparator


        Try

            com1 = New comfunc

            ' Both builders run before the clearing and before the database check, so they run
            ' even when the method exits early.
            AddWinXtraSubMenus()
            AddWinXtraSchoolSubMenus()

            ' Clearing happens before the "defaultsas" check, so with that database the twelve
            ' dropdowns are left empty.
            Purchase_Trns.DropDown.Items.Clear()
            Sales_Trns.DropDown.Items.Clear()
            Receipt_Trans.DropDown.Items.Clear()
            Payment_Trans.DropDown.Items.Clear()
            Journal_trans.DropDown.Items.Clear()
            PurchaseReturn_trans.DropDown.Items.Clear()
            SalesReturn_trans.DropDown.Items.Clear()
            DebitNote_trans.DropDown.Items.Clear()
            CreditNote_Trans.DropDown.Items.Clear()
            PurchaseOrderTS.DropDown.Items.Clear()
            SaleOrderTS.DropDown.Items.Clear()
            pckslipmnu.DropDown.Items.Clear()

            ' Option Compare Text already makes this comparison case-insensitive, so "DefaultSAS"
            ' matches as well. The early exit skips InfoPanel.RefreshMenus, but the Finally block
            ' still disposes the data objects.
            If InitializeApp.service_fetch.GetConnectedDatabaseName.ToUpper = "defaultsas".ToUpper Then
                Exit Sub
            End If

            ' Only the first table of the returned set is read; a set with no tables throws here
            ' and ends in the Catch block.
            ds1 = InitializeApp.service_fetch.GetMenuMaster(0, InitializeApp.mysql_conn)
            dt1 = ds1.Tables(0)


            If com1.IsNFTCEnabled(InitializeApp.mysql_conn) Then


                ' This entry is added before any database rows, so it is always first in the
                ' payment dropdown, and it shares the same click handler as the row-based payment
                ' items.
                item2 = Payment_Trans.DropDownItems.Add("Import Payments - NITC", Nothing, AddressOf PaymentDropDownMenu)

                item2.Name = "imppayxl"
                ' The concatenation yields ";0;0;;0;99". Split on ";", that gives six fields with
                ' 99 in the sixth slot, where the row-based payment items keep shortentry.
                item2.Tag = ";" & 0 & ";" & 0 & ";" & ";" & 0 & ";" & 99


                ' Passing "-" as the text makes the item collection create a ToolStripSeparator,
                ' which divides the import entry from the rows added below.
                item_sep = Payment_Trans.DropDownItems.Add("-", Nothing, AddressOf PaymentDropDownMenu)

            End If

            If dt1.Rows.Count > 0 Then


                For Each row In dt1.Rows

                    ' Integer.Parse throws on an empty or non-numeric value, which aborts the
                    ' whole loop through the Catch block and leaves the dropdowns partly filled.
                    Top_Menu_ID = Integer.Parse(row("MenuType").ToString)
                    sub_Menu = row("MenuDesc").ToString
                    sub_Menu_ID = Integer.Parse(row("AcTrnasID").ToString)
                    templateID = Integer.Parse(row("TemplateID").ToString)
                    smenuname = row("AcName").ToString
                    shortentry = row("shortentry").ToString
                    sizewisechal = row("designwise").ToString
                    takachal = row("taka_wise").ToString
                    refacid = row("ref_account")
                    ' Val reads only leading digits and gives 0 for text that does not start with
                    ' a number, so these three fields do not throw on such text; for example,
                    ' Val("12ab") gives 12, stored as "12".
                    mtypetrn = Val(row("mtype").ToString)
                    seawaychal = Val(row("ewaygen")).ToString
                    catlog = Val(row("catlgorder")).ToString


                    ' A tooltip that is blank or only whitespace becomes empty, so the
                    ' case-specific default text is used below; otherwise it is proper-cased, so
                    ' "cash sale entry" becomes "Cash Sale Entry".
                    tltip_help = IIf(row("tultip").ToString.Trim.Length = 0, "", StrConv(row("tultip").ToString, VbStrConv.ProperCase)).ToString

                    'menu master display

                    If row("ShowAsMenu").ToString = "1" Then

                        ' Each range sends the row to one dropdown. A MenuType outside every
                        ' range, such as 600, 700, 800, 900 or 1000, is read but adds no item;
                        ' -100 is treated as a purchase row.
                        Select Case Top_Menu_ID

                            Case 100 To 199, -100

                                ' The leading "&" makes the first letter of the caption its
                                ' keyboard mnemonic.
                                item = Purchase_Trns.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf PurchaseDropDownMenu)
                                If tltip_help.Length = 0 Then
                                    item.ToolTipText = " Creates/Edits Purchase Bill of " & StrConv(sub_Menu, VbStrConv.ProperCase) & " "
                                Else
                                    item.ToolTipText = tltip_help
                                End If
                                ' The MouseDown handler is attached to every category except
                                ' payment, receipt and journal, whose items respond only to
                                ' clicks.
                                AddHandler item.MouseDown, AddressOf ActivateMenuProperty
                                ' Purchase Tag has seven fields; for example, name "ABC", id 5,
                                ' type 101, desc "cash", template 2, shortentry "0", ref 10 gives
                                ' "ABC;5;101;cash;2;0;10". A ";" inside any value would shift
                                ' every later field.
                                item.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & shortentry & ";" & refacid

                            Case 200 To 299

                                item_vch = Sales_Trns.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf SelesDropDownMenu)
                                If tltip_help.Length = 0 Then
                                    item_vch.ToolTipText = " Creates/Edits Sale Bill of " & StrConv(sub_Menu, VbStrConv.ProperCase) & " "
                                Else
                                    item_vch.ToolTipText = tltip_help
                                End If
                                AddHandler item_vch.MouseDown, AddressOf ActivateMenuProperty
                                ' Sales Tag has ten fields. The ref account sits at index 7 here
                                ' but at index 6 in the purchase Tag, so a field's index depends
                                ' on the dropdown.
                                item_vch.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & shortentry & ";" & sizewisechal & ";" & refacid & ";" & mtypetrn & ";" & seawaychal

                            Case 300 To 399

                                item2 = Payment_Trans.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf Me.PaymentDropDownMenu)
                                If tltip_help.Length = 0 Then
                                    item2.ToolTipText = " Creates Payment Slip of " & StrConv(sub_Menu, VbStrConv.ProperCase) & " "
                                Else
                                    item2.ToolTipText = tltip_help
                                End If
                                ' Payment, receipt, journal, sales return and debit note items all
                                ' use this six-field layout ending at shortentry.
                                item2.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & shortentry

                            Case 400 To 499

                                item3 = Receipt_Trans.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf Me.RecceiptsDropDownMenu)
                                If tltip_help.Length = 0 Then
                                    item3.ToolTipText = " Creates Receipt Slip of " & StrConv(sub_Menu, VbStrConv.ProperCase) & " "
                                Else
                                    item3.ToolTipText = tltip_help
                                End If
                                item3.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & shortentry

                            Case 500 To 599

                                item4 = Journal_trans.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf Me.JournalDropDownMenu)
                                If tltip_help.Length = 0 Then
                                    item4.ToolTipText = " Creates Journal Slip "
                                Else
                                    item4.ToolTipText = tltip_help
                                End If
                                item4.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & shortentry

                            Case 601 To 699

                                item5 = PurchaseReturn_trans.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf Me.PurchaseRetrunDropDownMenu)
                                If tltip_help.Length = 0 Then
                                    item5.ToolTipText = " Creates Purchase Return Entry of " & StrConv(sub_Menu, VbStrConv.ProperCase) & " "
                                Else
                                    item5.ToolTipText = tltip_help
                                End If
                                AddHandler item5.MouseDown, AddressOf ActivateMenuProperty
                                ' Purchase return Tag has nine fields and is the only layout that
                                ' carries the taka value, in the last slot.
                                item5.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & shortentry & ";" & sizewisechal & ";" & refacid & ";" & takachal

                            Case 701 To 799

                                item6 = SalesReturn_trans.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf Me.SalesRetrunDropDownMenu)
                                If tltip_help.Length = 0 Then
                                    item6.ToolTipText = " Creates Sale Return Entry of " & StrConv(sub_Menu, VbStrConv.ProperCase) & " "
                                Else
                                    item6.ToolTipText = tltip_help
                                End If
                                AddHandler item6.MouseDown, AddressOf ActivateMenuProperty
                                item6.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & shortentry

                            Case 801 To 899

                                item7 = DebitNote_trans.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf Me.DebitNoteDropDownMenu)
                                If tltip_help.Length = 0 Then
                                    item7.ToolTipText = " Creates/Edits Debit Note of " & StrConv(sub_Menu, VbStrConv.ProperCase) & " "
                                Else
                                    item7.ToolTipText = tltip_help
                                End If
                                AddHandler item7.MouseDown, AddressOf ActivateMenuProperty
                                item7.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & shortentry

                            Case 901 To 999

                                item8 = CreditNote_Trans.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf Me.creditNoteDropDownMenu)
                                If tltip_help.Length = 0 Then
                                    item8.ToolTipText = " Creates/Edits Credit Note of " & StrConv(sub_Menu, VbStrConv.ProperCase) & " "
                                Else
                                    item8.ToolTipText = tltip_help
                                End If
                                AddHandler item8.MouseDown, AddressOf ActivateMenuProperty
                                ' Credit note Tag uses the same eight-field layout as the packing
                                ' slip items, with the ref account last.
                                item8.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & shortentry & ";" & sizewisechal & ";" & refacid

                            Case 100001 To 100099
                                item9 = PurchaseOrderTS.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf Me.PurchaseOrderDropDownMenu)
                                If tltip_help.Length = 0 Then
                                    item9.ToolTipText = " Creates Purchase Order of " & StrConv(sub_Menu, VbStrConv.ProperCase) & " "
                                Else
                                    item9.ToolTipText = tltip_help
                                End If
                                AddHandler item9.MouseDown, AddressOf ActivateMenuProperty
                                ' Purchase order Tag has no shortentry field, so the ref account
                                ' moves up to index 5.
                                item9.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & refacid

                            Case 200001 To 200099
                                item10 = SaleOrderTS.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf Me.SalesOrderDropDownMenu)
                                If tltip_help.Length = 0 Then
                                    item10.ToolTipText = " Creates Sales Order of " & StrConv(sub_Menu, VbStrConv.ProperCase) & " "
                                Else
                                    item10.ToolTipText = tltip_help
                                End If
                                AddHandler item10.MouseDown, AddressOf ActivateMenuProperty
                                ' Sales order Tag ends with the catalogue value at index 7, in the
                                ' place other layouts use for the ref account.
                                item10.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & shortentry & ";" & sizewisechal & ";" & catlog

                            Case 2000001 To 20000099
                                ' Rows whose MenuType falls between 2000001 and 20000099, as
                                ' written in the Case, become packing slip items.
                                item12 = pckslipmnu.DropDownItems.Add("&" & StrConv(sub_Menu, VbStrConv.ProperCase), Nothing, AddressOf Me.PackingSlipDropDownMenu)

                                If tltip_help.Length = 0 Then
                                    item12.ToolTipText = " Creates Packing Slip of " & StrConv(sub_Menu, VbStrConv.ProperCase) & " "
                                Else
                                    item12.ToolTipText = tltip_help
                                End If
                                AddHandler item12.MouseDown, AddressOf ActivateMenuProperty
                                item12.Tag = smenuname & ";" & sub_Menu_ID & ";" & Top_Menu_ID & ";" & sub_Menu & ";" & templateID & ";" & shortentry & ";" & sizewisechal & ";" & refacid
                        End Select


                    End If

                Next
            End If


            ' Runs only after the loop finishes without error; both the early exit and any
            ' exception skip this refresh.
            InfoPanel.RefreshMenus()

        Catch ex As Exception
            ' The error is reported with the method name and not rethrown, so the caller continues
            ' with whatever menu items were already added.
            Exceptions(ex.Message, "AddMenuMaster_Transaction_MenuDropDown")
        Finally
            com1 = Nothing
            ' dt1 refers to the first table of ds1 by this point, so both disposals act on objects
            ' from the same fetched set.
            ds1.Dispose()
            dt1.Dispose()
            row = Nothing
        End Try


    End Sub

#End Region
End Class
