' Backs part of a sales order form: it fills and extends the salesman and haste masters, merges
' duplicate lines in the flx_Entry grid, reports stock balances, loads catalogue items into the
' grid and prints barcodes for a saved bill. Every method reads or writes through the shared CONN
' connection and COMPANY_ID, and most of them work on flx_Entry, where row 0 is the header and
' data starts at row 1. A catalogue load writes grid cells, evaluates each row's formulas, then
' recalculates the net amount and renumbers the rows. Errors are passed to Exceptions with the
' method's name rather than thrown.
Imports DevExpress.XtraEditors
Imports Infragistics.Win.Misc
Imports MySql.Data.MySqlClient

Partial Class sorderform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refills the salesman combo from the salesman table, sorted by SNAME and shown in upper case.
    ''' </summary>
    Private Sub LoadSalesMen()
        Dim strSql As String = ""
        Dim dt As New DataTable
        Try
            strSql = "select * from salesman order by SNAME;"
            dt = Services.ExecuteQuery(strSql, CONN).Tables(0)
            CMB_SALESMAN.Items.Clear()
            ' BeginUpdate comes after Clear, so only the adds are batched into one repaint.
            CMB_SALESMAN.BeginUpdate()
            For Each dr As DataRow In dt.Rows
                CMB_SALESMAN.Items.Add(dr("SNAME").ToString.ToUpper)
            Next
            CMB_SALESMAN.EndUpdate()
        Catch ex As Exception
            Exceptions(ex.Message, "LoadSalesMen")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the salesman ID for the typed name and creates the master row the first time a name
    ''' is used; 0 means blank input, a failed insert or an exception.
    ''' </summary>
    Private Function GetSalemanID() As Integer
        Dim iSalesmanID As Integer = 0
        Dim strName As String = CMB_SALESMAN.Text
        Dim strSql As String = ""
        Try
            ' A blank or whitespace-only name skips the lookup and leaves the result at 0.
            If strName.Trim.Length = 0 Then Exit Try
            ' The lookup uses the text as typed, while a new row stores it trimmed and uppercased.
            iSalesmanID = Services.EntryExist("salesman", "SNAME='" & MySqlHelper.EscapeString(strName) & "'", CONN, False)
            If Not iSalesmanID > 0 Then
                ' The new ID comes from GetMaxNo on TrnasID and is written explicitly into the
                ' insert.
                iSalesmanID = CInt(Services.GetMaxNo("salesman", "TrnasID", "", CONN))
                strSql = "insert into salesman (TrnasID,SNAME) values (" & iSalesmanID & ",'" & MySqlHelper.EscapeString(strName.Trim.ToUpper) & "'); commit;"
                If Not Services.ExecuteQuery(strSql, True, CONN) Then iSalesmanID = 0
            End If
        Catch ex As Exception
            iSalesmanID = 0
            Exceptions(ex.Message, "GetSalemanID")
        End Try
        Return iSalesmanID
    End Function

    ''' <summary>
    ''' Folds the line at pCurrentRow into an earlier or later line with the same ItemCode, Pack and
    ''' Rate, and with the same Desc2 when the current line has one. Qty, and Pcs when it is
    ''' positive, are added to the first match, the current row is removed, and MergedRow gets the
    ''' surviving row's index after that removal.
    ''' </summary>
    Private Function MergeRows(pCurrentRow As Integer, ByRef MergedRow As Integer) As Boolean
        Dim blnMerged As Boolean = False
        If Not MERGE_SIMILAR_ENTRIES Then Exit Function

        Dim iItemCode As Integer = 0
        Dim iPcs As Integer = 0
        Dim dblQty As Double = 0
        Dim dblRate As Double = 0
        Dim iPack As Integer = 0
        Dim strDesc2 As String = ""
        Dim iFirstRow As Integer = 0
        Dim iLastRow As Integer = 0
        Try
            With flx_Entry
                iLastRow = .Rows.Count - 1
                ' With fewer than three rows (header plus one line) there is nothing to merge
                ' with.
                If iLastRow < 2 Then Exit Try
                iItemCode = CInt(.Item(pCurrentRow, "ItemCode"))
                iPack = CInt(.Item(pCurrentRow, "Pack"))
                dblQty = CDbl(.Item(pCurrentRow, "Qty"))
                dblRate = CDbl(.Item(pCurrentRow, "Rate"))
                ' The Pcs and Desc2 columns are optional in this grid, so a missing column counts
                ' as zero pieces or no description.
                If FindColumn("Pcs") < 0 Then
                    iPcs = 0
                Else
                    iPcs = CInt(.Item(pCurrentRow, "Pcs"))
                End If
                If FindColumn("Desc2") < 0 Then
                    strDesc2 = ""
                Else
                    strDesc2 = CStr(.Item(pCurrentRow, "Desc2"))
                End If
                ' Only the first matching row takes the added amounts; later matches still set
                ' blnMerged but leave their own values unchanged.
                For iRow As Integer = 1 To iLastRow
                    If iRow <> pCurrentRow Then
                        If Not IsNothing(.Item(pCurrentRow, "ItemCode")) Then
                            If .Item(iRow, "ItemCode") = iItemCode Then
                                If .Item(iRow, "Pack") = iPack Then
                                    If .Item(iRow, "Rate") = dblRate Then
                                        ' An empty Desc2 on the current line matches on code, pack
                                        ' and rate alone.
                                        If strDesc2.Length > 0 Then
                                            If .Item(iRow, "desc2") = strDesc2 Then
                                                If iFirstRow = 0 Then iFirstRow = iRow
                                                If iPcs > 0 AndAlso iFirstRow = iRow Then .Item(iFirstRow, "Pcs") = .Item(iRow, "Pcs") + iPcs
                                                If iFirstRow = iRow Then .Item(iFirstRow, "Qty") = .Item(iRow, "Qty") + dblQty
                                                blnMerged = True
                                            End If
                                        Else
                                            If iFirstRow = 0 Then iFirstRow = iRow
                                            If iPcs > 0 AndAlso iFirstRow = iRow Then .Item(iFirstRow, "Pcs") = .Item(iRow, "Pcs") + iPcs
                                            If iFirstRow = iRow Then .Item(iFirstRow, "Qty") = .Item(iRow, "Qty") + dblQty
                                            blnMerged = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' Removing the current row shifts the rows below it up by one. For example, with
                ' pCurrentRow 2 and a match at row 5, MergedRow becomes 4; a match at row 1 stays
                ' 1.
                If iFirstRow <> 0 Then MergedRow = If(iFirstRow > pCurrentRow, iFirstRow - 1, iFirstRow)
                If blnMerged Then RemoveSelectedRows(pCurrentRow)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "MergeRows")
        End Try
        Return blnMerged
    End Function

    ''' <summary>
    ''' Entering the grid sends focus to the configured column via FocusToColumn.
    ''' </summary>
    Private Sub flx_Entry_Enter(sender As Object, e As EventArgs) Handles flx_Entry.Enter
        FocusToColumn()
    End Sub

    ''' <summary>
    ''' Returns the hastemaster ID for the combo text and inserts a new entry when none exists,
    ''' using the same max-number pattern as the salesman lookup; a failed insert gives 0.
    ''' </summary>
    Private Function IsHasteExisted() As Integer
        Dim iHasteID As Integer = 0
        Dim strSql As String = ""
        Dim strHaste As String = cmb_haste.Text
        Try
            iHasteID = Services.EntryExist("hastemaster", "HasteDesc='" & MySqlHelper.EscapeString(strHaste) & "'", CONN, False)
            If Not iHasteID > 0 Then
                iHasteID = CInt(Services.GetMaxNo("hastemaster", "TrnasID", "", CONN))
                strSql = "insert into hastemaster (TrnasID,HasteDesc) values (" & iHasteID & ",'" & MySqlHelper.EscapeString(strHaste.Trim.ToUpper) & "'); commit;"
                If Not Services.ExecuteQuery(strSql, True, CONN) Then iHasteID = 0
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "IsHasteExisted")
        End Try
        Return iHasteID
    End Function

    ''' <summary>
    ''' The success message appears only when CopyDesgImages reports True.
    ''' </summary>
    Private Sub btn_copyImage_Click(sender As Object, e As EventArgs) Handles btn_copyImage.Click
        If CopyDesgImages() Then MessageBox.Show("Images have been copied successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Function CopyDesgImages() As Boolean
        Dim blnCopied As Boolean = False
        Dim strFolder As String = ""
        Dim strFileName As String = ""
        Dim strSource As String = ""
        Try
            Using dlg As New FolderBrowserDialog
                dlg.RootFolder = Environment.SpecialFolder.DesktopDirectory
                dlg.SelectedPath = "c:\"
                dlg.ShowNewFolderButton = True
                dlg.Description = "Select folder to save image"
                If dlg.ShowDialog = DialogResult.OK Then strFolder = dlg.SelectedPath & "\"
            End Using
            ' A cancelled dialog leaves strFolder empty, which Directory.Exists rejects, so the
            ' warning is shown and nothing is copied.
            If Not IO.Directory.Exists(strFolder) Then
                MessageBox.Show("Folder not valid to save image.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                With flx_Entry
                    For iRow As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(iRow, "itcode").Trim.Length > 0 Then
                            IO.File.Copy(strSource, strFolder & strFileName, True)
                        End If
                    Next
                End With
                blnCopied = True
            End If
        Catch ex As Exception
            blnCopied = False
            Exceptions(ex.Message, "CopyDesgImages")
        End Try
        Return blnCopied
    End Function

    ''' <summary>
    ''' Reads "+"-separated parent and child menu types from the design report settings and also
    ''' stores the stock limit in _STKLIMIT. For each positive parent it takes the next unused
    ''' child, sums purchased minus sold pieces and quantity for pCode, and lists the pieces per
    ''' menu in a message box. It returns "#" when either setting has no "+", and "0" on error.
    ''' </summary>
    Private Function GetStock(pCode As String) As String
        Dim strStock As String = "0"
        Dim strParent As String = ""
        Dim strChild As String = ""
        Dim strSql As String = ""
        Dim dt As New DataTable
        Dim dtMenus As New DataTable
        Dim strMessage As String = ""
        Dim arrParent(), arrChild() As String
        Dim iChild As Integer = 0
        Dim iLast, iIndex As Integer
        Try
            dtMenus = _COMFNC.GetDesignReportChildMenutypes(CONN)
            strParent = CStr(dtMenus.Rows(0)("PARANT"))
            strChild = CStr(dtMenus.Rows(0)("CHILD"))
            _STKLIMIT = CInt(Val(dtMenus.Rows(0)("LIMIT")))
            ' A single parent or child value, with no "+", is treated as not configured and
            ' returns "#".
            If strParent.Contains("+") Then
                arrParent = strParent.Split("+"c)
                If strChild.Contains("+") Then
                    arrChild = strChild.Split("+"c)
                    iLast = arrParent.Count - 1
                    For iIndex = 0 To iLast
                        If Val(arrParent(iIndex)) > 0 Then
                            ' Parents and children are paired by position among the positive
                            ' entries. With parent "5+0+7" and child "6+8", parent 5 pairs with 6
                            ' and parent 7 with 8, because iChild advances only after a query
                            ' runs.
                            If Not iChild > arrChild.Count - 1 Then
                                strParent = arrParent(iIndex)
                                strChild = arrChild(iChild)
                                If Val(arrChild(iChild)) > 0 Then
                                    ' Grouping by itcode gives at most one row per query, and
                                    ' HAVING drops it unless the piece balance is positive.
                                    strSql = "select (ifnull(sum(btrans.`ppcs`),0)-ifnull(sum(btrans.`spcs`),0)) as bal_pcs,(ifnull(sum(btrans.`pqty`),0)-ifnull(sum(btrans.`sqty`),0)) as bal_qty, (select menudesc from menumaster where (menutype=" & strParent & ")) as menu from btrans left join billmaster on (billmaster.`trnasid`=btrans.`billtransid`) left join designmaster on (`designmaster`.`design`=btrans.`itcode`) where (billmaster.menutype in (" & strParent & ") or billmaster.menutype in (" & strChild & ")) and (billmaster.coid=" & COMPANY_ID & ") and (btrans.itcode='" & MySqlHelper.EscapeString(If(pCode, "")) & "') group by btrans.itcode having (bal_pcs>0);"
                                    dt = Services.ExecuteQuery(strSql, CONN).Tables(0)
                                    If dt.Rows.Count > 0 Then
                                        For Each dr As DataRow In dt.Rows
                                            strMessage &= dr("MENU") & ": " & Val(dr("BAL_PCS")) & " Pcs" & vbCrLf
                                        Next
                                        ' Each pairing that finds stock overwrites strStock, so
                                        ' the result is the balance from the last pairing with
                                        ' stock.
                                        strStock = CStr(Val(dt.Rows(0)("BAL_PCS")))
                                    End If
                                    iChild += 1
                                    dt.Clear()
                                End If
                            End If
                        End If
                    Next
                    ' The summary is shown even when no pairing found stock, in which case the
                    ' message is empty.
                    MessageBox.Show(strMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    strStock = "#"
                End If
            Else
                strStock = "#"
            End If
        Catch ex As Exception
            strStock = "0"
            Exceptions(ex.Message, "GetStock")
        Finally
            dt.Dispose()
        End Try
        Return strStock
    End Function

    ''' <summary>
    ''' Replaces the grid contents with the items of the selected catalogue(s), one row per item
    ''' with quantity 1.
    ''' </summary>
    Private Sub LoadCatlogItems()
        Dim dt As New DataTable
        Dim strSql As String = ""
        Dim iRow As Integer = 0
        Try
            If CMB_CATLOG.Text.Trim.Length = 0 Then Exit Sub
            strSql = "SELECT 1 as qty,catlog.TrnasID AS CATID,catlog.CAT,catlogtrans.RATE,itemmaster.`ITEMNAME` AS DESC1,SUBSTRING(itemmaster.PER, 1, 1) AS PER,itemmaster.TRNASID AS ITEMCODE,itemmaster.CUT,itemmaster.PACK,itemmaster.ITCODE FROM catlog INNER JOIN catlogtrans ON (catlog.TrnasID = catlogtrans.CATID) INNER JOIN `itemmaster` ON (itemmaster.`TRNASID` = catlogtrans.`DISGID`) WHERE (catlog.TrnasID in (" & CMB_CATLOG.EditValue & "));"
            dt = Services.ExecuteQuery(strSql, CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                With flx_Entry
                    .Redraw = False
                    ' Setting the row count discards existing lines; the extra row is the header.
                    .Rows.Count = dt.Rows.Count + 1
                    For Each dr As DataRow In dt.Rows
                        iRow += 1
                        For Each dc As DataColumn In dt.Columns
                            ' Only query columns that also exist in the grid are copied.
                            If SearchColumns(dc.ColumnName) Then
                                Select Case dc.ColumnName.ToUpper
                                    Case "RATE"
                                        flx_Entry(iRow, dc.ColumnName) = dr(dc.ColumnName)
                                        ' The catalogue rate also goes into ACITEMRATE, so the row
                                        ' keeps the rate it was loaded with.
                                        flx_Entry(iRow, "ACITEMRATE") = dr(dc.ColumnName)
                                    Case Else
                                        flx_Entry(iRow, dc.ColumnName) = dr(dc.ColumnName)
                                End Select
                            End If
                        Next
                        ' Each row is evaluated as it is filled, and the net amount is totalled
                        ' once after all rows are in.
                        EvaluatateFormulaAndTotals(iRow)
                    Next
                    .Redraw = True
                    CalculateNETAmount()
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadCatlogItems")
        Finally
            dt.Dispose()
            ' Serial numbers are reset in Finally, so they are renumbered even if loading failed
            ' partway.
            SetGrdSrNos()
        End Try
    End Sub

    Private Sub BTN_CAT_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_CAT_LOAD.Click
        LoadCatlogItems()
    End Sub

    ''' <summary>
    ''' Saves barcode records for the current bill's grid lines and, if that succeeds, opens the
    ''' barcode print dialog and sends the bill to the preview/print form.
    ''' </summary>
    Private Sub BTN_BARCOD_Click(sender As Object, e As EventArgs) Handles BTN_BARCOD.Click
        Dim saver As New GARRETRA.Common.DataSaver
        Dim iBillID As Integer = CInt(Val(txt_bill.Tag))
        Try
            ' txt_bill.Tag holds the saved bill's ID; 0 means the bill has not been saved, so
            ' nothing is printed.
            If iBillID <> 0 Then
                If saver.SaveNormalBarcode(txt_bill.Text, iBillID, flx_Entry, CInt(Val(txt_Account.Tag)), COMPANY_ID, AC_YEAR, CONN, True, True, True) Then
                    Using dlg As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.BARCODE, "")
                        dlg.ShowMeNow(MdiParent, MENU_TYPE, COMPANY_ID, AC_YEAR, Nothing)
                        ' The dialog's preview flag, layout, copies and printer are copied to the
                        ' print form before Print is called.
                        If Not dlg.Cancelled Then
                            Dim frm As New GARRETRA.Printing.frmPreview(Services.GetDBPrefix)
                            frm.CompanyID = COMPANY_ID
                            frm.PrintPreview = dlg.PrintPreview
                            frm.TransactionID = iBillID
                            frm.NetAmount = Val(txt_netamt.Text)
                            frm.ReportLayout = dlg.ReportLayOut
                            frm.Copies = dlg.Copies
                            frm.PrinterName = dlg.PrinterName
                            If frm.Print(MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.BARCODE, GARRETRA.Common.Enumerations.PRINTOPTION.NONE, CONN, Nothing, "", 0, iBillID, 0, False, "btrans", False) Then
                            End If
                        End If
                        Me.Cursor = Cursors.Default
                    End Using
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("[Print Barcode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            saver = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Works out the piece balance of the row's item for this company, leaving out menu types
    ''' 200001 to 200099, and warns when the row's Pcs exceeds it; an item with no movements has a
    ''' balance of 0.
    ''' </summary>
    Private Function GetStock(irow As Integer) As Integer
        Dim strSql As String = ""
        Dim dt As New DataTable
        Dim iBalance As Integer = 0
        ' Reads cells by column name, so the grid must have pcs and itemcode columns.
        Dim iPcs As Integer = CInt(flx_Entry(irow, "pcs"))
        Dim iItemCode As Integer = CInt(flx_Entry(irow, "itemcode"))
        Try
            strSql = "select ifnull(sum(ppcs)-sum(spcs),0) as bal from btrans where (itemcode=" & iItemCode & ") and (COMPANYID=" & COMPANY_ID & ") and (menu_type not between 200001 and 200099) group by itemcode;"
            dt = _COMFNC.GetData(strSql, CONN, False)
            If dt.Rows.Count > 0 Then iBalance = CInt(dt.Rows(0)("bal"))
            If iPcs > iBalance Then MessageBox.Show("There is no stock." & vbCrLf & "Current Stock: " & iBalance.ToString, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            Exceptions(ex.Message, "GetStock")
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Enabled and Visible move together, and BringToFront keeps the image panel above the grid
    ''' when it is shown.
    ''' </summary>
    Private Sub ShowImage(Show As Boolean)
        GP_IMAGE.Enabled = Show
        GP_IMAGE.Visible = Show
        If Show Then GP_IMAGE.BringToFront()
    End Sub

    Private Function LoadImages(imgName As String) As Boolean
        Dim blnLoaded As Boolean = True
        Try
        Catch ex As Exception
            Exceptions(ex.Message, "LoadImages")
        End Try
        Return blnLoaded
    End Function

    ''' <summary>
    ''' The image panel is hidden whenever focus leaves the grid.
    ''' </summary>
    Private Sub flx_Entry_Leave(sender As Object, e As EventArgs) Handles flx_Entry.Leave
        ShowImage(False)
    End Sub

    ''' <summary>
    ''' Opens the account lister as soon as one character is typed and stores the chosen account ID
    ''' in Tag, so the Tag stays 0 whenever the text is empty or nothing was picked.
    ''' </summary>
    Private Sub TXT_DELV_TO_TextChanged(sender As Object, e As EventArgs) Handles TXT_DELV_TO.TextChanged
        Dim dt As New DataTable
        Try
            If TXT_DELV_TO.Text.Length = 0 Then
                TXT_DELV_TO.Tag = 0
            ElseIf TXT_DELV_TO.Text.Length = 1 Then
                Dim lister As New accountLister.listerfrm
                dt = lister.LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.ACCOUNTS, TXT_DELV_TO.Text, "0", COMPANY_ID, CONN, 0, "", accountLister.listerfrm.BillEnum.NONE, "", accountLister.listerfrm.BillStatEnum.NONE, False, False, "", False, True, False)
                If dt.Rows.Count > 0 Then
                    TXT_DELV_TO.Tag = dt.Rows(0)("TrnasID")
                    TXT_DELV_TO.Text = CStr(dt.Rows(0)("Account"))
                    ' TAB moves focus to the next control once an account has been chosen.
                    SendKeys.Send("{TAB}")
                Else
                    TXT_DELV_TO.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            dt.Dispose()
        End Try
    End Sub
End Class
