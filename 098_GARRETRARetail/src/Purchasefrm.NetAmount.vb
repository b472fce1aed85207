' Clears single cells in a purchase form's item and add/less grids, and works out the bill's net
' amount from the gross total and the add/less rows. ClearCellData resets a cell according to its
' column's data type, and also zeroes the linked ID columns when a description is cleared.
' CalculateNETAmount reads the gross from the totals grid and walks every add/less row, optionally
' recalculating each one first. It then writes two results, NET_AMOUNT and ACTUAL_NET_AMOUNT, and
' shows the first in the net amount label. Both methods set the wait cursor, restore it in Finally
' and report any exception in a message box.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Entry Detail "
    ''' <summary>
    ''' The grid is chosen by comparing names case-insensitively. Row 0 is the header, so a row
    ''' count of one or less means there are no data rows to clear.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        Try
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    If Me.flx_Entry.Rows.Count <= 1 Then Exit Sub
                    ' Columns whose display back colour equals _BCKCOLOR are left untouched.
                    If Me.flx_Entry.Cols(mCol).StyleDisplay.BackColor = _BCKCOLOR Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If Me.flx_Entry.Cols(mCol).DataType Is GetType(System.String) Then
                            If Me.flx_Entry.Cols(mCol).Name = "Desc1" Then
                                Me.flx_Entry.Cols(mCol).Item(mRow) = ""
                                ' Zeroing ItemCode together with the description means the row no
                                ' longer refers to an item.
                                Me.flx_Entry.Cols("ItemCode").Item(mRow) = 0
                            Else
                                flx_Entry(mRow, mCol) = ""
                            End If
                        Else
                            flx_Entry(mRow, mCol) = 0
                        End If
                    Else
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                Case "flx_AddLess".ToUpper
                    If Me.flx_AddLess.Rows.Count <= 1 Then Exit Sub
                    If Me.flx_AddLess.Cols(mCol).StyleDisplay.BackColor = _BCKCOLOR Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor

                    If mRow >= 1 AndAlso mCol > 0 Then
                        If Me.flx_AddLess.Cols(mCol).DataType Is GetType(System.String) Then
                            If mCol = flxALCols.Description Then
                                flx_AddLess(mRow, mCol) = ""
                                ' With TransID at zero, CalculateNETAmount skips this row, so
                                ' clearing the description also drops its amount from both totals.
                                flx_AddLess(mRow, flxALCols.TransID) = 0
                                flx_AddLess(mRow, flxALCols.ACTransID) = 0
                            Else
                                flx_AddLess(mRow, mCol) = ""
                            End If
                        Else
                            flx_AddLess(mRow, mCol) = 0
                        End If
                    Else
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[ClearCellData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region " Entry To ALEntry Calculation "
    ''' <summary>
    ''' NetAmt moves only for rows whose CalWithBill is 1. ActNetAmt moves for every row not checked
    ''' as PostInAC. For example, gross 1000 plus an ADD row of 50 (CalWithBill 1, not posted) and a
    ''' LESS row of 20 (CalWithBill 0, not posted) gives NetAmt 1050 and ActNetAmt 1030.
    ''' </summary>
    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        Dim RTN As Boolean = False, mRow As Integer

        Dim NetAmt As Double, ActNetAmt As Double
        Dim mCurrRateStr As String = "INDIAN RUPEE"
        Dim dblNetAmt As Double = 0.0, dblRdffAmt As Double = 0.0
        ' Both shared totals are reset before Try, so they stay zero if the gross is missing or an
        ' exception occurs.
        NET_AMOUNT = 0 : ACTUAL_NET_AMOUNT = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            If IsNothing(Me.flx_ETotals(0, "Amount")) Then
                MessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            NetAmt = Val(Me.flx_ETotals(0, "Amount"))
            ActNetAmt = NetAmt
            With Me.flx_AddLess
                For mRow = 1 To .Rows.Count - 1
                    ' Rows with no TransID are blank or cleared lines and count toward neither
                    ' total.
                    If Val(.GetDataDisplay(mRow, flxALCols.TransID)) = 0 Then Continue For
                    ' When forced, each row's amount is recalculated before it is summed, so the
                    ' totals use fresh values.
                    If ForceToALCalculation Then CalculateAddLessValue(mRow)
                    Select Case .Item(mRow, flxALCols.Behavior).ToString.ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "ZGST"
                            If Val(.GetDataDisplay(mRow, flxALCols.CalWithBill)) = 1 Then NetAmt += Val(.Item(mRow, flxALCols.ALAmount))
                            ' A checked PostInAC row can still change NetAmt through CalWithBill,
                            ' but it is kept out of ActNetAmt.
                            If .GetCellCheck(mRow, flxALCols.PostInAC) = CheckEnum.Checked Then Continue For '//<< TO Procced for Ledger Posting
                            ActNetAmt += Val(.Item(mRow, flxALCols.ALAmount))
                        Case "LESS".ToUpper, "RGB".ToUpper, "RGP".ToUpper
                            If Val(.GetDataDisplay(mRow, flxALCols.CalWithBill)) = 1 Then NetAmt -= Val(.Item(mRow, flxALCols.ALAmount))
                            If .GetCellCheck(mRow, flxALCols.PostInAC) = CheckEnum.Checked Then Continue For '//<< TO Procced for Ledger Posting
                            ActNetAmt -= Val(.Item(mRow, flxALCols.ALAmount))
                    End Select
                Next
            End With
            ' The net amount is rounded to a whole number, and the rounding difference is carried
            ' into ActNetAmt. For example, NetAmt 1050.40 becomes 1050, a difference of -0.40, so
            ' an ActNetAmt of 1030 becomes 1029.60.
            If ROUNDOFF_NET_AMT = True Then
                dblNetAmt = Val(NetAmt.ToString("0"))
                dblRdffAmt = dblNetAmt - NetAmt
                CType(Me.lbl_NetAmt, DevExpress.XtraLayout.BaseLayoutItem).Text = dblNetAmt.ToString(COMPANY_DESIMALS_FORMAT)
                ActNetAmt = Val((ActNetAmt + dblRdffAmt).ToString(COMPANY_DESIMALS_FORMAT))
                NET_AMOUNT = dblNetAmt
                ACTUAL_NET_AMOUNT = ActNetAmt
            Else
                CType(Me.lbl_NetAmt, DevExpress.XtraLayout.BaseLayoutItem).Text = NetAmt.ToString(COMPANY_DESIMALS_FORMAT)
                ActNetAmt = Val(ActNetAmt.ToString(COMPANY_DESIMALS_FORMAT))
                NET_AMOUNT = Val(NetAmt.ToString(COMPANY_DESIMALS_FORMAT))
                ACTUAL_NET_AMOUNT = ActNetAmt
            End If
            RTN = True
        Catch ex As Exception
            RTN = False
            XtraMessageBox.Show("[CalculateNETAmount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        ' Returns True only when the totals were fully computed and stored.
        Return RTN
    End Function
#End Region

End Class
