' Drives the catalogue filter, the grid's design drop-down, barcode printing, carton lookups and
' the challan lock check for the sale challan form. Choosing a catalogue type reloads the
' catalogue list and rebuilds the design list. Pressing Enter resolves the chosen catalogue into
' CategoryComboBox.Tag, and that value decides which designs are offered. Carton helpers read and
' write ctrans against the CARTNO cell of flx_Entry, treating menu type 2101 records as carton
' stock. The methods share conn, APP_OPTIONS and txt_Bill.Tag as the saved bill id, and report
' errors in message boxes instead of rethrowing.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common.frmMainInterface
Imports GARRETRA.Options.Interface.OptionsHelper

Partial Public Class SaleChallanForm
    Inherits Form

#Region " Catlog "

    ''' <summary>
    ''' Fills CategoryComboBox with the catalogues of the type in cmbCat_Type, and only when
    ''' catalogues are enabled in the options. A blank entry with id 0 is placed first and selected,
    ''' so after every reload "no catalogue" is the default.
    ''' </summary>
    Private Sub LoadCatlog()

        Dim dtagent As New DataTable
        Dim strQuery As String = ""

        Try
            If IsNothing(APP_OPTIONS) Then Exit Sub

            If APP_OPTIONS.CO_SALE_ENBL_CATLOG = "1" Then
                '-----------------Party Detail------------------------
                strQuery = "SELECT CAT,TrnasID FROM CATLOG WHERE (CATYPE='" & MySqlHelper.EscapeString(cmbCat_Type.Text) & "') ORDER BY CAT;"
                dtagent = Services.ExecuteQuery(strQuery, conn).Tables(0)
                With CategoryComboBox
                    .BeginUpdate()
                    .Items.Clear()

                    '------------ Add blank
                    .Items.Add(New ItemData2("", 0))

                    For Each dr As DataRow In dtagent.Rows
                        ' Each item holds the catalogue name for display and its TrnasID, which
                        ' LoadCatalogItems later reads back through the b field.
                        .Items.Add(New ItemData2(dr("CAT"), dr("TrnasID")))
                    Next
                    .EndUpdate()
                    .SelectedIndex = 0
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadCatlog")
        Finally
            ' dtagent is created before the Try so that Finally can dispose it even when the query
            ' throws.
            dtagent.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Acts on Enter in either combo: when a catalogue type is typed, the current catalogue choice
    ''' is applied, then focus moves on by tab and FocusToColumn. Other keys pass through unchanged.
    ''' </summary>
    Private Sub cmbCat_Type_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CategoryComboBox.KeyPress, cmbCat_Type.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If cmbCat_Type.Text.Trim.Length > 0 Then
                LoadCatalogItems()
            End If
            SendKeys.Send("{TAB}")
            FocusToColumn()
        End If
    End Sub
    ''' <summary>
    ''' Turns the selected catalogue into its id in CategoryComboBox.Tag and acts on it. Id 0 (the
    ''' blank entry, or no selection) restores the full design list; any other id calls
    ''' LoadCatalogueDesigngs. For example, a catalogue with TrnasID 7 sets Tag to 7.
    ''' </summary>
    Private Sub LoadCatalogItems()
        Dim val As ItemData2

        If CategoryComboBox.SelectedIndex < 0 Then
            CategoryComboBox.Tag = 0
        Else
            val = CategoryComboBox.Items(CategoryComboBox.SelectedIndex)
            CategoryComboBox.Tag = val.b
        End If

        If CategoryComboBox.Tag = 0 Then
            SetDesignList()
        Else
            ' A zero NET_AMOUNT loads straight away. Otherwise the user is warned that design
            ' entries exist and must confirm, with No as the default button.
            If NET_AMOUNT = 0 Then
                LoadCatalogueDesigngs()
            Else
                If MessageBox.Show("Some design entries are found as selected in this bill." & vbCrLf &
                                   "Are you sure you want to load the selected Catalogue Designs?", My.Application.Info.Title,
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    LoadCatalogueDesigngs()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' A new catalogue type makes the old catalogue choice meaningless, so the list is reloaded and
    ''' Tag reset before SetDesignList builds the type-filtered full list.
    ''' </summary>
    Private Sub cmbCat_Type_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCat_Type.SelectedIndexChanged
        LoadCatlog()
        ' SetDesignList branches on Tag, so a stale id left here would query the old catalogue's
        ' designs under the new type.
        CategoryComboBox.Tag = 0
        SetDesignList()
    End Sub
    ''' <summary>
    ''' Rebuilds the DESG column's drop-down as a pipe-separated list. The list offers an empty
    ''' first choice because sList starts with "|".
    ''' </summary>
    Private Sub SetDesignList()
        Dim sList As String = "|"
        Dim dtDesign As New DataTable
        Dim squery As String = ""

        Try
            With flx_Entry
                If IsNothing(.Cols("DESG")) Then Exit Sub

                ' The list is cleared first so that an early exit or a failed query leaves no
                ' choices rather than the previous type's list.
                .Cols("DESG").ComboList = ""

                If FindColumn("DESIGN") = 0 Then Exit Sub

                '--------------- All Designs
                If Val(CategoryComboBox.Tag) = 0 Then
                    If APP_OPTIONS.CO_SALE_ENBL_CATLOG = "1" Then
                        ' Each entry is DESIGN, followed by "-" and the item name when the linked
                        ' item has one. Design "D101" with item "Cotton" gives "D101-Cotton", and
                        ' with a blank item name just "D101".
                        squery = "SELECT CONCAT(designmaster.DESIGN,(CASE WHEN IFNULL(itemmaster.ITEMNAME,'')='' THEN '' ELSE CONCAT('-',itemmaster.ITEMNAME) END)) AS `DESIGN` " &
                                 "FROM designmaster INNER JOIN itemmaster ON (itemmaster.TRNASID=designmaster.QUALITYID) " &
                                 "WHERE (designmaster.CATTYPE='" & MySqlHelper.EscapeString(cmbCat_Type.Text) & "')ORDER BY DESIGN;"
                    Else
                        squery = "SELECT CONCAT(designmaster.DESIGN,(CASE WHEN IFNULL(itemmaster.ITEMNAME,'')='' THEN '' ELSE CONCAT('-',itemmaster.ITEMNAME) END)) AS `DESIGN` " &
                                 "FROM designmaster INNER JOIN itemmaster ON (itemmaster.TRNASID=designmaster.QUALITYID) ORDER BY DESIGN;"
                    End If
                Else
                    squery = "SELECT CONCAT(designmaster.DESIGN,(CASE WHEN IFNULL(itemmaster.ITEMNAME,'')='' THEN '' ELSE CONCAT('-',itemmaster.ITEMNAME) END)) AS `DESIGN` " &
                             "FROM CATLOG INNER JOIN catlogtrans ON (catlog.TrnasID = catlogtrans.CATID) INNER JOIN designmaster ON (catlogtrans.DISGID = designmaster.TRNASID) INNER JOIN itemmaster ON (itemmaster.TRNASID=designmaster.QUALITYID) " &
                             "WHERE (catlog.CATYPE='" & MySqlHelper.EscapeString(cmbCat_Type.Text) & "') AND (CAT='" & MySqlHelper.EscapeString(CategoryComboBox.Text) & "') ORDER BY DESIGN;"
                End If

                dtDesign = Services.ExecuteQuery(squery, conn).Tables(0)
                For Each dr As DataRow In dtDesign.Rows
                    sList = sList & dr("DESIGN") & "|"
                Next
                ' Drops the trailing pipe. With designs A and B, sList goes "|" to "|A|" to
                ' "|A|B|" and ends as "|A|B"; with no rows it ends empty.
                sList = Mid(sList, 1, sList.Length - 1)
                .Cols("DESG").ComboList = sList

            End With
        Catch ex As Exception
            MessageBox.Show("[SetDesignList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dtDesign.Dispose()
        End Try
    End Sub

#End Region

#Region " Inward/Outward "

    ''' <summary>
    ''' Reads trans_type from menumaster for the menu type and returns True only for "INWARD",
    ''' compared case-insensitively. No matching row, any other value or a query error all give
    ''' False.
    ''' </summary>
    Private Function IsMenuInward(ByVal menuType As Integer) As Boolean
        Dim ret As Boolean = False

        Dim strquery As String = ""
        Dim dt As New DataTable

        Try
            strquery = "select trans_type from menumaster where (MenuType=" & menuType & ");"
            dt = Services.ExecuteQuery(strquery, conn).Tables(0)

            If dt.Rows.Count > 0 Then
                If dt.Rows(0)("trans_type").ToString.ToUpper = "INWARD" Then
                    ret = True
                Else
                    ret = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("[GetMenuInwardOutward]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try

        Return ret
    End Function

#End Region

#Region " Print Barcode "

    ''' <summary>
    ''' Saves the grid as barcode data for the saved bill, then asks for print settings and prints
    ''' the barcode report. It stops for an unsaved bill (Tag 0), a failed save, a form with no MDI
    ''' parent or a cancelled dialog.
    ''' </summary>
    Private Sub BTN_BARCOD_Click(sender As System.Object, e As System.EventArgs) Handles BTN_BARCOD.Click
        Dim strquery As String = ""
        Dim _DataSaver As New DataSaver
        Dim TranID As Integer = Val(txt_Bill.Tag)

        Try
            If TranID = 0 Then
                Exit Sub
            End If

            If Not _DataSaver.SaveNormalBarcode(txt_Bill.Text, TranID, flx_Entry, Val(txt_Account.Tag), _CompanyID, _AcYear, conn, True, True, True) Then
                Exit Sub
            End If

            '-------------------Print Preview Dialog--------
            Dim prevw As GARRETRA.Printing.frmPreview
            Using New_Print As New GARRETRA.Printing.printddialogfrm(PRINTMODEL.BARCODE, "")
                ' The dialog and preview are shown against the MDI parent, so a form without one
                ' stops here even though the barcodes are already saved.
                If MyBase.MdiParent Is Nothing Then Exit Sub
                New_Print.ShowMeNow(MdiParent, _mnuType, _CompanyID, _AcYear, Nothing)
                If New_Print.Cancelled Then Exit Sub

                ' The dialog's choices (preview flag, layout, copies, printer) are copied onto the
                ' preview together with the transaction id before Print runs.
                prevw = New GARRETRA.Printing.frmPreview(Services.GetDBPrefix)
                prevw.CompanyID = _CompanyID
                prevw.PrintPreview = New_Print.PrintPreview
                prevw.TransactionID = TranID
                prevw.NetAmount = NET_AMOUNT
                prevw.ReportLayout = New_Print.ReportLayOut
                prevw.Copies = New_Print.Copies
                prevw.PrinterName = New_Print.PrinterName

                If prevw.Print(MdiParent, PRINTMODEL.BARCODE, PRINTOPTION.NONE, conn, Nothing, "", 0, TranID, 0, False, "btrans", False) Then

                End If
                Me.Cursor = Cursors.Default
            End Using
        Catch ex As Exception
            MessageBox.Show("[Print Barcode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            _DataSaver = Nothing
        End Try
    End Sub

#End Region

#Region "Carton Entry"
    ''' <summary>
    ''' Acts on Enter in the lot combo. When SearchColumns finds a cartno column and this is not
    ''' menu type 2101, the lot's cartons are loaded into the grid; otherwise Enter just tabs on.
    ''' </summary>
    Private Sub cmb_team_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmb_team.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If SearchColumns("cartno") Then
                If _mnuType = 2101 Then
                    SendKeys.Send("{TAB}")
                Else
                    LoadCartonOnLOT()
                End If
            Else
                SendKeys.Send("{TAB}")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the current row's carton number must be rejected: it is blank, ctrans
    ''' already holds it under another bill, or another grid row holds it. Each case shows its own
    ''' message, and a query error returns False.
    ''' </summary>
    Private Function IsCartonExist() As Boolean
        Dim ret As Boolean = False
        Dim rowidx As Integer = flx_Entry.Row
        Dim cartno As String = flx_Entry.GetDataDisplay(rowidx, "CARTNO")
        Dim BillTransId As Integer = Val(txt_Bill.Tag)
        Dim strQuery As String = ""

        Try
            If cartno.Trim.Length > 0 Then
                ' Excluding the current bill id stops a saved challan's own cartons from counting
                ' as duplicates when it is edited; for a new bill the Tag is 0.
                strQuery = "select * from ctrans where (cartno='" & MySqlHelper.EscapeString(cartno) & "') and (billtransid<>" & BillTransId & ");"

                ret = _ComnFunc.GetData(strQuery, conn, False).Rows.Count > 0
                If Not ret Then
                    ret = CheckCartonExist()
                End If

                If ret Then
                    MessageBox.Show("Carton already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                ' A blank number returns True so that callers reject it the same way as a
                ' duplicate.
                ret = True
                MessageBox.Show("Invalid Carton Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ret = False
            MessageBox.Show("[IsCartonExist]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Scans every other data row from row 1 for the same carton number, ignoring case and
    ''' surrounding spaces, and stops at the first match. For example, " c12" in row 3 matches "C12"
    ''' in row 1.
    ''' </summary>
    Private Function CheckCartonExist() As Boolean
        Dim ret As Boolean = False
        Dim rowidx As Integer = flx_Entry.Row
        Dim cartno As String = flx_Entry.GetDataDisplay(rowidx, "CARTNO")

        Try

            With flx_Entry
                For idx As Integer = 1 To .Rows.Count - 1
                    If idx <> rowidx Then
                        If .GetDataDisplay(idx, "cartno").Trim.ToUpper = cartno.Trim.ToUpper Then
                            ret = True
                            Exit For
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            ret = False
            MessageBox.Show("[CheckCartonExist]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Fills the current row from ctrans rows for this carton that have cqty 0 and whose bill
    ''' belongs to REFERENCE_ACCOUNT. Each result column the grid also has is written by name, so
    ''' with several matches the last row's values remain. When nothing matches, desc1 and ITEMCODE
    ''' are cleared.
    ''' </summary>
    Private Function LoadCartonData() As Boolean
        Dim ret As Boolean = False
        Dim rowidx As Integer = flx_Entry.Row
        Dim strQuery As String = ""
        Dim cartno As String = flx_Entry.GetDataDisplay(rowidx, "CARTNO")
        Dim dt As New DataTable

        Try
            strQuery = "select * from ctrans left join billmaster on (billmaster.trnasid=ctrans.billtransid) where (ctrans.cartno='" & MySqlHelper.EscapeString(cartno) & "') and (billmaster.mnuactransid=" & REFERENCE_ACCOUNT & ") and (ctrans.cqty=0);"
            dt = _ComnFunc.GetData(strQuery, conn, False)

            With flx_Entry
                If dt.Rows.Count > 0 Then
                    For Each dr As DataRow In dt.Rows
                        For Each drfld As DataColumn In dt.Columns
                            If SearchColumns(drfld.ColumnName) Then
                                .Item(rowidx, drfld.ColumnName) = dr(drfld.ColumnName)
                            End If
                        Next
                    Next
                Else
                    MessageBox.Show("There is no Carton stock.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    .Item(rowidx, "desc1") = ""
                    .Item(rowidx, "ITEMCODE") = 0
                End If
            End With
        Catch ex As Exception
            ret = False
            MessageBox.Show("[LoadCartonData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Writes each row's grid quantity into cqty of the menu type 2101 ctrans record with the same
    ''' carton number, or 0 when delete is True. The carton loaders pick only rows with cqty 0, so a
    ''' nonzero value drops a carton from them and 0 returns it.
    ''' </summary>
    Private Sub ClearYarnCarton(ByVal [delete] As Boolean)

        If Not SearchColumns("cartno") Then Exit Sub

        Dim strQuery As String = ""
        Dim Qty As Double = 0

        Try
            If _mnuType = 2101 Then
                Exit Sub
            End If

            With flx_Entry
                For idx As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(idx, "cartno").Trim.Length > 0 Then
                        If [delete] Then
                            Qty = 0
                        Else
                            Qty = Val(.GetDataDisplay(idx, "qty"))
                        End If
                        ' Each row gets its own update and commit, so a failure partway leaves the
                        ' earlier rows already written.
                        strQuery = "update ctrans set cqty=" & Qty & " where (cartno='" & MySqlHelper.EscapeString(.GetDataDisplay(idx, "cartno")) & "') and (menu_type=2101); commit;"
                        Services.ExecuteQuery(strQuery, True, conn)
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show("[LoadCartonData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the grid with every carton of the lot in cmb_team that still has cqty 0 on a menu
    ''' type 2101 bill, ordered by ctrans id. The grid ends with one row per carton plus the header;
    ''' with none, a message is shown and one blank row remains.
    ''' </summary>
    Private Sub LoadCartonOnLOT()

        If _mnuType = 2101 Then Exit Sub

        Dim strQuery As String = ""
        Dim dt As New DataTable
        Dim rowidx As Integer = 0

        Try

            strQuery = "select ctrans.* from ctrans left join billmaster on (billmaster.trnasid=ctrans.billtransid) where (billmaster.lotno='" & MySqlHelper.EscapeString(cmb_team.Text) & "') and (ctrans.cqty=0) and (billmaster.MenuType=2101) order by ctrans.trnasid;"
            dt = _ComnFunc.GetData(strQuery, conn, False)

            With flx_Entry
                .BeginUpdate()
                ' Sizing the grid first drops old entries beyond the new count, and rows are
                ' filled from 1 under BeginUpdate so drawing waits until EndUpdate.
                .Rows.Count = dt.Rows.Count + 1

                If dt.Rows.Count > 0 Then
                    For Each dr As DataRow In dt.Rows
                        rowidx += 1

                        For Each drfld As DataColumn In dt.Columns
                            If SearchColumns(drfld.ColumnName) Then
                                .Item(rowidx, drfld.ColumnName) = dr(drfld.ColumnName)
                            End If
                        Next

                        ' This runs on every pass, but each time it lands on row 1 in the cartno
                        ' column.
                        flx_Entry.Select() : flx_Entry.Focus()
                        flx_Entry.Row = 1 : flx_Entry.Col = FindColumn("cartno")
                    Next
                Else
                    MessageBox.Show("There is no Carton stock in this LOT.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    rowidx = 1
                    .Rows.Count = rowidx + 1
                    .Item(rowidx, "desc1") = ""
                    .Item(rowidx, "ITEMCODE") = 0
                End If
                .EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[LoadCartonOnLOT]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try

    End Sub
#End Region

#Region "Generate Bill"
    ''' <summary>
    ''' Returns True when a document of menu type 200 to 299 in btrans names this challan through
    ''' pur_bill_id, and warns that the challan can't be changed. The check runs only when
    ''' CO_SCHLN_DEL_FORCE is "0"; any other setting, or a query error, returns False.
    ''' </summary>
    Private Function IsInvoiceGenerated() As Boolean
        Dim ret As Boolean = False
        Dim strquery As String = ""
        Dim TranID As Integer = Val(txt_Bill.Tag)

        Try
            If APP_OPTIONS.CO_SCHLN_DEL_FORCE = "0" Then
                strquery = "select * from btrans where (pur_bill_id=" & TranID & ") and (menu_type between 200 and 299);"
                If _ComnFunc.GetData(strquery, conn, False).Rows.Count > 0 Then
                    ret = True
                    MessageBox.Show("You can not change/delete this challan. Sales bill generated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            ret = False
            MessageBox.Show("[IsInvoiceGenerated]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return ret
    End Function
#End Region

End Class
