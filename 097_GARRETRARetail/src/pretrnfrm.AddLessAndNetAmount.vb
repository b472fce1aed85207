' Handles the add/less grid of a transaction form: each row of flx_AddLess is an addition or
' deduction applied to the gross amount. When a description is entered, SearchAddLessDescription
' first rejects duplicates through CheckDuplicateALDesc, then copies the matching definition from
' AddLessDSet into the row and sets which cells stay editable. ClearCellData blanks a single cell
' of either grid and resets the linked IDs. CalculateNETAmount adds or subtracts every linked row
' from the gross total to set the NET_AMOUNT and ACTUAL_NET_AMOUNT fields, which the TDS lookup in
' turn reads.
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Common
Imports GARRETRA.Events
Imports GARRETRA.Printing
Imports GARRETRA.UISetup.CommonColors
Imports DevExpress.LookAndFeel
Imports GARRETRA.Validator
Imports GARRETRA.BusinessDescription
Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Additional Function"

#Region "Checking Duplicate"
    ''' <summary>
    ''' Returns True when another row of flx_AddLess already holds mDescription, comparing both
    ''' sides upper-cased so "Freight" matches "FREIGHT". The message is shown once, for the first
    ''' match only.
    ''' </summary>
    Private Function CheckDuplicateALDesc(ByVal mDescription As String, ByVal mRow As Integer) As Boolean
        CheckDuplicateALDesc = False
        Try
            Me.Cursor = Cursors.WaitCursor

            With flx_AddLess
                ' Row 0 is skipped and the scan begins at row 1.
                For I As Integer = 1 To .Rows.Count - 1
                    If IsNothing(.Item(I, flxALCols.Description)) Then Continue For
                    ' The row being edited is excluded, so typing the same description again on
                    ' that row does not count as a duplicate.
                    If I = mRow Then Continue For
                    If .Item(I, flxALCols.Description).ToString.ToUpper = mDescription.ToUpper Then
                        CheckDuplicateALDesc = True
                        MsgBox(mDescription.ToUpper & " has alredy referred. You can not add it again.", MsgBoxStyle.Information, My.Application.Info.Title)
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CheckDuplicateALDesc]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
#End Region

#Region "Search and Allocate values for Additon Less - Description"
    ''' <summary>
    ''' Fills row mRow from the first AddLessDSet definition whose ALDescptn equals ALDescription.
    ''' When the description is already used on another row, the cell is cleared instead and nothing
    ''' else happens.
    ''' </summary>
    Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer)

        If CheckDuplicateALDesc(ALDescription, mRow) = True Then
            ClearCellData(flx_AddLess, mRow, flxALCols.Description)
            Exit Sub
        End If

        ' These two styles are what lock or unlock a cell: every non-editable cell gets the
        ' _BCKCOLOR background, which ClearCellData checks before it clears anything.
        Dim cellStyle As CellStyle = flx_AddLess.Styles.Add("NonEditable")
        cellStyle.BackColor = _BCKCOLOR
        cellStyle.ForeColor = Color.Black
        Dim cellStyleEditable As CellStyle = flx_AddLess.Styles.Add("Editable")
        cellStyleEditable.BackColor = Color.White
        cellStyleEditable.ForeColor = Color.Black
        Dim ds As New DataSet
        Dim DR() As DataRow
        Dim strSQL As String = ""
        Dim DT As DataTable = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Single quotes are doubled so that a description such as O'Neil does not break the
            ' DataTable.Select filter string.
            DR = AddLessDSet.Tables(0).Select("ALDescptn='" & Replace(ALDescription, "'", "''") & "'")
            If DR.Length > 0 Then
                With flx_AddLess
                    .Item(mRow, flxALCols.TransID) = DR(0)("TrnasID")
                    .Item(mRow, flxALCols.Description) = DR(0)("ALDescptn")
                    .Item(mRow, flxALCols.Behavior) = DR(0)("ALBehavior")
                    .Item(mRow, flxALCols.Expression) = DR(0)("ALFormula")
                    .Item(mRow, flxALCols.SourceVal) = DR(0)("ALSourceVal")
                    Dim DecodingValue() As String
                    ' Only the first ";"-separated part of ALFormula is examined. For example,
                    ' "OnAmount;..." makes the OnAmount cell editable, and any other leading part
                    ' locks it.
                    DecodingValue = DR(0)("ALFormula").ToString.Split(";")
                    If DecodingValue(0).ToUpper = "OnAmount".ToUpper Then
                        Dim _ALAmountCellRng As CellRange = _
                    .GetCellRange(mRow, flxALCols.OnAmount)
                        _ALAmountCellRng.Style = .Styles("Editable")
                    Else
                        Dim _ALAmountCellRng As CellRange = _
                    .GetCellRange(mRow, flxALCols.OnAmount)
                        _ALAmountCellRng.Style = .Styles("NonEditable")
                    End If
                    ' For TDS rows the rate does not come from the definition. It is looked up for
                    ' the selected party, company and bill date against the current NET_AMOUNT, so
                    ' CalculateNETAmount should have run before this. The rate cell is locked when
                    ' _TDSApplicable is read back as "1".
                    If DR(0)("ALBehavior").ToString.ToUpper = "TDS".ToUpper Then
                        Dim _TDSApplicable As String = ""
                        .Item(mRow, flxALCols.RateAmount) = _
                    _Services.GetTDSValue(Val(lueParty.EditValue), _COMPANYID, CDate(BillDateBox.Text), NET_AMOUNT, _CONN, _TDSApplicable)
                        If _TDSApplicable = "1" Then
                            Dim _RateAmountCellRng As CellRange = _
                    .GetCellRange(mRow, flxALCols.RateAmount)
                            _RateAmountCellRng.Style = .Styles("NonEditable")
                        Else
                            Dim _RateAmountCellRng As CellRange = _
                    .GetCellRange(mRow, flxALCols.RateAmount)
                            _RateAmountCellRng.Style = .Styles("Editable")
                        End If

                    Else
                        ' Rows that are not TDS take their rate straight from the definition's
                        ' RateAmount.
                        .Item(mRow, flxALCols.RateAmount) = DR(0)("RateAmount")
                    End If
                    .Item(mRow, flxALCols.Remarks) = DR(0)("ALRemark")
                    .Item(mRow, flxALCols.ACTransID) = DR(0)("AcTrnasID")
                    .Item(mRow, flxALCols.Kind) = DR(0)("ALOutput")
                    Dim _PostInCellRng As CellRange = .GetCellRange(mRow, flxALCols.PostInAC)
                    ' For rows that are not TDS, the PostInAC checkbox is editable and pre-checked
                    ' only when ALAcPosting is "1". TDS rows always keep the checkbox locked, but
                    ' it still starts checked or unchecked according to ALAcPosting.
                    If DR(0)("ALBehavior").ToString.ToUpper <> "TDS".ToUpper Then
                        If DR(0)("ALAcPosting") = "1" Then
                            _PostInCellRng.Style = .Styles("Editable")
                            _PostInCellRng.Checkbox = CheckEnum.Checked
                        Else
                            _PostInCellRng.Style = .Styles("NonEditable")
                            _PostInCellRng.Checkbox = CheckEnum.None
                        End If
                    Else
                        _PostInCellRng.Style = .Styles("NonEditable")
                        If DR(0)("ALAcPosting") = "1" Then
                            _PostInCellRng.Checkbox = CheckEnum.Checked
                        Else
                            _PostInCellRng.Checkbox = CheckEnum.None
                        End If
                    End If

                    Dim _OutPutCellRng As CellRange = _
                    .GetCellRange(mRow, flxALCols.OutPut)
                    _OutPutCellRng.Style = .Styles("NonEditable")
                    .Item(mRow, flxALCols.CalWithBill) = DR(0)("ALCalWithBillAmt")

                    ' Locks the whole ALAmount column, not just this row, so the amount can only
                    ' be produced by calculation.
                    .Cols(flxALCols.ALAmount).Style = .Styles("NonEditable")


                End With
            Else
                MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SearchAddLessDescription]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            DR = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Clears one cell of flx_Entry or flx_AddLess, chosen by the grid's name compared
    ''' case-insensitively. A grid with other names is left untouched.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        Try
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    ' With only the header row left there is no data to clear.
                    If flx_Entry.Rows.Count <= 1 Then Exit Sub
                    ' Columns painted with the non-editable _BCKCOLOR are left untouched.
                    If flx_Entry.Cols(mCol).StyleDisplay.BackColor = _BCKCOLOR Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    ' Row 0 and column 0 are rejected, so only data cells can be cleared.
                    If mRow >= 1 AndAlso mCol > 0 Then
                        Select Case flx_Entry.Cols(mCol).DataType
                            Case GetType(String)
                                ' Clearing Desc1 also sets ItemCode to 0, so the row no longer
                                ' points at an item.
                                If flx_Entry.Cols(mCol).Name = "Desc1" Then
                                    flx_Entry.Cols(mCol).Item(mRow) = ""
                                    flx_Entry.Cols("ItemCode").Item(mRow) = 0
                                Else
                                    flx_Entry.Item(mRow, mCol) = ""
                                End If
                            ' Columns that are not strings are reset to 0 rather than to an empty
                            ' string.
                            Case Else
                                flx_Entry.Item(mRow, mCol) = 0
                        End Select
                    Else
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                Case "flx_AddLess".ToUpper
                    If flx_AddLess.Rows.Count <= 1 Then Exit Sub
                    If flx_AddLess.Cols(mCol).StyleDisplay.BackColor = _BCKCOLOR Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        Select Case flx_AddLess.Cols(mCol).DataType
                            Case GetType(String)
                                ' Clearing the Description also zeroes TransID and ACTransID.
                                ' CalculateNETAmount then skips the row, because it only counts
                                ' rows whose TransID is above 0.
                                If mCol = flxALCols.Description Then
                                    flx_AddLess.Item(mRow, mCol) = ""
                                    flx_AddLess.Item(mRow, flxALCols.TransID) = 0
                                    flx_AddLess.Item(mRow, flxALCols.ACTransID) = 0
                                Else
                                    flx_AddLess.Item(mRow, mCol) = ""
                                End If
                            Case Else
                                flx_AddLess.Item(mRow, mCol) = 0
                        End Select
                    Else
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
            End Select
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearCellData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#Region "NET Amount"
    ''' <summary>
    ''' Returns True only when the totals were fully computed. Both net fields are reset to 0 first,
    ''' so an early exit or an error leaves them at 0.
    ''' </summary>
    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        CalculateNETAmount = False
        Dim AmountSummation As Double
        Dim mGRAmount As Double
        Dim _ACTUAL_NET_AMOUNT As Double
        Dim Namount As String = "INDIAN RUPEE"
        Dim mNET_AMOUNT As Double = 0
        Dim mCARRY_FORWARD As Double = 0
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The gross amount is read from row 0 of flx_ETotals; without it nothing can be
            ' computed.
            If IsNothing(flx_ETotals(0, "Amount")) Then
                MessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            AmountSummation = Val(flx_ETotals(0, "Amount"))
            mGRAmount = AmountSummation
            With flx_AddLess
                For I As Integer = 1 To .Rows.Count - 1
                    ' Rows with no linked definition (TransID 0 or blank) add nothing to either
                    ' total.
                    If Val(.Item(I, flxALCols.TransID)) <= 0 Then
                        Continue For
                    End If
                    ' When forced, each row's amount is recalculated by CalculateAddLessValue
                    ' before it is summed.
                    If ForceToALCalculation = True Then
                        CalculateAddLessValue(I)
                    End If

                    ' Behaviors in the first list add to the total, while LESS, RGB and RGP
                    ' subtract from it. Any other behavior, TDS included, changes neither total.
                    Select Case .Item(I, flxALCols.Behavior).ToString.ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                            AmountSummation += Val(.Item(I, flxALCols.ALAmount))
                            ' AmountSummation counts every row, but mGRAmount leaves out rows that
                            ' are both ticked for PostInAC and have CalWithBill = "1". Example:
                            ' gross 1000.40, a posted ADD of 50 with CalWithBill "1", and an
                            ' unposted LESS of 20 give AmountSummation 1030.40 and mGRAmount
                            ' 980.40.
                            If (.GetCellCheck(I, flxALCols.PostInAC) = CheckEnum.Checked) And .Item(I, flxALCols.CalWithBill) = "1" Then
                            Else
                                mGRAmount += Val(.Item(I, flxALCols.ALAmount))
                            End If
                        Case "less".ToUpper, "RGB".ToUpper, "RGP".ToUpper
                            AmountSummation -= Val(.Item(I, flxALCols.ALAmount))
                            If (.GetCellCheck(I, flxALCols.PostInAC) = CheckEnum.Checked) And .Item(I, flxALCols.CalWithBill) = "1" Then
                            Else
                                mGRAmount -= Val(.Item(I, flxALCols.ALAmount))
                            End If
                    End Select
                Next
            End With
            ' With rounding on, the net is rounded to a whole number and the difference is carried
            ' into the actual amount. Continuing the example: 1030.40 rounds to 1030, the carry is
            ' -0.40, and ACTUAL_NET_AMOUNT becomes 980.40 - 0.40 = 980.00.
            If ROUNDOFF_NET_AMT Then
                mNET_AMOUNT = Val(AmountSummation.ToString("0"))
                mCARRY_FORWARD = mNET_AMOUNT - AmountSummation
                lbl_NetAmt.Text = mNET_AMOUNT.ToString(COMPANY_DESIMALS_FORMAT)
                _ACTUAL_NET_AMOUNT = Val((mGRAmount + mCARRY_FORWARD).ToString(COMPANY_DESIMALS_FORMAT))
                NET_AMOUNT = mNET_AMOUNT
                ACTUAL_NET_AMOUNT = _ACTUAL_NET_AMOUNT
            Else
                ' Without rounding, both values are formatted to the company's decimal format, and
                ' no carry is applied.
                lbl_NetAmt.Text = AmountSummation.ToString(COMPANY_DESIMALS_FORMAT)
                _ACTUAL_NET_AMOUNT = Val(mGRAmount.ToString(COMPANY_DESIMALS_FORMAT))
                NET_AMOUNT = Val(AmountSummation.ToString(COMPANY_DESIMALS_FORMAT))
                ACTUAL_NET_AMOUNT = _ACTUAL_NET_AMOUNT
            End If
            CalculateNETAmount = True
        Catch ex As Exception
            CalculateNETAmount = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[CalculateNETAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

#End Region

#End Region

End Class
