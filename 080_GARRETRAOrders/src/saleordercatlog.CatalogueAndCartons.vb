' Handles catalogue, design-list and carton work for the entry grid flx_Entry, with all SQL run
' over the form's connection conn. A catalogue number typed in TXT_BARCODE expands into one grid
' row per catalogue entry, and the catalogue name it leaves in TXT_CATLOG then narrows the DESG
' drop-down. Cartons live in ctrans, where cqty 0 marks a free carton. LoadCartonOnLOT and
' LoadCartonData pull free cartons into the grid, and IsCartonExist with CheckCartonExist reject a
' carton number already used elsewhere. ClearYarnCarton writes grid quantities back to cqty or
' zeroes them, and the remaining methods print barcodes for a saved bill and block edits of billed
' challans.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Options
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printing
Imports RaldaDor
Imports ColumnCheckEx
Imports GARRETRA.Common


Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expands the catalogue whose TrnasID is in TXT_BARCODE into grid rows. RWNDX starts as the
    ''' number of data rows already present.
    ''' </summary>
    Private Sub LoadCatalogueDesigngs()
        Dim _dt As New DataTable
        Dim CMD_STR As String = ""
        Dim RWNDX As Integer = flx_Entry.Rows.Count - flx_Entry.Rows.Fixed
        Try
            CMD_STR = "SELECT ITMWISE FROM catlog WHERE (TrnasID=" & Val(TXT_BARCODE.Text) & ");"
            _dt = Services.ExecuteQuery(CMD_STR, conn).Tables(0)
            ' If no catalogue matches, reading row 0 throws and the catch reports it. ITMWISE 0
            ' means catlogtrans.DISGID points at a design, whose quality gives the item. Any other
            ' value means DISGID is the item id itself. Both queries return qty 1 per row, and PER
            ' keeps only its first character.
            If Val(_dt.Rows(0)("ITMWISE")) = 0 Then
                CMD_STR = "SELECT 1 as qty,catlog.TrnasID AS CATID,catlog.CAT,catlogtrans.RATE,designmaster.DESIGN AS DESG,SUBSTRING(designmaster.PER, 1, 1) AS PER,itemmaster.`ITEMNAME` AS DESC1,itemmaster.`TRNASID` AS ITEMCODE,designmaster.`CUT`,designmaster.`PACK`,itemmaster.HSNCODE" & _
                " FROM catlog INNER JOIN catlogtrans ON (catlog.TrnasID = catlogtrans.CATID) INNER JOIN designmaster ON (catlogtrans.DISGID = designmaster.TRNASID) INNER JOIN `itemmaster` ON (itemmaster.`TRNASID` = designmaster.`QUALITYID`) WHERE (catlog.TrnasID =" & Val(TXT_BARCODE.Text) & ");"
            Else
                CMD_STR = "SELECT 1 as qty,catlog.TrnasID AS CATID,catlog.CAT,catlogtrans.RATE,itemmaster.`ITEMNAME` AS DESC1,SUBSTRING(itemmaster.PER, 1, 1) AS PER,itemmaster.`TRNASID` AS ITEMCODE,itemmaster.`CUT`,itemmaster.`PACK`,itemmaster.HSNCODE" & _
                " FROM catlog INNER JOIN catlogtrans ON (catlog.TrnasID = catlogtrans.CATID) INNER JOIN `itemmaster` ON (itemmaster.`TRNASID` = catlogtrans.`DISGID`) WHERE (catlog.TrnasID =" & Val(TXT_BARCODE.Text) & ");"
            End If
            _dt.Reset()
            _dt = Services.ExecuteQuery(CMD_STR, conn).Tables(0)
            If _dt.Rows.Count Then
                With flx_Entry
                    .Redraw = False
                    For Each _tdsdr As DataRow In _dt.Rows
                        TXT_CATLOG.Text = _tdsdr.Item("CAT")
                        If RWNDX > 1 Then
                            RWNDX = .Rows.Add.Index
                        Else
                            RWNDX = 1
                        End If
                        For Each _Column As DataColumn In _dt.Columns
                            ' Only columns for which SearchColumns returns True are copied. RATE
                            ' is also copied into ACITEMRATE, so the grid keeps the catalogue rate
                            ' next to the editable one.
                            If SearchColumns(_Column.ColumnName) = True Then
                                Select Case _Column.ColumnName.ToUpper
                                    Case "RATE"
                                        flx_Entry.Item(RWNDX, _Column.ColumnName) = _tdsdr(_Column.ColumnName)
                                        flx_Entry.Item(RWNDX, "ACITEMRATE") = _tdsdr(_Column.ColumnName)
                                    Case Else
                                        flx_Entry.Item(RWNDX, _Column.ColumnName) = _tdsdr(_Column.ColumnName)
                                End Select
                            End If
                        Next
                        ' Totals are evaluated per row before the net amount is recalculated once
                        ' after the loop. Redraw stays off until then to avoid repainting on each
                        ' cell write.
                        EvaluatateFormulaAndTotals(RWNDX)
                        If RWNDX = 1 Then RWNDX = RWNDX + 1
                    Next
                    .Redraw = True
                    CalculateNETAmount(True)
                    SetItemsSerials()
                    ' Moves focus to the next control once the rows are loaded.
                    SendKeys.Send("{TAB}")
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadCatalogueDesigngs")
        Finally
            _dt.Dispose()
            ' Runs even after a failed query, so serial numbers always match the grid's current
            ' rows.
            SetGrdSrNos(flx_Entry)
        End Try
    End Sub
    ''' <summary>
    ''' Numbers every non-fixed row of flx_taka_Entry with a three-digit SRNO. For example, row 7
    ''' becomes "007".
    ''' </summary>
    Private Sub SetItemsSerials()
        With flx_taka_Entry
            For RWNDX = 1 To .Rows.Count - 1
                .Item(RWNDX, "SRNO") = Format(RWNDX, "000")
            Next
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the DESG drop-down as a pipe-separated list. Each entry is the design, followed by
    ''' "-ITEMNAME" when the item name is not blank, so design D1 with item X shows "D1-X".
    ''' </summary>
    Private Sub SetDesignList()
        Dim DESIGN_STR As String = "|"
        Dim _dt As New DataTable
        Dim CMD_STR As String = ""
        Try
            With flx_Entry
                If IsNothing(.Cols("DESG")) = True Then Exit Sub
                ' The list is cleared before the DESIGN check, so a grid without that column ends
                ' with an empty drop-down.
                .Cols("DESG").ComboList = "" : If FindColumn("DESIGN") = False Then Exit Sub
                ' With no catalogue number, all designs are offered, limited to CATTYPE 'DRESS'
                ' when CO_SALE_ENBL_CATLOG is "1". Otherwise only designs of the catalogue named
                ' in TXT_CATLOG are offered.
                If Val(TXT_BARCODE.Text) = 0 Then
                    If APP_OPTIONS.CO_SALE_ENBL_CATLOG = "1" Then
                        CMD_STR = "SELECT CONCAT(designmaster.DESIGN,(CASE WHEN IFNULL(itemmaster.ITEMNAME,'')='' THEN '' ELSE CONCAT('-',itemmaster.ITEMNAME) END)) AS `DESIGN` FROM designmaster" & _
                        " INNER JOIN itemmaster ON (itemmaster.TRNASID=designmaster.QUALITYID) WHERE (designmaster.CATTYPE='DRESS')ORDER BY DESIGN;"
                    Else
                        CMD_STR = "SELECT CONCAT(designmaster.DESIGN,(CASE WHEN IFNULL(itemmaster.ITEMNAME,'')='' THEN '' ELSE CONCAT('-',itemmaster.ITEMNAME) END)) AS `DESIGN` FROM designmaster" & _
                        " INNER JOIN itemmaster ON (itemmaster.TRNASID=designmaster.QUALITYID) ORDER BY DESIGN;"
                    End If
                Else
                    CMD_STR = "SELECT CONCAT(designmaster.DESIGN,(CASE WHEN IFNULL(itemmaster.ITEMNAME,'')='' THEN '' ELSE CONCAT('-',itemmaster.ITEMNAME) END)) AS `DESIGN` FROM CATLOG" &
                    " INNER JOIN catlogtrans ON (catlog.TrnasID = catlogtrans.CATID) INNER JOIN designmaster ON (catlogtrans.DISGID = designmaster.TRNASID) INNER JOIN itemmaster ON (itemmaster.TRNASID=designmaster.QUALITYID) WHERE (CATLOG.CAT='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_CATLOG.Text) & "') ORDER BY DESIGN;"
                End If
                _dt = Services.ExecuteQuery(CMD_STR, conn).Tables(0)
                For Each _DR As DataRow In _dt.Rows
                    DESIGN_STR = DESIGN_STR & _DR("DESIGN") & "|"
                Next
                ' Drops the trailing pipe but keeps the leading one, which makes the grid combo
                ' editable rather than a fixed list. Results A and B give "|A|B". No rows leaves
                ' "|", which trims to "".
                DESIGN_STR = Mid(DESIGN_STR, 1, DESIGN_STR.Length - 1)
                .Cols("DESG").ComboList = DESIGN_STR
            End With
        Catch ex As Exception
            MessageBox.Show("[SetDesignList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            _dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when a menumaster row exists for menuType and its trans_type equals
    ''' INWARD, ignoring case. A missing row or a query error returns False.
    ''' </summary>
    Private Function IsMenuInward(ByVal menuType As Integer) As Boolean
        Dim CMD_STR As String = ""
        Dim _dt As New DataTable
        Dim RtrnFlag As Boolean = False
        Try
            CMD_STR = "select trans_type from menumaster where (MenuType=" & menuType & ");"
            _dt = Services.ExecuteQuery(CMD_STR, conn).Tables(0)
            If _dt.Rows.Count Then
                If _dt.Rows(0)("trans_type").ToString.ToUpper = "INWARD" Then
                    RtrnFlag = True
                Else
                    RtrnFlag = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("[GetMenuInwardOutward]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            _dt.Dispose()
        End Try
        Return RtrnFlag
    End Function

    ''' <summary>
    ''' Works only for a bill that already has an id in txt_Bill.Tag. The barcodes are saved first,
    ''' and the print dialog opens only if that save succeeds.
    ''' </summary>
    Private Sub BTN_BARCOD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BARCOD.Click
        Dim _Save As GARRETRA.Common.DataSaver = New GARRETRA.Common.DataSaver
        Dim BILLID As Integer = Val(txt_Bill.Tag)
        Try
            If BILLID <> 0 Then
                If _Save.SaveNormalBarcode(txt_Bill.Text, BILLID, flx_Entry,
                                           Val(txt_Account.Tag), _CompanyID, _AcYear, conn, True, True, True) = True Then
                    ' Settings chosen in the dialog are copied into the preview, which prints the
                    ' BARCODE layout for this bill from the btrans records. The result of Print is
                    ' not acted on.
                    Using _Print As New printddialogfrm(Global.GARRETRA.Common.Enumerations.PRINTMODEL.BARCODE, "")
                        _Print.ShowMeNow(MdiParent, _mnuType, _CompanyID, _AcYear)
                        If _Print.Cancelled = False Then
                            Dim _PrintPreview As New frmPreview(Services.GetDBPrefix)
                            _PrintPreview.CompanyID = _CompanyID
                            _PrintPreview.PrintPreview = _Print.PrintPreview
                            _PrintPreview.TransactionID = BILLID
                            _PrintPreview.NetAmount = NET_AMOUNT
                            _PrintPreview.ReportLayout = _Print.ReportLayOut
                            _PrintPreview.Copies = _Print.Copies
                            _PrintPreview.PrinterName = _Print.PrinterName
                            If _PrintPreview.Print(MdiParent, PRINTMODEL.BARCODE, PRINTOPTION.NONE, conn, Nothing, "", , BILLID, , , "btrans") = True Then
                            End If
                        End If
                        Me.Cursor = Cursors.Default
                    End Using
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("[Print Barcode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            _Save = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' On Enter in the lot box, cartons of that lot are loaded when the grid has a cartno column
    ''' and the menu is not 2101. In every other case, focus just tabs on.
    ''' </summary>
    Private Sub cmb_team_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmb_team.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If SearchColumns("cartno") = True Then
                If _mnuType <> 2101 Then
                    Call LoadCartonOnLOT()
                Else
                    SendKeys.Send("{TAB}")
                End If
            Else
                SendKeys.Send("{TAB}")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True to reject the current row's carton. That happens when the carton number is
    ''' blank, is already in ctrans for a different bill, or appears on another grid row. A query
    ''' error returns False, so the carton is accepted.
    ''' </summary>
    Private Function IsCartonExist() As Boolean
        Dim RTNFLAG As Boolean = False
        Dim RWNDX As Integer = flx_Entry.Row
        Dim COMBO_ID As String = flx_Entry.GetDataDisplay(RWNDX, "CARTNO")
        Dim BILLID As Integer = Val(txt_Bill.Tag)
        Dim CMDSTR As String = ""

        Try
            If COMBO_ID.Trim.Length > 0 Then
                CMDSTR = "select * from ctrans where (cartno='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(COMBO_ID) & "') and (billtransid<>" & BILLID & ");"
                RTNFLAG = _ComnFunc.GetData(CMDSTR, conn, False).Rows.Count > 0
                ' The in-grid duplicate check runs only when the database found no clash.
                If RTNFLAG = False Then RTNFLAG = CheckCartonExist()
                If RTNFLAG Then MessageBox.Show("Carton already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                RTNFLAG = True
                MessageBox.Show("Invalid Carton Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            RTNFLAG = False
            MessageBox.Show("[IsCartonExist]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return RTNFLAG
    End Function
    ''' <summary>
    ''' Compares the current row's carton with every other data row, trimmed and case-insensitive,
    ''' starting at row 1. Example: " c10 " on row 4 matches "C10" on row 2.
    ''' </summary>
    Private Function CheckCartonExist() As Boolean
        Dim RTNFLAG As Boolean = False
        Dim RWNDX As Integer = flx_Entry.Row
        Dim COMBO_ID As String = flx_Entry.GetDataDisplay(RWNDX, "CARTNO")
        Try
            With flx_Entry
                For _indx = 1 To .Rows.Count - 1
                    If _indx <> RWNDX Then
                        If .GetDataDisplay(_indx, "cartno").Trim.ToUpper = COMBO_ID.Trim.ToUpper Then
                            RTNFLAG = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            RTNFLAG = False
            MessageBox.Show("[CheckCartonExist]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return RTNFLAG
    End Function
    ''' <summary>
    ''' Fills the current row from a free ctrans record (cqty 0) for the carton, limited to bills
    ''' whose mnuactransid equals REFERENCE_ACCOUNT. Because the WHERE clause tests billmaster
    ''' columns, cartons without a matching bill are excluded despite the left join.
    ''' </summary>
    Private Function LoadCartonData() As Boolean
        Dim RTNFLAG As Boolean = False
        Dim RWNDX As Integer = flx_Entry.Row
        Dim CMDSTR As String = ""
        Dim COMBO_ID As String = flx_Entry.GetDataDisplay(RWNDX, "CARTNO")
        Dim _Tdf As New DataTable
        Try
            CMDSTR = "select * from ctrans left join billmaster on (billmaster.trnasid=ctrans.billtransid) where (ctrans.cartno='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(COMBO_ID) & "') and (billmaster.mnuactransid=" & REFERENCE_ACCOUNT & ") and (ctrans.cqty=0);"
            _Tdf = _ComnFunc.GetData(CMDSTR, conn, False)
            With flx_Entry
                If _Tdf.Rows.Count Then
                    Dim _Rws As DataRow = Nothing
                    ' If several records match, each overwrites the same row, so the last one
                    ' wins.
                    For Each _Rws In _Tdf.Rows
                        For Each Column As DataColumn In _Tdf.Columns
                            If SearchColumns(Column.ColumnName) = True Then
                                .Item(RWNDX, Column.ColumnName) = _Rws(Column.ColumnName)
                            End If
                        Next
                    Next
                Else
                    ' Blanks the item so the row cannot keep a carton that has no stock.
                    MessageBox.Show("There is no Carton stock.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    .Item(RWNDX, "desc1") = ""
                    .Item(RWNDX, "ITEMCODE") = 0
                End If
            End With
        Catch ex As Exception
            RTNFLAG = False
            MessageBox.Show("[LoadCartonData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            _Tdf.Dispose()
        End Try
        Return RTNFLAG
    End Function
    ''' <summary>
    ''' Writes each carton row's qty into cqty of the menu 2101 ctrans records. When delete is True,
    ''' cqty is set to 0, which makes the carton free again for the cqty = 0 queries. Example: qty
    ''' 25 sets cqty 25, and deleting resets it to 0.
    ''' </summary>
    Private Sub ClearYarnCarton(delete As Boolean)
        If Not SearchColumns("cartno") Then Exit Sub
        Dim CMDSTR As String = ""
        Dim _QTY As Double = 0
        Try
            ' Nothing is written under menu 2101 or when the grid has no cartno column.
            If _mnuType = 2101 Then Exit Sub
            Dim _Gr As C1.Win.C1FlexGrid.C1FlexGrid = flx_Entry
            With _Gr
                For I As Int32 = 1 To .Rows.Count - 1
                    If .GetDataDisplay(I, "cartno").Trim.Length > 0 Then
                        If delete Then
                            _QTY = 0
                        Else
                            _QTY = Val(.GetDataDisplay(I, "qty"))
                        End If
                        ' Each update carries its own commit, so rows already written stay written
                        ' if a later row fails.
                        CMDSTR = "update ctrans set cqty=" & _QTY & " where (cartno='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(I, "cartno")) & "') and (menu_type=2101); commit;"
                        Services.ExecuteQuery(CMDSTR, True, conn)
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show("[LoadCartonData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the grid contents with every free carton (cqty 0) from menu 2101 bills whose lotno
    ''' equals the lot text, in ctrans id order.
    ''' </summary>
    Private Sub LoadCartonOnLOT()
        If _mnuType = 2101 Then Exit Sub
        Dim CMDSTR As String = ""
        Dim _tbl As New DataTable
        Dim _indx As Integer = 0
        Try
            CMDSTR = "select ctrans.* from ctrans left join billmaster on (billmaster.trnasid=ctrans.billtransid) where (billmaster.lotno='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(cmb_team.Text) & "') and (ctrans.cqty=0) and (billmaster.MenuType=2101) order by ctrans.trnasid;"
            _tbl = _ComnFunc.GetData(CMDSTR, conn, False)
            With flx_Entry
                .BeginUpdate()
                ' Assumes one fixed row: four cartons give five rows, with data in rows 1 to 4.
                .Rows.Count = _tbl.Rows.Count + 1
                If _tbl.Rows.Count > 0 Then
                    For Each _Rws As DataRow In _tbl.Rows
                        _indx += 1
                        For Each Column As DataColumn In _tbl.Columns
                            If SearchColumns(Column.ColumnName) = True Then
                                .Item(_indx, Column.ColumnName) = _Rws(Column.ColumnName)
                            End If
                        Next
                        ' Inside the loop, so focus lands on row 1 in the cartno column after each
                        ' carton. The net effect is the same as doing it once.
                        flx_Entry.Select()
                        flx_Entry.Focus()
                        flx_Entry.Row = 1
                        flx_Entry.Col = FindColumn("cartno")
                    Next
                Else
                    MessageBox.Show("There is no Carton stock in this LOT.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' With no cartons, one blank data row is left, with an empty description and
                    ' item code 0.
                    .Rows.Count = .Rows.Fixed + 1
                    _indx = .Rows.Fixed
                    .Item(_indx, "desc1") = ""
                    .Item(_indx, "ITEMCODE") = 0
                End If
                .EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[LoadCartonOnLOT]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            _tbl.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True, after warning, when option CO_SCHLN_DEL_FORCE is "0" and a btrans record with
    ''' menu type 200 to 299 refers to this bill through pur_bill_id. Any other option value, or a
    ''' query error, returns False, which allows the change or delete.
    ''' </summary>
    Private Function IsInvoiceGenerated() As Boolean
        Dim FLAG As Boolean = False
        Dim CMDSTR As String = ""
        Dim BILLID As Integer = Val(txt_Bill.Tag)
        Try
            If APP_OPTIONS.CO_SCHLN_DEL_FORCE = "0" Then
                CMDSTR = "select * from btrans where (pur_bill_id=" & BILLID & ") and (menu_type between 200 and 299);"
                If _ComnFunc.GetData(CMDSTR, conn, False).Rows.Count > 0 Then
                    FLAG = True
                    MessageBox.Show("You can not change/delete this challan. Sales bill generated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            FLAG = False
            MessageBox.Show("[IsInvoiceGenerated]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return FLAG
    End Function
End Class
