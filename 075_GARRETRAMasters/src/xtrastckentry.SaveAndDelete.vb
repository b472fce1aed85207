' Saves, reloads and deletes the opening-stock rows entered in the flxEntry grid for the date in
' dtEdit, storing each grid row as one btrans record. On save, SaveData walks the grid and inserts
' only rows whose FLG is 0 and whose name is filled. It then sets FLG to 1, so a later save or a
' reload does not insert them again. Stored rows are found again by TAKATRANSID -5 and the date
' text in SMAN. GetStokExist, LoadStckData and btnDelete_Click all build that same dd/MM/yyyy
' string, so it must match what SaveData writes. Index 2 of cmbMode blocks saving, deleting and
' reloading.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports GARRETRA.Interface
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.CommonClass
Imports GARRETRA.CommonClass.clsCommon
Imports GARRETRA.Listers

Partial Public Class xtrastckentry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Form Controls Events"

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Index 2 of cmbMode (the barcode mode, per the reload message) leaves the grid untouched
        ' and writes nothing.
        If cmbMode.SelectedIndex = 2 Then
            Exit Sub
        End If

        ' Only a full success clears the grid, moves the date forward one day and adds a blank
        ' entry row. On a partial failure the grid stays as it is: saved rows are already flagged,
        ' and rows with an unknown item are shown in red.
        If SaveData() Then
            XtraMessageBox.Show("Stock Data have been saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

            'Clear Grid
            flxEntry.Rows.Count = 1

            'Set Next Date
            dtEdit.Text = DateAdd(DateInterval.Day, 1, DateTime.Parse(dtEdit.Text))

            InsertNewRow()

        End If

        ' Runs whether or not the save succeeded, so the Delete button reflects what is now stored
        ' for the date shown.
        GetStokExist()
    End Sub

    ''' <summary>
    ''' Returns True only if the last inserted row succeeded and no insert failed. If every row was
    ''' skipped (already flagged, unnamed or unknown item), blnFlg stays False, and the caller then
    ''' does not clear the grid.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim blnFlg As Boolean = False
        Dim blnFailed As Boolean = False
        Dim xQuery As String = ""
        Dim strSrNo As String = ""
        Dim iOpeningID As Integer = 0
        Dim strItemName As String = ""
        Dim lItemID As Long = 0
        Dim iTotalItems As Integer = 0
        Dim RecUniq As Integer = 0
        Dim strUID1 As String = ""
        Dim strUID2 As String = ""

        Try


            With flxEntry

                ' The count includes already-saved rows, so it sizes the progress bar but does not
                ' say how many rows will be inserted.
                iTotalItems = TotalItems()

                If iTotalItems > 0 Then

                    With pBar
                        .Properties.Maximum = iTotalItems
                        .Properties.Minimum = 0
                        .EditValue = 0
                    End With

                    layProgress.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    layProgress.Text = "Saving Data..."
                    btnSave.Enabled = False


                    ' Lets the progress panel paint before the blocking database loop starts; the
                    ' DoEvents call in the loop keeps it updating.
                    Application.DoEvents()

                    For I As Integer = 1 To .Rows.Count - 1

                        ' FLG 1 marks a row that is already in btrans, either inserted earlier in
                        ' this session or loaded by LoadStckData.
                        If Val(.GetDataDisplay(I, flxCol.FLG)) = 0 Then
                            If (.GetDataDisplay(I, flxCol.DESC1)).Trim.Length > 0 Then


                                ' Each row gets its own negative opening id. If the smallest
                                ' stored BILLTRANSID is -7, this row gets -8 and the next row -9,
                                ' because each insert is committed before the next lookup.
                                iOpeningID = GetNextOpeningID()

                                ' The id is zero-padded to 11 digits with the suffix ".001". For
                                ' -8, VB Format gives "-00000000008.001".
                                strSrNo = Format(iOpeningID, Replace(Space(11), " ", "0")) & "." & Format(1, Replace(Space(3), " ", "0"))
                                ' The name is cut to 40 characters and upper-cased before it is
                                ' used both for the item lookup and for DESC1.
                                strItemName = Mid((.GetDataDisplay(I, flxCol.DESC1)).Trim, 1, 40).ToUpper() 'SHORTPRODUCTNAME

                                ' GetItemID receives the code, rates, QGR and numeric godown of
                                ' the row. A result of 0 or less skips the insert and turns the
                                ' row red.
                                lItemID = GetItemID(strItemName, (.GetDataDisplay(I, flxCol.ITCODE)).Trim, CDbl(.GetDataDisplay(I, flxCol.PRATE)), CDbl(.GetDataDisplay(I, flxCol.SRATE)), CDbl(.GetDataDisplay(I, flxCol.MRP)), .GetDataDisplay(I, flxCol.QGR), CInt(Val(.GetDataDisplay(I, flxCol.GODOWN))))


                                ' RECUNIQ comes from the table's current maximum through GetMaxNo
                                ' and is fetched per row before the insert.
                                RecUniq = _Services.GetMaxNo("btrans", "RECUNIQ", "", _CONN)
                                strUID1 = String.Format("{0}", Format(0, Replace(Space(7), " ", "0"))).Trim()
                                ' Both halves are padded to 7 digits. RecUniq 42 gives the barcode
                                ' "0000000-0000042".
                                strUID2 = String.Format("{0}", Format(RecUniq, Replace(Space(7), " ", "0"))).Trim()

                                If lItemID > 0 Then

                                    ' Text values pass through MySqlHelper.EscapeString and
                                    ' numeric values through Val, so a blank cell becomes 0.
                                    ' BILLDT is 31 March of the year in the first four characters
                                    ' of _AcYear, written yyyy/MM/dd. MENU_TYPE is -100 and
                                    ' TAKATRANSID is -5. SMAN holds the entry date as dd/MM/yyyy,
                                    ' which the lookup, load and delete queries match on.
                                    xQuery = "insert into btrans (TRNASID,BILLTRANSID,SRNO,GODOWN,DESC1,DESC2,PCS,QTY,PPCS,PQTY,RATE,AMOUNT" & _
                                             ",ITEMCODE,COMPANYID,BILLDT,ITCODE,PRATE,SRATE,PBILL_ID,MRP" & _
                                             ",STDBARCD,MENU_TYPE,TAKATRANSID" & _
                                             ",SMAN,ITM_SUB_GRP,RECUNIQ,BARCODE" & _
                                             ") values (" & _
                                             "'" & strSrNo & "'" & _
                                             "," & iOpeningID & _
                                             "," & Val(.GetDataDisplay(I, flxCol.SRNO)) & _
                                             ",'" & "" & _
                                             "','" & MySqlHelper.EscapeString(strItemName) & _
                                             "','" & MySqlHelper.EscapeString(Mid((.GetDataDisplay(I, flxCol.DESC2)).Trim, 1, 80).ToUpper()) & _
                                             "'," & Val(.GetDataDisplay(I, flxCol.PCS)) & _
                                             "," & Val(.GetDataDisplay(I, flxCol.QTY)) & _
                                             "," & Val(.GetDataDisplay(I, flxCol.PCS)) & _
                                             "," & Val(.GetDataDisplay(I, flxCol.QTY)) & _
                                             "," & Val(.GetDataDisplay(I, flxCol.RATE)) & _
                                             "," & Val(.GetDataDisplay(I, flxCol.AMOUNT)) & _
                                             "," & lItemID & _
                                             "," & _companyid & _
                                             ",'" & Date.Parse("31/03/" & Mid(_AcYear, 1, 4)).ToString("yyyy/MM/dd") & _
                                             "','" & MySqlHelper.EscapeString((.GetDataDisplay(I, flxCol.ITCODE)).Trim) & _
                                             "'," & Val(.GetDataDisplay(I, flxCol.PRATE)) & _
                                             "," & Val(.GetDataDisplay(I, flxCol.SRATE)) & _
                                             "," & Val(.GetDataDisplay(I, flxCol.DBFID)) & _
                                             "," & Val(.GetDataDisplay(I, flxCol.MRP)) & _
                                             ",'" & MySqlHelper.EscapeString(.GetDataDisplay(I, flxCol.STDBARCD)) & _
                                             "'," & -100 & _
                                             "," & -5 & _
                                             ",'" & DateTime.Parse(dtEdit.EditValue).ToString("dd/MM/yyyy") & _
                                             "'," & Val(.GetDataDisplay(I, flxCol.GODOWN)) & _
                                             "," & RecUniq & _
                                             ",'" & strUID1 & "-" & strUID2 & _
                                             "');"

                                    ' blnFlg is overwritten on every inserted row; a failed row is
                                    ' remembered in blnFailed so SaveData reports it. A row skipped
                                    ' by the checks leaves it unchanged.
                                    blnFlg = _Services.ExecuteQuery(xQuery, True, _CONN)

                                    If blnFlg = True Then
                                        ' The grid row is marked saved only after the insert
                                        ' succeeds. UpdateFlag gets the DBFID of the row (0 for
                                        ' rows added through GetItemData).
                                        UpdateFlag(Val(.GetDataDisplay(I, flxCol.DBFID)))
                                        .Item(I, flxCol.FLG) = 1
                                    Else
                                        blnFailed = True
                                    End If

                                    ' Resets any red colouring left from an earlier failed
                                    ' attempt, whether or not this insert succeeded.
                                    .GetCellRange(I, flxCol.DESC1, I, flxCol.AMOUNT).StyleNew.ForeColor = Color.Black

                                Else
                                    .GetCellRange(I, flxCol.DESC1, I, flxCol.AMOUNT).StyleNew.ForeColor = Color.Red
                                End If
                            End If
                        End If

                        ' Steps once for every grid row, including the rows that were skipped.
                        pBar.PerformStep()
                        Application.DoEvents()
                    Next
                Else
                    XtraMessageBox.Show("There is no valid Product to save.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End With

        Catch ex As Exception
            blnFlg = False
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs after both success and exception, so the progress panel never stays visible and
            ' Save is always re-enabled.
            layProgress.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            btnSave.Enabled = True
        End Try

        Return blnFlg AndAlso Not blnFailed
    End Function

    ''' <summary>
    ''' Returns one below the smallest negative BILLTRANSID among MENU_TYPE -100 rows. With no such
    ''' rows, ifnull yields 0 and the result is -1. On a query error the message is shown and -1 is
    ''' returned.
    ''' </summary>
    Private Function GetNextOpeningID() As Integer
        Dim iLastNo As Integer = -1
        Dim xQuery As String = "select ifnull(min(BILLTRANSID),0) as id from btrans where (MENU_TYPE=-100) and (BILLTRANSID<0);" 'MENU_TYPE=-100 --> Opening Stock

        Dim dt As New DataTable

        Try

            dt = _Services.ExecuteQuery(xQuery, _CONN).Tables(0)

            If dt.Rows.Count > 0 Then
                iLastNo = Val(dt.Rows(0).Item("id")) - 1
            End If


        Catch ex As Exception
            XtraMessageBox.Show("[GetNextOpeningID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try

        Return iLastNo
    End Function

    ''' <summary>
    ''' Counts grid rows with a non-blank DESC1, whatever their FLG. Row 0 is the header and is
    ''' skipped. An error returns 0, which makes SaveData report that there is nothing to save.
    ''' </summary>
    Private Function TotalItems() As Integer
        Dim iTotalItems As Integer = 0

        Try
            With flxEntry
                For I As Integer = 1 To .Rows.Count - 1
                    If (.GetDataDisplay(I, flxCol.DESC1)).Trim.Length > 0 Then
                        iTotalItems = iTotalItems + 1
                    End If
                Next
            End With
        Catch ex As Exception
            iTotalItems = 0
            XtraMessageBox.Show("[TotalItems]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return iTotalItems
    End Function

    ''' <summary>
    ''' The Delete button is enabled only when at least one stored row has TAKATRANSID -5 and the
    ''' current date text in SMAN. If no service exists or the query fails, it stays disabled.
    ''' </summary>
    Private Sub GetStokExist()
        Dim xQuery As String = ""

        Try

            If IsNothing(_Services) = False Then

                xQuery = "select * from btrans where (takatransid=-5) and (sman='" & DateTime.Parse(dtEdit.EditValue).ToString("dd/MM/yyyy") & "');"

                btnDelete.Enabled = _Services.ExecuteQuery(xQuery, _CONN).Tables(0).Rows.Count > 0

            Else
                btnDelete.Enabled = False
            End If


        Catch ex As Exception
            btnDelete.Enabled = False
            XtraMessageBox.Show("[GetStokExist]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the grid with the stored rows for the selected date, ordered by SRNO. The grid
    ''' keeps one header row, so 3 stored rows give Rows.Count 4, and none gives just the header.
    ''' </summary>
    Private Sub LoadStckData()
        Dim strQry As String = "select * from btrans where (TAKATRANSID=-5) and (SMAN='" & DateTime.Parse(dtEdit.EditValue).ToString("dd/MM/yyyy") & "') ORDER BY SRNO;"
        Dim dt As New DataTable
        Dim rowCtr As Integer = 0

        Try

            If IsNothing(_Services) = False Then

                dt = _Services.ExecuteQuery(strQry, _CONN).Tables(0)

                flxEntry.Rows.Count = dt.Rows.Count + 1

                With flxEntry
                    'Copy Other data to model
                    For Each dr As DataRow In dt.Rows
                        rowCtr = rowCtr + 1
                        For Each dc As DataColumn In dt.Columns
                            ' Only btrans columns whose names match a grid column are copied; the
                            ' other columns of the select are ignored.
                            If FindColumn(dc.ColumnName) = True Then
                                .Item(rowCtr, dc.ColumnName) = dr(dc.ColumnName)
                            End If
                        Next

                        ' Loaded rows are flagged as saved so that a following Save does not
                        ' insert them a second time.
                        .Item(rowCtr, flxCol.FLG) = 1
                    Next
                End With


                ' Totals are refreshed only after a successful load, not when the service is
                ' missing.
                SetTotal()
            Else
                flxEntry.Rows.Count = 1
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[LoadStckData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Matches by column name, which is how LoadStckData maps btrans column names onto grid
    ''' columns.
    ''' </summary>
    Private Function FindColumn(ByVal pColName As String) As Boolean
        Dim blnFound As Boolean = False

        Try

            blnFound = flxEntry.Cols.Contains(pColName)

        Catch ex As Exception
            blnFound = False
            XtraMessageBox.Show("[FindColumn]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return blnFound
    End Function

    Private Sub dtEdit_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtEdit.EditValueChanged
        ' Case 0 is listed but behaves the same as any mode other than 2, reaching the refresh
        ' below.
        Select Case cmbMode.SelectedIndex
            Case 0

            Case 2
                XtraMessageBox.Show("Barcode Stock cann't be reloaded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
        End Select

        GetStokExist()
        ' GetStokExist runs first so the Delete button state follows the new date even if the load
        ' fails.
        LoadStckData()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If cmbMode.SelectedIndex = 2 Then
            Exit Sub
        End If

        Dim xQuery As String = ""

        Try
            ' A grid with only the header row has nothing to delete.
            If flxEntry.Rows.Count = 1 Then
                Exit Sub
            End If

            If XtraMessageBox.Show("Stock data will be lost." & vbNewLine & "Are you sure you want to delete all stock entries on this date?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                With flxEntry
                    pBar.Properties.Maximum = TotalItems()
                    pBar.Properties.Minimum = 0
                    pBar.EditValue = 0

                    layProgress.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    layProgress.Text = "Deleting Data..."


                    Application.DoEvents()

                    For I As Integer = 1 To .Rows.Count - 1
                        ' A row with DBFID 0 deletes every stored entry for the date. A row with a
                        ' DBFID deletes only entries whose PBILL_ID matches it. Each row sends its
                        ' own delete, so later rows may find nothing left.
                        If Val(.GetDataDisplay(I, flxCol.DBFID)) = 0 Then
                            xQuery = "delete from btrans where (TAKATRANSID=-5) and (SMAN='" & DateTime.Parse(dtEdit.EditValue).ToString("dd/MM/yyyy") & "');"
                        Else
                            xQuery = "delete from btrans where (PBILL_ID=" & Val(.GetDataDisplay(I, flxCol.DBFID)) & ") and (TAKATRANSID=-5) and (SMAN='" & DateTime.Parse(dtEdit.EditValue).ToString("dd/MM/yyyy") & "');"
                        End If

                        If _Services.ExecuteQuery(xQuery, True, _CONN) Then
                            ' Only in mode 0 is the matching stkdbf record set back to flag '0',
                            ' through OLEExecuteSQL, and only after its btrans delete succeeded.
                            If cmbMode.SelectedIndex = 0 Then
                                xQuery = "update stkdbf set stkdbf.flag='0' where (id=" & Val(.GetDataDisplay(I, flxCol.DBFID)) & ");"
                                OLEExecuteSQL(xQuery)
                            End If
                        End If

                        pBar.PerformStep()
                        Application.DoEvents()
                    Next

                    ' The grid itself is not cleared here. Its rows keep FLG 1, so a save right
                    ' after a delete inserts nothing until the date is reloaded.
                    btnDelete.Enabled = False
                    XtraMessageBox.Show("Entries have been deleted.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    layProgress.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                End With
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[Delete]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Fills two pairs of labels. LBL_TOT_QTY and LBL_TOT_AMT hold the stored sums of all
    ''' TAKATRANSID -5 rows for the company across every date, taken from the first group the query
    ''' returns. lblPcs and lblPRate hold the sums over the named rows now in the grid.
    ''' </summary>
    Private Sub SetTotal()
        Dim UOMQTY As Double = 0
        Dim mAmount As Double = 0

        Dim strQuery As String = ""
        Dim dt As New DataTable

        Try


            strQuery = "select " & _
                       "ifnull(sum(qty),0) as qty, " & _
                       "ifnull(sum(amount),0) as amount " & _
                       "from btrans " & _
                       "where (TAKATRANSID=-5) and (COMPANYID=" & _companyid & ") " & _
                       "group by MENU_TYPE;"

            Using da As New MySqlDataAdapter(strQuery, _CONN)
                da.Fill(dt)

            End Using

            ' With no stored rows both stored totals show 0.00.
            If dt.Rows.Count > 0 Then
                UOMQTY = Val(dt.Rows(0).Item("qty"))
                mAmount = Val(dt.Rows(0).Item("amount"))
            End If

            LBL_TOT_QTY.Text = UOMQTY.ToString("0.00")

            LBL_TOT_AMT.Text = mAmount.ToString("0.00")

            UOMQTY = 0
            mAmount = 0


            With flxEntry
                ' In mode 2 the grid sums are skipped and lblPcs and lblPRate show 0.
                If cmbMode.SelectedIndex <> 2 Then
                    For I As Integer = 1 To .Rows.Count - 1
                        If (.GetDataDisplay(I, flxCol.DESC1)).Trim.Length > 0 Then
                            UOMQTY = UOMQTY + Val(.GetDataDisplay(I, flxCol.QTY))
                            mAmount = mAmount + Val(.GetDataDisplay(I, flxCol.AMOUNT))
                        End If
                    Next
                End If

            End With

            lblPcs.Text = UOMQTY
            lblPRate.Text = mAmount.ToString("0.00")
        Catch ex As Exception
            XtraMessageBox.Show("[SetTotal]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up itemmaster by code and fills row mRow as a new unsaved line with quantity 1, FLG 0
    ''' and DBFID 0. A code with a dash carries its own rate: "ABC-250" looks up "ABC" and sets
    ''' SRATE, RATE, MRP and AMOUNT to 250. Without a dash, or with a non-numeric part after it,
    ''' RETAIL_RATE is used instead. Only the first two dash-separated parts are read.
    ''' </summary>
    Private Function GetItemData(ByVal itmcode As String, ByVal mRow As Integer) As Boolean
        Dim fnd As Boolean = False
        Dim s As String() = Nothing
        Dim strCode As String = ""
        Dim dRate As Double = 0
        Dim xQuery As String = ""
        Dim dt As New DataTable

        Try

            If itmcode.Trim.Length > 0 Then

                If itmcode.Contains("-") = True Then
                    s = itmcode.Split(New Char() {"-"c})

                    strCode = s(0)
                    dRate = Val(s(1))
                Else
                    strCode = itmcode
                End If

                xQuery = "select * from itemmaster where (ITCODE='" & MySqlHelper.EscapeString(strCode) & "') limit 1;"


                dt = _Services.ExecuteQuery(xQuery, _CONN).Tables(0)

                If dt.Rows.Count > 0 Then

                    With flxEntry
                        For Each dr As DataRow In dt.Rows
                            .Item(mRow, flxCol.ITCODE) = dr.Item("ITCODE")
                            .Item(mRow, flxCol.ITEMCODE) = dr.Item("TRNASID")
                            .Item(mRow, flxCol.DESC1) = dr.Item("ITEMNAME")
                            .Item(mRow, flxCol.DESC2) = dr.Item("ITEMDESC")

                            .Item(mRow, flxCol.PRATE) = dr.Item("ITEMRATE")
                            .Item(mRow, flxCol.SRATE) = IIf(dRate = 0, dr.Item("RETAIL_RATE"), dRate)

                            ' The full entered code, including any rate suffix, is kept as the
                            ' standard barcode that SaveData writes to STDBARCD.
                            .Item(mRow, flxCol.STDBARCD) = itmcode

                            ' SRNO follows the grid row index, so row 3 gets serial 3.
                            .Item(mRow, flxCol.SRNO) = mRow
                            .Item(mRow, flxCol.PCS) = 1
                            .Item(mRow, flxCol.QTY) = 1

                            .Item(mRow, flxCol.RATE) = IIf(dRate = 0, dr.Item("RETAIL_RATE"), dRate)
                            .Item(mRow, flxCol.AMOUNT) = Val(.Item(mRow, flxCol.RATE))

                            .Item(mRow, flxCol.FLG) = 0

                            ' The godown is left blank, so SaveData passes 0 for it to both
                            ' GetItemID and the insert.
                            .Item(mRow, flxCol.GODOWN) = ""
                            .Item(mRow, flxCol.MRP) = IIf(dRate = 0, dr.Item("RETAIL_RATE"), dRate)
                            .Item(mRow, flxCol.DBFID) = 0

                        Next
                    End With
                    fnd = True
                Else
                    XtraMessageBox.Show("Item Code doesn't exist", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                XtraMessageBox.Show("Invalid Item Code", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        Catch ex As Exception
            fnd = False
            XtraMessageBox.Show("[GetItemData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            s = Nothing
            dt.Dispose()
        End Try

        Return fnd
    End Function

#End Region

End Class
