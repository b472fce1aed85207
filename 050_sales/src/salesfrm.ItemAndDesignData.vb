' Helpers for the sales form's entry grid (flx_Entry). They read item, design, slab and stock rows
' from MySQL over the shared conn and copy the results into grid cells or show them in message
' boxes. SetDesignList fills the DESG drop-down with "DESIGN-ITEMNAME" entries, and GeDesignData
' strips a picked entry back to the design and fills that row. The autofill and navigation
' functions return codes that tell the caller which row or column to move to. Most methods catch
' their own errors and pass the message and method name to Exceptions, then return a default.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports GARRETRA.Core
Imports GARRETRA.Masters.Items

Partial Public Class salesfrm
    Inherits Form

#Region "GetIternmasterDetail"
    ''' <summary>
    ''' Returns every itemmaster column for the row whose TRNASID equals itemid. The table is handed
    ''' to the caller, so it is not disposed here. On failure the caller gets the empty table
    ''' created on the next line.
    ''' </summary>
    Private Function GetItemMasterData(ByVal itemid As Integer) As DataTable
        Dim mdtTable As New DataTable
        Dim mQuery = ""
        Try
            mQuery = "select * from itemmaster where (TRNASID=" & itemid & ");"
            mdtTable = _ComnFunc.GetData(mQuery, conn, False)
        Catch ex As Exception
            Exceptions(ex.Message, "GetItemMasterData")
        End Try
        Return mdtTable
    End Function
#End Region

#Region "GetBarcodeStock"
    ''' <summary>
    ''' Gives its results through balpcs and balqty rather than a return value. For example, if the
    ''' barcode's rows have ppcs 10 and spcs 3 and 2, then bal_pcs is 10 - 5 = 5.
    ''' </summary>
    Private Sub GetBarcodeStock(ByVal ubar As Integer, ByRef balpcs As Integer, ByRef balqty As Double)
        Dim mQuery As String = ""
        Dim mtblStock As New DataTable
        Try
            ' The outputs are reset first, so an unknown barcode or a failed query leaves both at
            ' zero instead of keeping the caller's old values.
            balpcs = 0
            balqty = 0

            ' ifnull counts sale rows with no pieces or quantity as zero. Grouping on ubar gives
            ' at most one row.
            mQuery = "select btrans.ppcs - sum(ifnull(btrans.spcs, 0)) as bal_pcs,btrans.pqty-sum(ifnull(btrans.sqty, 0)) as bal_qty from btrans where btrans.ubar = " & ubar & " group by btrans.ubar;"
            mtblStock = _ComnFunc.GetData(mQuery, conn, False)
            If mtblStock.Rows.Count > 0 Then
                balpcs = mtblStock.Rows(0).Item("bal_pcs")
                balqty = mtblStock.Rows(0).Item("bal_qty")
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBarcodeStock")
        Finally
            If Not IsNothing(mtblStock) Then mtblStock.Dispose()
        End Try
    End Sub
#End Region

#Region "GetDesignDetail"
    ''' <summary>
    ''' Looks up a design by exact name and writes its id, name, unit and rate into row mRow.
    ''' Returns True only when a match was written.
    ''' </summary>
    Private Function GetDesignData(pDesign As String, mRow As Integer) As Boolean
        Dim mRet As Boolean = False
        Dim mtblUniqBar As New DataTable
        Dim mQuery As String = "select TRNASID,DESIGN,RATE,PER from designmaster where (DESIGN='" & MySqlHelper.EscapeString(If(pDesign, "")) & "');"
        Try
            mtblUniqBar = Services.ExecuteQuery(mQuery, conn).Tables(0)
            If mtblUniqBar.Rows.Count > 0 Then
                flx_Entry(mRow, "DESIGN_ID") = Val(mtblUniqBar.Rows(0).Item("TRNASID"))
                flx_Entry(mRow, "DESG") = mtblUniqBar.Rows(0).Item("DESIGN").ToString
                ' Only the first character of PER is kept, upper-cased, so a stored value such as
                ' "mtr" becomes "M". This is the same single-letter form that SetPerField writes.
                flx_Entry(mRow, "PER") = Mid(mtblUniqBar.Rows(0).Item("PER"), 1, 1).ToUpper
                ' The rate is written to both ACITEMRATE and RATE. GeDesignData does the same, so
                ' this pair is kept together.
                flx_Entry(mRow, "ACITEMRATE") = Val(mtblUniqBar.Rows(0).Item("RATE"))
                flx_Entry(mRow, "RATE") = Val(mtblUniqBar.Rows(0).Item("RATE"))
                mRet = True
            Else
                MessageBox.Show("Design number doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Clearing DESIGN_ID marks the row as having no valid design, even if DESG still
                ' holds the text that was typed.
                flx_Entry(mRow, "DESIGN_ID") = 0
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetDesignData")
        Finally
            mtblUniqBar.Dispose()
        End Try
        Return mRet
    End Function
#End Region

#Region "GetPrtSlab"
    ''' <summary>
    ''' Finds the slab rate for a quantity, with both ends of the range inclusive. If no slab covers
    ''' Qty, or the query fails, it returns 0.
    ''' </summary>
    Private Function GetPartySlab(Qty As Double) As Double
        Dim mRet As Double = 0
        Dim mquery = ""
        Dim mtblPtySlab As New DataTable
        Try

            ' When ranges overlap, the slab with the largest tgram wins. For example, with slabs
            ' 0-500 at rate 2 and 400-1000 at rate 3, a Qty of 450 matches both, sorts 1000 first
            ' and returns 3.
            mquery = "select rate from `slabs` where (slabs.`fgram`<=" & Qty & ") and (slabs.`tgram` >=" & Qty & ") order by slabs.`tgram` desc limit 1;"
            mtblPtySlab = Services.ExecuteQuery(mquery, conn).Tables(0)
            If mtblPtySlab.Rows.Count > 0 Then
                mRet = mtblPtySlab.Rows(0)("rate")
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetPartySlab")
        Finally
            mtblPtySlab.Dispose()
        End Try
        Return mRet
    End Function
#End Region

#Region "GetDesignStockDetail"
    ''' <summary>
    ''' Shows a per-company stock balance for a design instead of returning it. Each result line
    ''' reads "COMPANY : BAL PCS=n : BAL QTY=q.".
    ''' </summary>
    Private Sub GetDesignStock(desgno As String)
        Dim mquery = ""
        Dim mtblStock As New DataTable
        Dim mResult As String = ""
        Try
            ' The design is matched with LIKE, and the sums are grouped by company id. The LEFT
            ' JOIN keeps btrans rows even when their COMPANYID has no companymaster row.
            mquery = "SELECT companymaster.`CoName` AS COMPANY, btrans.`DESG` AS DESIGN, " _
                & "(sum(btrans.`PPCS`)-sum(ifnull(btrans.`SPCS`, 0))) as PCS," _
                & "(sum(btrans.`PQTY`)-sum(ifnull(btrans.`SQTY`, 0))) as QTY " _
                & "FROM `btrans` LEFT JOIN `companymaster` ON (btrans.`COMPANYID`=companymaster.`TrnasID`) " _
                & "where (btrans.`DESG` like '" & MySqlHelper.EscapeString(If(desgno, "")) & "') GROUP BY  companymaster.`TrnasID` ORDER BY companymaster.`TrnasID`;"
            mtblStock = Services.ExecuteQuery(mquery, conn).Tables(0)

            For Each mrow As DataRow In mtblStock.Rows
                mResult = mResult & mrow.Item("COMPANY") & " : BAL PCS=" & mrow.Item("PCS") & " : BAL QTY=" & mrow.Item("QTY") & "." & vbNewLine
            Next
            ' An empty result builds no lines, so the "not found" branch covers both a design with
            ' no btrans rows and an empty query result.
            If mResult.Trim.Length > 0 Then
                MessageBox.Show(mResult, "Stock of Design " & desgno, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                MessageBox.Show("Design not found !", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetDesignStock")
        Finally
            mtblStock.Dispose()
        End Try
    End Sub
#End Region

#Region "GeDesignData"
    ''' <summary>
    ''' Fills row mRow from the design named in its DESG cell and returns True once at least one
    ''' result row has been copied. An empty cell shows a message and exits; the Finally still
    ''' disposes the table and False is returned.
    ''' </summary>
    Private Function GeDesignData(mRow As Integer) As Boolean
        Dim mRet As Boolean = False
        Dim mtblDesignData As New DataTable
        Dim mCurrDesign = flx_Entry.GetDataDisplay(mRow, "DESG")
        Dim mDesignNO() As String
        Dim mQuery As String = ""
        Try
            If mCurrDesign.Trim.Length = 0 Then MessageBox.Show("Invalid design.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk) : Exit Function
            ' Drop-down entries from SetDesignList have the form "DESIGN-ITEMNAME", so only the
            ' text before the first hyphen is kept. For example, "D101-SILK" becomes "D101".
            If mCurrDesign.Contains("-") Then
                mDesignNO = mCurrDesign.Split("-"c)
                mCurrDesign = mDesignNO(0)
            ElseIf IsNumeric(mCurrDesign) Then
                Try
                    mCurrDesign = Services.ExecuteQuery("select DESIGN from designmaster where TRNASID=" & Val(mCurrDesign) & " limit 1;", conn).Tables(0).Rows(0).Item("DESIGN")
                Catch ex As Exception
                    MessageBox.Show("Invalid design.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End Try
            End If
            ' Two query shapes are used. The plain form takes the design's own RATE with at most
            ' one row. The catalogue form, used only when catalogues are enabled and cmbCat.Tag is
            ' non-zero, takes RATE from catlogtrans and has no limit.
            If APP_OPTIONS.CO_SALE_ENBL_CATLOG = "0" Then
                mQuery = "SELECT 1 AS QTY,IFNULL(itemmaster.ITEMNAME, '') AS DESC1," _
                      & "designmaster.DESIGN AS DESG,designmaster.CUT,IFNULL(itemmaster.TrnasID, 0) AS ITEMCODE,SUBSTRING(designmaster.PER,1,1) AS PER ," _
                      & "designmaster.RATE,designmaster.PACK FROM designmaster LEFT OUTER JOIN itemmaster " _
                      & "ON (designmaster.QUALITYID = itemmaster.TRNASID) WHERE (designmaster.DESIGN='" & MySqlHelper.EscapeString(mCurrDesign) & "') limit 1;"
            Else
                If Not Val(cmbCat.Tag) = 0 Then
                    mQuery = "SELECT 1 AS QTY,catlog.TrnasID AS CATID,catlog.CAT,catlogtrans.RATE,designmaster.DESIGN AS DESG, " _
                           & "SUBSTRING(designmaster.PER, 1, 1) AS PER,itemmaster.`ITEMNAME` AS DESC1,itemmaster.`TRNASID` AS ITEMCODE, " _
                           & "designmaster.`CUT`,designmaster.`PACK` FROM catlog INNER JOIN catlogtrans ON " _
                           & "(catlog.TrnasID = catlogtrans.CATID) INNER JOIN designmaster ON " _
                           & "(catlogtrans.DISGID = designmaster.TRNASID) INNER JOIN `itemmaster` ON " _
                           & "(itemmaster.`TRNASID` = designmaster.`QUALITYID`) WHERE (designmaster.DESIGN='" & MySqlHelper.EscapeString(mCurrDesign) & "');"
                Else
                    mQuery = "SELECT 1 AS QTY,IFNULL(itemmaster.ITEMNAME, '') AS DESC1," _
                            & "designmaster.DESIGN AS DESG,designmaster.CUT,IFNULL(itemmaster.TrnasID, 0) AS ITEMCODE,SUBSTRING(designmaster.PER,1,1) AS PER ," _
                            & "designmaster.RATE,designmaster.PACK FROM designmaster LEFT OUTER JOIN itemmaster " _
                            & "ON (designmaster.QUALITYID = itemmaster.TRNASID) WHERE (designmaster.DESIGN='" & MySqlHelper.EscapeString(mCurrDesign) & "') limit 1;"
                End If
            End If

            ' Every result row is written into the same grid row mRow. When the catalogue query
            ' returns several rows, the values from the last row are the ones that remain.
            mtblDesignData = Services.ExecuteQuery(mQuery, conn).Tables(0)
            If mtblDesignData.Rows.Count > 0 Then
                For Each mDataRow As DataRow In mtblDesignData.Rows
                    For Each mColumn As DataColumn In mtblDesignData.Columns
                        ' Only result columns accepted by SearchColumns are copied, so aliases
                        ' such as QTY, DESC1 and ITEMCODE have to match the grid's column names to
                        ' be written. The constant "1 AS QTY" sets the quantity to 1.
                        If SearchColumns(mColumn.ColumnName) = True Then
                            Select Case mColumn.ColumnName.ToUpper
                                Case "RATE"
                                    flx_Entry(mRow, mColumn.ColumnName) = mDataRow.Item(mColumn.ColumnName)
                                    flx_Entry(mRow, "ACITEMRATE") = mDataRow.Item(mColumn.ColumnName)
                                Case Else
                                    flx_Entry(mRow, mColumn.ColumnName) = mDataRow.Item(mColumn.ColumnName)
                            End Select
                        End If
                    Next
                Next
                mRet = True
            End If
        Catch ex As Exception
            mRet = False
            Exceptions(ex.Message, "GeDesignData")
        Finally
            mtblDesignData.Dispose()
        End Try
        Return mRet
    End Function
#End Region

#Region "set party wise  value"
    ''' <summary>
    ''' Copies the value in cell (mRow, mcol) down to other rows of the same party. Rows are matched
    ''' by PARTY_ID, or by PARTY_GROUP when the id is zero. Cells that already hold a positive value
    ''' keep it. Each matched row is recalculated by EvaluatateFormulaAndTotals.
    ''' </summary>
    Private Function SetPartyAutoFill(ByVal mRow As Integer, ByVal mcol As Integer) As Integer
        ' The return value is a navigation code. It is 1 when the source value is not positive.
        ' Otherwise it is the index of the first row of another party whose cell in mcol is empty,
        ' or -1 when the last matched row is the grid's last row. After an exception it is mcol.
        Dim mRet As Integer = 1
        Dim mcurrvalue As Double = 0
        Dim firstRow = 0
        Dim lastrow As Integer = 0
        Dim mGroupName As String = ""
        Try
            With flx_Entry
                mcurrvalue = Val(.GetDataDisplay(mRow, mcol))
                If mcurrvalue <= 0 Then Return mRet
                ' Despite its name, firstRow holds the party id of the source row, not a row
                ' index.
                firstRow = CInt(Val(.GetDataDisplay(mRow, "PARTY_ID")))
                If firstRow = 0 Then
                    If SearchColumns("PARTY_GROUP") = True Then
                        mGroupName = .GetDataDisplay(mRow, "PARTY_GROUP")
                        ' Row 0 is skipped and the scan starts at row 1.
                        For i As Integer = 1 To .Rows.Count - 1
                            If .GetDataDisplay(i, "PARTY_GROUP") = mGroupName Then
                                If Val(.GetDataDisplay(i, mcol)) <= 0 Then
                                    .Item(i, mcol) = mcurrvalue
                                End If
                                EvaluatateFormulaAndTotals(i)
                                mRet = mRet + 1
                                lastrow = i
                            Else
                                If Val(.GetDataDisplay(i, mcol)) <= 0 Then
                                    ' For example, with rows 1-3 for party 7 and row 4 for party 9
                                    ' with an empty cell: rows 1-3 are filled, then mRet becomes 4
                                    ' and the loop exits. Since lastrow 3 is below the final row
                                    ' index, 4 is returned.
                                    mRet = i
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                Else
                    For i As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(i, "PARTY_ID")) = firstRow Then
                            If Val(.GetDataDisplay(i, mcol)) <= 0 Then
                                .Item(i, mcol) = mcurrvalue
                            End If
                            EvaluatateFormulaAndTotals(i)
                            mRet = mRet + 1
                            lastrow = i
                        Else
                            If Val(.GetDataDisplay(i, mcol)) <= 0 Then
                                mRet = i
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' The empty Then branch keeps mRet. Only when the last matched row is the final
                ' grid row is the result turned into -1.
                If lastrow < .Rows.Count - 1 Then
                Else
                    mRet = -1
                End If
            End With

        Catch ex As Exception
            mRet = mcol
            Exceptions(ex.Message, "SetPartyAutoFill")
        End Try
        Return mRet
    End Function
#End Region


#Region "SetAutoFill"
    ''' <summary>
    ''' Unlike SetPartyAutoFill, this overwrites mcol in every row from 1 to the end, even cells
    ''' that already hold a value, and then recalculates each row and the net amount.
    ''' </summary>
    Private Function SetAutoFill(ByVal mRow As Integer, ByVal mcol As Integer) As Integer
        Dim mRet As Integer = 1
        Dim mcurrvalue As Double = 0
        Dim lastrow As Integer = 0
        Try
            With flx_Entry
                mcurrvalue = Val(.GetDataDisplay(mRow, mcol))
                If mcurrvalue <= 0 Then Return mRet
                For i As Integer = 1 To .Rows.Count - 1
                    .Item(i, mcol) = mcurrvalue
                    EvaluatateFormulaAndTotals(i)
                    mRet = mRet + 1
                    lastrow = i
                Next
                CalculateNETAmount(True)
                ' After the full loop, lastrow equals Rows.Count - 1, and with no data rows both
                ' sides are 0. So a positive source value that causes no error always yields -1.
                If lastrow < .Rows.Count - 1 Then
                Else
                    mRet = -1
                End If
            End With

        Catch ex As Exception
            mRet = mcol
            Exceptions(ex.Message, "SetAutoFill")
        End Try
        Return mRet
    End Function
#End Region

#Region "Enable row of Grid - Item_Entry"
    ''' <summary>
    ''' Nextrow / NextColumn check process
    ''' </summary>
    Private Function MoveToNextCol(ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        ' The result is the index of the next visible column to the right whose cell back colour
        ' differs from _bckColor, or -1 when there is none or currentCol is the last column.
        Dim mRet As Integer = -1
        Dim mbckColor As C1.Win.C1FlexGrid.CellRange
        Try
            With flx_Entry
                Select Case currentCol
                    Case .Cols.Count - 1
                        mRet = -1
                    Case Else
                        For i As Integer = currentCol + 1 To (.Cols.Count - 1)
                            If DirectCast(.Cols.Item(i), C1.Win.C1FlexGrid.Column).Visible = False Then Continue For

                            mbckColor = .GetCellRange(currentRow, i, currentRow, i)

                            ' A cell painted with _bckColor is treated as one to skip, so the
                            ' colour check decides which columns accept input.
                            If mbckColor.StyleDisplay.BackColor <> _bckColor Then
                                mRet = i
                                Exit For
                            End If
                        Next
                End Select

                If mRet < 0 Then
                    Select Case mRet
                        Case -1
                        Case Else
                            If currentRow = .Rows.Count - 1 Then
                                mRet = -2
                            Else
                                mRet = -3
                            End If
                    End Select
                End If
            End With
        Catch ex As Exception
            ' On an error the message is shown and whatever index was found so far is returned.
            MessageBox.Show("[MoveToNextCol]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            mbckColor = Nothing
        End Try
        Return mRet
    End Function
#End Region

#Region "Set Bill PEr field value"
    ''' <summary>
    ''' Derives the unit letter from CUT. A blank or zero CUT gives "P" and any other value gives
    ''' "M". This only happens when both PER and CUT columns are found, CO_SYSTEM_SET_PER_FILD is
    ''' "1", and the edited column is not PER itself, so a PER value typed by the user is not
    ''' overwritten.
    ''' </summary>
    Private Sub SetPerField(mrow As Integer, mcol As Integer)
        Try
            With flx_Entry
                If SearchColumns("PER") = True Then
                    If Not mcol = .Cols("PER").Index Then
                        If SearchColumns("PER") = True Then
                            If SearchColumns("CUT") = True Then
                                If APP_OPTIONS.CO_SYSTEM_SET_PER_FILD = "1" Then
                                    If Val(.GetDataDisplay(mrow, "CUT")) = 0 Then
                                        .Item(mrow, "PER") = "P"
                                    Else
                                        .Item(mrow, "PER") = "M"
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Set Design Dropdown of flex"
    ''' <summary>
    ''' Rebuilds the DESG column's ComboList as pipe-separated "DESIGN" or "DESIGN-ITEMNAME"
    ''' entries. Nothing is changed when the grid has no DESG column, and the list is loaded only
    ''' when FindColumn("DESIGN") is non-zero.
    ''' </summary>
    Private Sub SetDesignList()
        Dim mStrFilterList As String = "|"
        Dim mtblDesign As New DataTable
        Dim mQuery = ""
        Try
            With flx_Entry
                If IsNothing(.Cols("DESG")) = True Then Exit Sub
                With DirectCast(.Cols("DESG"), C1.Win.C1FlexGrid.Column)
                    .ComboList = ""
                    If FindColumn("DESIGN") <> 0 Then
                        ' With no category in cmbCat.Tag the full design list is loaded, and both
                        ' option values run the same query. With a category, the list is limited
                        ' to the designs in the catalogue named by cmbCat.Text.
                        If Val(cmbCat.Tag) = 0 Then
                            If APP_OPTIONS.CO_SALE_ENBL_CATLOG = "1" Then
                                ' The INNER JOIN leaves out designs whose QUALITYID has no
                                ' itemmaster row. An empty item name gives the bare design with no
                                ' hyphen.
                                mQuery = "SELECT CONCAT(designmaster.DESIGN,(CASE WHEN IFNULL(itemmaster.ITEMNAME,'')='' THEN '' ELSE CONCAT('-',itemmaster.ITEMNAME) END)) AS `DESIGN` FROM designmaster INNER JOIN itemmaster ON (itemmaster.TRNASID=designmaster.QUALITYID) ORDER BY DESIGN;"
                            Else
                                mQuery = "SELECT CONCAT(designmaster.DESIGN,(CASE WHEN IFNULL(itemmaster.ITEMNAME,'')='' THEN '' ELSE CONCAT('-',itemmaster.ITEMNAME) END)) AS `DESIGN` FROM designmaster INNER JOIN itemmaster ON (itemmaster.TRNASID=designmaster.QUALITYID) ORDER BY DESIGN;"
                            End If

                        Else
                            mQuery = "SELECT CONCAT(designmaster.DESIGN,(CASE WHEN IFNULL(itemmaster.ITEMNAME,'')='' THEN '' ELSE CONCAT('-',itemmaster.ITEMNAME) END)) AS `DESIGN` FROM CATLOG INNER JOIN catlogtrans ON (catlog.TrnasID = catlogtrans.CATID) INNER JOIN designmaster ON (catlogtrans.DISGID = designmaster.TRNASID) INNER JOIN itemmaster ON (itemmaster.TRNASID=designmaster.QUALITYID) WHERE (catlog.CAT='" & MySqlHelper.EscapeString(If(cmbCat.Text, "")) & "') ORDER BY DESIGN;"
                        End If
                        mtblDesign = Services.ExecuteQuery(mQuery, conn).Tables(0)
                        For Each mRow As DataRow In mtblDesign.Rows
                            mStrFilterList = mStrFilterList & mRow("DESIGN") & "|"
                        Next
                        ' The leading "|" is kept and only the trailing one is dropped. For
                        ' example, "|D1-SILK|D2|" becomes "|D1-SILK|D2". With no rows, "|" becomes
                        ' an empty list.
                        mStrFilterList = Mid(mStrFilterList, 1, mStrFilterList.Length - 1)
                        .ComboList = mStrFilterList
                    End If
                End With
            End With
        Catch ex As Exception
            MessageBox.Show("[SetDesignList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            mtblDesign.Dispose()
        End Try
    End Sub
#End Region


    'Code for Focus cursor on first column (After any selection from hiden list)
#Region "Focus Column Cursor"
    ''' <summary>
    ''' Puts the grid's current column back on the entry column that matches the active mode after a
    ''' pick from the hidden list. The barcode mode also calls Select and Focus on the grid; the
    ''' other branches only set Col.
    ''' </summary>
    Private Sub FocusToColumn()
        With flx_Entry
            If BARCODE_ENTRY = True Then
                .Select()
                .Focus()
                .Col = 1
            ElseIf CATLOG_ENBL = True Then
                If SearchColumns("DESG") = True Then
                    If DirectCast(.Cols("DESG"), C1.Win.C1FlexGrid.Column).Visible = True Then
                        .Col = .Cols("DESG").Index
                    Else
                        .Col = .Cols("DESC1").Index
                    End If
                Else
                    .Col = .Cols("DESC1").Index
                End If
            Else
                ' LISTERTYPE picks the lookup column: ITCODE, UID, UBAR or DESG, with DESC1 for
                ' any other value.
                If LISTERTYPE = "CODE LIST" Then
                    .Col = .Cols("ITCODE").Index
                ElseIf LISTERTYPE = "UBAR" Then

                    .Col = .Cols("UID").Index

                ElseIf LISTERTYPE = "UNQBAR" Then

                    .Col = .Cols("UBAR").Index

                ElseIf LISTERTYPE = "DESIGN" Then

                    .Col = .Cols("DESG").Index

                Else
                    .Col = .Cols("DESC1").Index
                End If
            End If
        End With
    End Sub
#End Region

#Region "Set Grd Sr No"
    ''' <summary>
    ''' Writes serial labels into column 0 of each data row, zero-padded below 10. For example, row
    ''' 3 gets "03." and row 12 gets "12.".
    ''' </summary>
    Private Sub SetGrdSrNos(flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            With flx
                ' A grid that has only its row 0 is left untouched. Any error while writing is
                ' ignored.
                If .Rows.Count <= 1 Then Exit Sub
                For i As Integer = 1 To (.Rows.Count - 1)
                    .Item(i, 0) = IIf(i <= 9, "0" & i.ToString(), i.ToString()) & "."
                Next
            End With
        Catch ex As Exception

        End Try
    End Sub
#End Region
End Class
