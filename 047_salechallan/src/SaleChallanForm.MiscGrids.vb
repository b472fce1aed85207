' Sets up the challan form's help text for two entry grids and builds two fixed-layout grids for
' the miscellaneous challan details. flx_Misc is a 2-row by 8-column grid of label/value pairs,
' and flx_Misc_Defalt is a 6-row by 2-column list with labels in column 0 and values in column 1.
' Each builder follows the same path: create named styles, size columns by the _ScreenWidth band,
' then give each value cell its own style and a starting value. Each builder shows a wait cursor
' while it runs and restores the default cursor in Finally. It returns True only when every step
' completed; otherwise it reports the error through Exceptions, tagged with the method name.
Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form

    Private Sub SetHelpOnCtrls()
        ' HelpProvider shows this text as a popup when the user presses F1 while flx_Entry has
        ' focus. The key list is only documentation; the keys themselves are handled elsewhere on
        ' the form.
        hlpProvdr.SetHelpString(flx_Entry, "Shortcut Keys:" & vbCrLf & "Insert       : Appends a new Row." & vbCrLf & _
                                "Shift+Insert : Inserts a new Row at the selected row Position." & vbCrLf & _
                                "Delete       : Clears the current/selected Cell Data." & vbCrLf & _
                                "Shift+Delete : Removes the selected row(s)." & vbCrLf & _
                                "Ctrl+Left-Click : To select multiple range of rows." & vbCrLf & _
                                "Ctrl+T       : Copies selected Row." & vbCrLf & _
                                "Ctrl+P       : Pastes copied Row." & vbCrLf & _
                                "F5           : Refreshes Item/Quality List.")

        ' flx_AddLess lists the same editing keys as flx_Entry, minus the copy/paste pair, and its
        ' F5 refreshes the Add/Less description list.
        hlpProvdr.SetHelpString(flx_AddLess, "Shortcut Keys:" & vbCrLf & "Insert       : Appends a new Row." & vbCrLf & _
                                "Shift+Insert : Inserts a new Row at the selected row Position." & vbCrLf & _
                                "Delete       : Clears the current/selected Cell Data." & vbCrLf & _
                                "Shift+Delete : Removes the selected row(s)." & vbCrLf & _
                                "Ctrl+Left-Click : To select multiple range of rows." & vbCrLf & _
                                "F5           : Refreshes Add/Less Description List.")
    End Sub

    ''' <summary>
    ''' Lays out flx_Misc as four label/value pairs per row: even columns hold headings and odd
    ''' columns hold the editable values. Returns False if any grid call throws.
    ''' </summary>
    Private Function SetMiscInfoGrd() As Boolean
        Dim bReturn As Boolean = False
        Dim objrange As C1.Win.C1FlexGrid.CellRange
        Dim sty_Trans, sty_LRNo, sty_LrDt, sty_CaseNo, sty_Cases, sty_Weight, sty_Fright, sty_Desty As C1.Win.C1FlexGrid.CellStyle

        Try
            ' Only the heading style gets this bold font; value cells keep the grid's default
            ' font.
            Dim _new_font As New System.Drawing.Font("Tahoma", 8, FontStyle.Bold)
            Me.Cursor = Cursors.WaitCursor
            With flx_Misc
                'creating new styles
                Dim sty_Entry As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Entry")

                ' sty_fixed is applied to whole heading columns, so columns 0, 2, 4 and 6 all
                ' share its back colour and bold font.
                Dim sty_fixed As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Heading")
                sty_fixed.BackColor = _bckColor
                sty_fixed.Font = _new_font

                ' Each value cell gets its own named style, so data type, format and alignment can
                ' be set per field without affecting the others.
                sty_Trans = .Styles.Add("Trans")
                sty_LRNo = .Styles.Add("LRNo")
                sty_LrDt = .Styles.Add("LrDt")
                sty_CaseNo = .Styles.Add("CaseNo")
                sty_Cases = .Styles.Add("Cases")
                sty_Weight = .Styles.Add("Weight")
                sty_Fright = .Styles.Add("Fright")
                sty_Desty = .Styles.Add("Desty")

                'setting grid properties
                .Rows.Count = 2 : .Rows.Fixed = 0
                ' With no fixed rows or columns, the headings are ordinary cells whose look comes
                ' only from sty_fixed.
                .Cols.Count = 8 : .Cols.Fixed = 0

                ' Headings go into the even columns of both rows; the value for each heading sits
                ' in the column to its right.
                .Item(0, 0) = "LR No." : .Item(0, 2) = "LR Date" : .Item(0, 4) = "Case No." : .Item(0, 6) = "Transporter"
                .Item(1, 0) = "Weight" : .Item(1, 2) = "Freight" : .Item(1, 4) = "Cases" : .Item(1, 6) = "Destination"

                For ColIndx As Integer = 0 To .Cols.Count - 1
                    Select Case ColIndx
                        ' Heading columns stay 100 wide at every screen width; only the value
                        ' columns depend on _ScreenWidth.
                        Case 0, 2, 4, 6
                            .Cols(ColIndx).Style = sty_fixed
                            .Cols(ColIndx).Width = 100
                        Case Else
                            ' At a width of 800 to 999, the grid spans 4×100 + 3×85 + 127 = 782.
                            ' Widths of 1000 to 1023 and under 800 fall to the last branch.
                            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                                If ColIndx = 7 Then
                                    .Cols(ColIndx).Width = 127
                                Else
                                    .Cols(ColIndx).Width = 85
                                End If
                            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then  ' 1024*768 option
                                If ColIndx = 7 Then
                                    .Cols(ColIndx).Width = 307
                                Else
                                    .Cols(ColIndx).Width = 100
                                End If
                            Else    ' 1280*1024 option
                                If ColIndx = 7 Then
                                    .Cols(ColIndx).Width = 307
                                Else
                                    .Cols(ColIndx).Width = 100
                                End If
                            End If
                    End Select
                Next

                ' Only odd columns are styled here; even columns fall through both Select blocks
                ' and keep their heading text.
                For rowIndx As Integer = 0 To .Rows.Count - 1
                    For colIndx As Integer = 0 To .Cols.Count - 1
                        If rowIndx = 0 Then
                            Select Case colIndx
                                Case 1
                                    ' Styling a one-cell range affects only that cell, not the
                                    ' whole column that sty_fixed already covers.
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_LRNo.DataType = GetType(String)
                                    sty_LRNo.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_LRNo
                                    .Item(rowIndx, colIndx) = ""
                                Case 3
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_LrDt.DataType = GetType(Date)
                                    ' Dates display as day/month/year, e.g. 5 March shows as
                                    ' 05/03/yyyy.
                                    sty_LrDt.Format = "dd/MM/yyyy"
                                    sty_LrDt.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_LrDt
                                    ' The LR date starts from whatever txtmsk_Date holds when this
                                    ' runs, so the form's date should be filled before this method
                                    ' is called.
                                    .Item(rowIndx, colIndx) = txtmsk_Date.Text
                                Case 5
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_CaseNo.DataType = GetType(String)
                                    sty_CaseNo.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_CaseNo
                                    .Item(rowIndx, colIndx) = ""
                                Case 7
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_Trans.DataType = GetType(String)
                                    sty_Trans.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_Trans
                                    .Item(rowIndx, colIndx) = ""
                            End Select
                        ElseIf rowIndx = 1 Then
                            Select Case colIndx
                                Case 1
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_Cases.DataType = GetType(String)
                                    sty_Cases.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_Cases
                                    .Item(rowIndx, colIndx) = ""
                                Case 3
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_Weight.DataType = GetType(String)
                                    sty_Weight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_Weight
                                    .Item(rowIndx, colIndx) = ""
                                Case 5
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_Fright.DataType = GetType(String)
                                    sty_Fright.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_Fright
                                    .Item(rowIndx, colIndx) = ""
                                Case 7
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_Desty.DataType = GetType(String)
                                    sty_Desty.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_Desty
                                    .Item(rowIndx, colIndx) = ""
                            End Select
                        End If
                    Next
                Next

            End With

            ' Reached only if every statement above ran without throwing.
            bReturn = True

        Catch ex As Exception
            Call Exceptions(ex.Message, "SetMiscInfoGrd")
        Finally
            Me.Cursor = Cursors.Default
        End Try

        ' Callers get False after an exception, once the cursor has already been reset.
        Return bReturn
    End Function

    ''' <summary>
    ''' Lays out flx_Misc_Defalt as a 6-row vertical list, with labels in column 0 and one typed
    ''' value cell per row in column 1. Returns False if any grid call throws.
    ''' </summary>
    Private Function SetMisc_DefaultGrd() As Boolean
        Dim bReturn As Boolean = False
        Dim objrange As C1.Win.C1FlexGrid.CellRange
        Dim sty_broker, sty_haste, sty_dhara, sty_pdays, sty_rmk, sty_deliv As C1.Win.C1FlexGrid.CellStyle

        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_Misc_Defalt
                'creating new styles
                Dim sty_Entry As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Entry")

                ' Unlike flx_Misc, this heading style sets only the back colour and keeps the
                ' grid's default font.
                Dim sty_fixed As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Heading")
                sty_fixed.BackColor = _bckColor

                sty_broker = .Styles.Add("Broker")
                sty_haste = .Styles.Add("Haste")
                sty_dhara = .Styles.Add("Dhara")
                sty_pdays = .Styles.Add("PayDys")
                sty_rmk = .Styles.Add("Remarks")
                sty_deliv = .Styles.Add("Delivery")

                'setting grid properties
                .Rows.Count = 6 : .Rows.Fixed = 0
                ' No rows or columns are fixed, so the labels in column 0 are plain cells styled
                ' by sty_fixed.
                .Cols.Count = 2 : .Cols.Fixed = 0

                ' The row order here (Broker, Haste, Dhara, Pay Days, Delivery to, Remarks)
                ' matches the Case numbers below, which fix each row's data type.
                .Item(0, 0) = "Broker" : .Item(1, 0) = "Haste"
                .Item(2, 0) = "Dhara" : .Item(3, 0) = "Pay Days" : .Item(4, 0) = "Delivery to" : .Item(5, 0) = "Remarks"

                For ColIndx As Integer = 0 To .Cols.Count - 1
                    Select Case ColIndx
                        ' Column 0 gets only the heading style; its width is never set and stays
                        ' at the grid default.
                        Case 0
                            .Cols(ColIndx).Style = sty_fixed
                        Case Else
                            ' The value column is 88 at 800 to 999 and 173 at 1024 to 1099.
                            ' Anything else, including widths under 800 and 1000 to 1023, gets
                            ' 185.
                            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                                .Cols(ColIndx).Width = 88
                            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then  ' 1024*768 option
                                .Cols(ColIndx).Width = 173
                            Else    ' 1280*1024 option
                                .Cols(ColIndx).Width = 185
                            End If
                    End Select
                Next

                For rowIndx As Integer = 0 To .Rows.Count - 1
                    ' Every row is forced to height 19, so the six rows span 114 in total.
                    .Rows(rowIndx).Height = 19
                    Select Case rowIndx
                        Case 0
                            objrange = .GetCellRange(rowIndx, 1)
                            sty_broker.DataType = GetType(String)
                            sty_broker.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                            objrange.Style = sty_broker
                            .Item(rowIndx, 1) = ""
                        Case 1
                            objrange = .GetCellRange(rowIndx, 1)
                            sty_haste.DataType = GetType(String)
                            ' Haste sets no TextAlign, so unlike the other value cells it keeps
                            ' the default alignment.
                            objrange.Style = sty_haste
                            .Item(rowIndx, 1) = ""
                        Case 2
                            objrange = .GetCellRange(rowIndx, 1)
                            ' Dhara and Pay Days are Int32 cells with format "###0", so they show
                            ' no thousands separator: 1200 displays as 1200. Both start at 0.
                            sty_dhara.DataType = GetType(Int32)
                            sty_dhara.Format = "###0"
                            sty_dhara.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                            objrange.Style = sty_dhara
                            .Item(rowIndx, 1) = 0
                        Case 3
                            objrange = .GetCellRange(rowIndx, 1)
                            sty_pdays.DataType = GetType(Int32)
                            sty_pdays.Format = "###0"
                            sty_pdays.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                            objrange.Style = sty_pdays
                            .Item(rowIndx, 1) = 0
                        Case 4
                            objrange = .GetCellRange(rowIndx, 1)
                            sty_deliv.DataType = GetType(String)
                            sty_deliv.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                            ' Editing the Delivery cell uses the txt_delivery control as its
                            ' editor instead of the grid's built-in text box.
                            sty_deliv.Editor = txt_delivery
                            objrange.Style = sty_deliv
                            .Item(rowIndx, 1) = ""
                        Case 5
                            objrange = .GetCellRange(rowIndx, 1)
                            sty_rmk.DataType = GetType(String)
                            sty_rmk.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                            objrange.Style = sty_rmk
                            .Item(rowIndx, 1) = ""
                    End Select
                Next
            End With

            ' Set only after all six rows are styled and seeded.
            bReturn = True

        Catch ex As Exception
            Call Exceptions(ex.Message, "SetMisc_DefaultGrd")
        Finally
            ' Runs on both success and failure, so the wait cursor set at the start never stays on
            ' screen.
            Me.Cursor = Cursors.Default
        End Try

        Return bReturn
    End Function

End Class
