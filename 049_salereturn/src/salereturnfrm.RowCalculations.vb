' Row-level calculations for the sale return entry grid (flx_Entry): moving to the next editable
' column, fold quantity adjustment, filling a row from the design master, building the design
' drop-down, numbering rows, checking add/less rows, evaluating column formulas with totals, and
' computing the net bill amount. SetDesignList offers entries shaped "DESIGN-ITEMNAME", and
' GeDesignData splits them back to the design name. EvaluatateFormulaAndTotals calls CalculateFold
' first and writes column totals into row 0 of flx_ETotals. CalculateNETAmount starts from the
' Amount total there, so formulas must be evaluated before the net amount is computed. The net
' results are left in the shared fields NET_AMOUNT, ACTUAL_NET_AMOUNT and mdDifference.
Imports System.Data.DataTable
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports RaldaDor
Imports ColumnCheckEx.ColumnCheckFX
Imports GARRETRA.Common
Imports GARRETRA.Masters
Imports GARRETRA.Masters.Items
Imports GARRETRA.Common.comfunc
Imports ExpressionEv.ComputeExpressions
Imports GARRETRA.Options
Imports GARRETRA.UserManager
Imports printdilog
Imports GARRETRA.Printing
Imports GARRETRA
Imports procSecurity

Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"

#End Region
#Region "Common Functions"

    '=== Move Current Cell To Next Visible Editable Column 

    Private Function MoveToNextCol(ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        ' Returns the index of the first visible column to the right of currentCol, in the same
        ' row, whose displayed back colour is not _bckColor, or -1 if there is none. Example:
        ' currentCol 2, column 3 hidden, column 4 painted _bckColor, column 5 plain gives 5.
        Dim mIdx As Integer = -1, _
            CellRng As CellRange

        Try
            With flx_Entry
                If currentCol = (.Cols.Count - 1) Then
                    mIdx = -1
                Else
                    For i As Integer = currentCol + 1 To .Cols.Count - 1
                        If .Cols(i).Visible = True Then
                            CellRng = .GetCellRange(currentRow, i, currentRow, i)

                            ' Cells painted with _bckColor are passed over; only a cell with a
                            ' different colour can be the target.
                            If CellRng.StyleDisplay.BackColor = _bckColor Then

                            Else
                                mIdx = i
                                Exit For
                            End If
                        End If
                    Next
                End If

                If mIdx < 0 Then
                    If mIdx = -1 Then

                    Else
                        If currentRow = (.Rows.Count - 1) Then
                            mIdx = -2
                        Else
                            mIdx = -3
                        End If
                    End If
                End If

            End With
        Catch ex As Exception
            ' After an error the message is shown and whatever index was found so far, usually -1,
            ' is returned.
            MessageBox.Show("[MoveToNextCol]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            CellRng = Nothing
        End Try
        Return mIdx
    End Function

    Private Sub CalculateFold(ByVal mRow As Integer)
        Dim mFold As Double = 0, _
            mFoldLess As Double = 0, _
            mGoodsQty As Double = 0

        Try
            '=== IF OPTION IS ENABLED FOR FOLD CALCULATION

            If Val(APP_OPTIONS.CO_SALE_ENBL_FOLD) = 1 Then
                ' Works only when both FOLD and GQTY columns exist; qty is then always
                ' overwritten, and FOLDLESS only if that column is present.
                If SearchColumns("FOLD") And SearchColumns("GQTY") Then
                    ' FOLD is a percentage in which 100 means no change, so only the excess or
                    ' shortfall over 100 is used.
                    mFold = Val(flx_Entry.GetDataDisplay(mRow, "FOLD")) - 100

                    mGoodsQty = Val(flx_Entry.GetDataDisplay(mRow, "GQTY"))

                    ' Example: FOLD 102 and GQTY 50 give mFold 2 and foldless 1, so qty becomes
                    ' 51; FOLD 98 gives foldless -1 and qty 49.
                    mFoldLess = mGoodsQty * mFold * 0.01

                    '=== SET FOLDLESS QTY IN FOLDLESS COLUMN

                    If SearchColumns("FOLDLESS") Then flx_Entry.Item(mRow, "FOLDLESS") = mFoldLess

                    '=== SET NET QUANTITY IN qty COLUMN

                    flx_Entry.Item(mRow, "qty") = (mGoodsQty + mFoldLess)
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateFold")
        End Try

    End Sub

    Private Function GeDesignData(ByVal mRow As Integer) As Boolean
        Dim mReturn As Boolean = False, mQry As String = ""
        ' The DESG text may be a combo entry such as "D10-Silk", a numeric design id, or a plain
        ' design name.
        Dim mDesign As String = flx_Entry.GetDataDisplay(mRow, "DESG")
        Dim tempstr() As String
        Dim ALrsDesgid As New DataTable

        Try
            ' Blank input shows a message and returns False without running any query.
            If Not mDesign.Trim.Length > 0 Then
                MessageBox.Show("Invalid design.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            '=== If "-" Found Then Take First Part, Else Use Whole Design Name
            If mDesign.Contains("-") Then
                ' Only the text before the first hyphen is kept, which strips the item name that
                ' SetDesignList appends.
                tempstr = mDesign.Split("-")
                mDesign = tempstr(0)
            ElseIf IsNumeric(mDesign) Then
                Try
                    ' A numeric value is treated as a designmaster TRNASID. If no row matches,
                    ' Rows(0) throws, a message is shown, and the number itself is then used as
                    ' the design name below.
                    mDesign = Services.ExecuteQuery("select DESIGN from designmaster where TRNASID=" & Val(mDesign) & " limit 1;", conn).Tables(0).Rows(0)("DESIGN")
                Catch ex As Exception
                    MessageBox.Show("Invalid design.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            End If

            If APP_OPTIONS.CO_SALE_ENBL_CATLOG = "0" Then
                ' Fetches at most one design row with QTY fixed at 1. When no item matches the
                ' quality, the item name falls back to '' and the item code to 0, and PER is cut
                ' to its first character. EscapeString keeps quotes in the name from breaking the
                ' literal.
                mQry = "SELECT 1 AS QTY," & _
                        "IFNULL(itemmaster.ITEMNAME, '') AS DESC1," & _
                        "designmaster.DESIGN AS DESG," & _
                        "designmaster.CUT," & _
                        "IFNULL(itemmaster.TrnasID, 0) AS ITEMCODE," & _
                        "SUBSTRING(designmaster.PER,1,1) AS PER ," & _
                        "designmaster.RATE," & _
                        "designmaster.PACK" & _
                        " FROM designmaster LEFT OUTER JOIN" & _
                        " itemmaster ON (designmaster.QUALITYID = itemmaster.TRNASID)" & _
                        " WHERE (designmaster.DESIGN='" & MySqlHelper.EscapeString(mDesign) & "')" & _
                        " limit 1;"
            Else
                mQry = "SELECT 1 AS QTY,IFNULL(itemmaster.ITEMNAME, '') AS DESC1," & _
                              "designmaster.DESIGN AS DESG," & _
                              "designmaster.CUT," & _
                              "IFNULL(itemmaster.TrnasID, 0) AS ITEMCODE," & _
                              "SUBSTRING(designmaster.PER,1,1) AS PER ," & _
                              "designmaster.RATE," & _
                              "designmaster.PACK" & _
                              " FROM designmaster LEFT OUTER JOIN" & _
                              " itemmaster ON (designmaster.QUALITYID = itemmaster.TRNASID)" & _
                              " WHERE (designmaster.DESIGN='" & MySqlHelper.EscapeString(mDesign) & "')" & _
                              " limit 1;"
            End If

            ALrsDesgid = Services.ExecuteQuery(mQry, conn).Tables(0)

            ' The row count is used as a Boolean, so zero rows leaves the result False and the
            ' grid unchanged.
            If ALrsDesgid.Rows.Count Then
                For Each DR As DataRow In ALrsDesgid.Rows()
                    For Each dC As DataColumn In ALrsDesgid.Columns()
                        ' Only result columns that have a matching grid column are copied, so the
                        ' grid layout decides which fields get filled. RATE is also copied into
                        ' ACITEMRATE.
                        If SearchColumns(dC.ColumnName) Then
                            Select Case dC.ColumnName.ToUpper
                                Case "RATE"
                                    flx_Entry.Item(mRow, dC.ColumnName) = DR(dC.ColumnName)
                                    flx_Entry.Item(mRow, "ACITEMRATE") = DR(dC.ColumnName)
                                Case Else
                                    flx_Entry.Item(mRow, dC.ColumnName) = DR(dC.ColumnName)
                            End Select
                        End If
                    Next
                Next

                mReturn = True
            End If
        Catch ex As Exception
            mReturn = False
            Exceptions(ex.Message, "GeDesignData")
        Finally
            ALrsDesgid.Dispose()
        End Try

        Return mReturn
    End Function

    Private Sub SetDesignList()
        Dim mCombolist As String = "|"
        Dim ALrsDesgid As New DataTable
        Dim mQry As String = ""

        Try
            With flx_Entry
                ' With no DESG column the sub exits; Finally still disposes the table.
                If IsNothing(.Cols("DESG")) Then Exit Sub

                .Cols("DESG").ComboList = ""

                If Not FindColumn("DESIGN") < 0 Then
                    If APP_OPTIONS.CO_SALE_ENBL_CATLOG = "1" Then
                        ' Each entry is the design name, followed by "-" and the item name when
                        ' that name is not blank. The inner join leaves out designs whose quality
                        ' has no item row.
                        mQry = "SELECT CONCAT(designmaster.DESIGN,(CASE WHEN IFNULL(itemmaster.ITEMNAME,'')='' THEN '' ELSE CONCAT('-',itemmaster.ITEMNAME) END)) AS `DESIGN` FROM designmaster INNER JOIN itemmaster ON (itemmaster.TRNASID=designmaster.QUALITYID) ORDER BY DESIGN;"
                    Else
                        mQry = "SELECT CONCAT(designmaster.DESIGN,(CASE WHEN IFNULL(itemmaster.ITEMNAME,'')='' THEN '' ELSE CONCAT('-',itemmaster.ITEMNAME) END)) AS `DESIGN` FROM designmaster INNER JOIN itemmaster ON (itemmaster.TRNASID=designmaster.QUALITYID) ORDER BY DESIGN;"
                    End If

                    ALrsDesgid = Services.ExecuteQuery(mQry, conn).Tables(0)

                    For Each DR As DataRow In ALrsDesgid.Rows()
                        ' The list starts with "|", which C1FlexGrid reads as an editable combo,
                        ' so names not in the list can still be typed.
                        mCombolist = mCombolist & DR("DESIGN") & "|"
                    Next
                    ' Removes the trailing pipe. Rows "D1-Silk" and "D2" give "|D1-Silk|D2"; no
                    ' rows turn "|" into "", leaving no choices.
                    mCombolist = Mid(mCombolist, 1, mCombolist.Length - 1)

                    .Cols("DESG").ComboList = mCombolist
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("[SetDesignList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ALrsDesgid.Dispose()
        End Try

    End Sub

    Private Sub SetGrdSrNos(ByVal flx As C1FlexGrid)
        Dim mRow As Integer = 0

        Try
            If flx.Rows.Count <= 1 Then Exit Try

            ' Row 0 is the header. Rows 1 to 9 get a leading zero ("07."), and later rows print
            ' as-is ("12.").
            For mRow = 1 To (flx.Rows.Count - 1)
                flx.Item(mRow, 0) = IIf(mRow <= 9, "0" & mRow.ToString(), mRow.ToString) & "."
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNos")
        End Try
    End Sub

    Private Function ValidateRow(ByVal flx As C1FlexGrid) As Boolean
        Dim mReturn As Boolean = False, mRow As Integer = 0

        Try
            ' A grid holding only its header row counts as valid.
            If flx.Rows.Count = 1 Then
                mReturn = True
                Exit Try
            End If

            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    ' The entry grid has no row checks here; any grid name other than these two
                    ' returns False.
                    mReturn = True
                Case "flx_AddLess".ToUpper
                    With flx
                        For mRow = 1 To (.Rows.Count - 1)
                            ' Every add/less row needs RateAmount and OnAmount both present and
                            ' above zero. The first row that fails shows a message and makes the
                            ' result False.
                            If IsDBNull(.Item(mRow, flxALCols.RateAmount)) Or IsDBNull(.Item(mRow, flxALCols.OnAmount)) Then
                                MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbCrLf & "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                mReturn = False
                                Exit For
                            Else
                                If Val(.Item(mRow, flxALCols.RateAmount)) > 0 And Val(.Item(mRow, flxALCols.OnAmount)) > 0 Then
                                    mReturn = True
                                Else
                                    MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbCrLf & "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                    mReturn = False
                                    Exit For
                                End If
                            End If
                        Next
                    End With
            End Select

        Catch ex As Exception
            Exceptions(ex.Message, "ValidateRow")
        End Try

        Return mReturn
    End Function

    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim ALvFromulaParts() As String = Nothing
        ' The item code is read before the Try block and passed to every GSTItemwiseManage call
        ' below.
        Dim mItemCode As Integer = flx_Entry.Item(mRow, "itemcode")

        Me.Cursor = Cursors.WaitCursor

        Try
            ' GSTItemwiseManage runs once before the loop, again after each column that has
            ' UserData, and once more at the end.
            _ComnFunc.GSTItemwiseManage(_ITEMWISE_GST, txtmsk_Date.Text, flx_Entry, mRow, _CompanyID, Val(txt_Account.Tag), conn, mItemCode, cmb_invtype.Text, state_code)
            With flx_Entry
                ' The fold step runs first, so qty is updated before any column formula is
                ' evaluated.
                CalculateFold(mRow)
                ' Columns are processed left to right, so a formula sees new values of the columns
                ' to its left and old values of those to its right.
                For count As Integer = 1 To (.Cols.Count - 1)
                    If .Cols(count).Visible Then
                        If Not IsNothing(.Cols(count).UserData) Then
                            ' UserData is pipe-separated. Part 1 "0" zeroes Amount when Rate is
                            ' not positive, part 2 "1" marks a totalled column, and part 3 holds
                            ' the formula. Fewer than four parts throws, and the Catch then skips
                            ' all remaining columns.
                            ALvFromulaParts = .Cols(count).UserData.ToString.Split("|")

                            If ALvFromulaParts(3).Trim.Length > 0 Then
                                ' A formula starting with "IIF{" goes to the multi-decision
                                ' evaluator. Amount is rounded to two decimals and only computed
                                ' while Rate is above zero.
                                If Mid(ALvFromulaParts(3).ToString, 1, 4).ToUpper = "IIF{" Then
                                    If .Cols(count).Name.ToUpper = "Amount".ToUpper Then

                                        If Val(.Item(mRow, "Rate")) > 0 Then
                                            flx_Entry.Item(mRow, count) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, ALvFromulaParts(3)), "0.00")
                                        Else
                                            If ALvFromulaParts(1) = "0" Then .Item(mRow, "Amount") = 0
                                        End If
                                    Else
                                        flx_Entry.Item(mRow, count) = EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, ALvFromulaParts(3))
                                    End If
                                ElseIf .Cols(count).Name.ToUpper = "Rate".ToUpper Then
                                    ' A Rate column with a plain formula is computed from the item
                                    ' VAT rate for the entry date and state, to two decimals.
                                    flx_Entry.Item(mRow, count) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, count, txtmsk_Date.Text, state_code), "0.00")
                                ElseIf .Cols(count).Name.ToUpper = "Amount".ToUpper Then
                                    If Val(.Item(mRow, "Rate")) > 0 Then
                                        flx_Entry.Item(mRow, count) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, ALvFromulaParts(3), "", 0, 0, False), "0.00")
                                    Else
                                        If ALvFromulaParts(1) = "0" Then .Item(mRow, "Amount") = 0
                                    End If
                                Else
                                    flx_Entry.Item(mRow, count) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, ALvFromulaParts(3), "", 0, 0, False), "0.00")
                                End If
                            Else
                                If .Cols(count).Name.ToUpper = "Rate".ToUpper Then
                                    ' A Rate column without a formula gets the same VAT rate, but
                                    ' to three decimals.
                                    flx_Entry.Item(mRow, count) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, count, txtmsk_Date.Text, state_code), "0.000")
                                ElseIf .Cols(count).Name.ToUpper = "NETRATE" Then
                                    ' NETRATE has no formula and comes from CalculateNetRate.
                                    flx_Entry.Item(mRow, count) = CalculateNetRate(mRow)
                                End If
                            End If

                            _ComnFunc.GSTItemwiseManage(_ITEMWISE_GST, txtmsk_Date.Text, flx_Entry, mRow, _CompanyID, Val(txt_Account.Tag), conn, mItemCode, cmb_invtype.Text, state_code)

                            If ALvFromulaParts(2) = "1" Then
                                ' The total is rebuilt from every row, not adjusted by the edited
                                ' one. Rows 100, 250.5 and 49.5 give 400, formatted with the
                                ' totals column Format. Columns not marked for totalling show
                                ' blank.
                                flx_ETotals.Item(0, count) = 0.0
                                For grcnt As Integer = 1 To (.Rows.Count - 1)
                                    flx_ETotals.Item(0, count) = Format(Val(flx_ETotals.Item(0, count)) + Val(.Item(grcnt, count)), flx_ETotals.Cols(count).Format)
                                Next
                            Else
                                flx_ETotals.Item(0, count) = ""
                            End If
                        End If
                    End If
                Next
                _ComnFunc.GSTItemwiseManage(_ITEMWISE_GST, txtmsk_Date.Text, flx_Entry, mRow, _CompanyID, Val(txt_Account.Tag), conn, mItemCode, cmb_invtype.Text, state_code)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            ALvFromulaParts = Nothing
            ' The wait cursor is reset even when evaluation fails.
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        Dim mReturn As Boolean = False
        Dim NETAMOUNTROUNDOFF As Double, _
            mRow As Integer
        Dim mNetAmount As Double, _
            CALCULATED_NET_AMOUNT As Double
        ' These are zeroed first, so any failure leaves the shared results at 0.
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        mdDifference = 0.0

        Try
            Me.Cursor = Cursors.WaitCursor

            If IsNothing(flx_ETotals.Item(0, "Amount")) Then
                MessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If

            ' Both running totals start from the gross Amount total in flx_ETotals, so that total
            ' must be current before this call.
            mNetAmount = Val(flx_ETotals.Item(0, "Amount"))
            CALCULATED_NET_AMOUNT = mNetAmount

            With flx_AddLess
                For mRow = 1 To (.Rows.Count - 1)
                    ' Rows with a TransID of zero or blank are skipped. CalculateAddLessValue
                    ' refreshes ALAmount before it is read.
                    If Val(.Item(mRow, flxALCols.TransID)) > 0 Then

                        '=== Calculate Add/Less Value AND POPULATE IN AmountGrid
                        CalculateAddLessValue(mRow)

                        Select Case .Item(mRow, flxALCols.Behavior).ToString.ToUpper
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "KFCES", "TCS"
                                ' mNetAmount counts only rows marked CalWithBill = 1, while
                                ' CALCULATED_NET_AMOUNT counts every row whose PostInAC box is
                                ' unchecked. Example: gross 1000, ADD 50 with CalWithBill 1, and
                                ' LESS 20 with CalWithBill 0, both unposted, give 1050 and 1030.
                                If Val(.GetDataDisplay(mRow, flxALCols.CalWithBill)) = 1 Then
                                    mNetAmount = mNetAmount + Val(.Item(mRow, flxALCols.ALAmount))
                                End If
                                If .GetCellCheck(mRow, flxALCols.PostInAC) = CheckEnum.Checked Then Continue For

                                CALCULATED_NET_AMOUNT += Val(.Item(mRow, flxALCols.ALAmount))
                            Case "less".ToUpper, "rgb".ToUpper, "rgp".ToUpper
                                If Val(.GetDataDisplay(mRow, flxALCols.CalWithBill)) = 1 Then
                                    mNetAmount = mNetAmount - Val(.Item(mRow, flxALCols.ALAmount))
                                End If
                                If .GetCellCheck(mRow, flxALCols.PostInAC) = CheckEnum.Checked Then Continue For

                                CALCULATED_NET_AMOUNT -= Val(.Item(mRow, flxALCols.ALAmount))
                            Case Else
                                ' Any other behaviour leaves both totals unchanged.
                                Continue For
                        End Select
                    End If
                Next

                If ROUNDOFF_NET_AMT Then
                    ' Formatting with "0" rounds to a whole number, and the difference is kept.
                    ' 1234.56 gives 1235 and mdDifference 0.44; 1234.30 gives 1234 and -0.30.
                    ' ACTUAL_NET_AMOUNT stays unrounded.
                    NETAMOUNTROUNDOFF = Val(mNetAmount.ToString("0"))
                    mdDifference = NETAMOUNTROUNDOFF - mNetAmount
                    lbl_NetAmount.Text = "Amount : " & (NETAMOUNTROUNDOFF).ToString(COMPANY_DESIMALS_FORMAT)
                    NET_AMOUNT = NETAMOUNTROUNDOFF
                    ACTUAL_NET_AMOUNT = CALCULATED_NET_AMOUNT
                Else
                    lbl_NetAmount.Text = "Amount : " & mNetAmount.ToString(COMPANY_DESIMALS_FORMAT)
                    ' Without round-off, both amounts are cut to the company decimal format and
                    ' mdDifference stays 0.
                    CALCULATED_NET_AMOUNT = Val(CALCULATED_NET_AMOUNT.ToString(COMPANY_DESIMALS_FORMAT))
                    NET_AMOUNT = Val(mNetAmount.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = CALCULATED_NET_AMOUNT
                End If
                ' The TDS figure is subtracted from the possibly rounded bill amount, not from
                ' ACTUAL_NET_AMOUNT.
                LBL_TDSLESSAMT.Text = "After TDS : " & (NET_AMOUNT - GetTDSAmount).ToString("0.00")
                mReturn = True

            End With
        Catch ex As Exception
            mReturn = False
            Exceptions(ex.Message, "CalculateNETAmount")
        Finally
            ' Both labels are right-aligned inside gpBx_Head_1, even when the calculation fails.
            lbl_NetAmount.Left = gpBx_Head_1.Width - lbl_NetAmount.Width
            LBL_TDSLESSAMT.Left = gpBx_Head_1.Width - LBL_TDSLESSAMT.Width
            Me.Cursor = Cursors.Default
        End Try

        Return mReturn
    End Function

#End Region
End Class
