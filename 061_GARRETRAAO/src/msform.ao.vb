' Supplies the bill-entry grid (flx_entry) helpers, the row checks, row insertion, voucher
' numbering, voucher reload and form housekeeping that msform calls. Each grid method reads and
' writes cells by column name: VOUCHER, DESIGN_ID, PARTY, AL_AC_ID, DESIGN_IMG, BILLDT,
' BILLTRANSID, TRNASID, AMOUNT and SRNO. All of them share CONN, COMPANY_ID, MENU_TYPE and
' Services, so every database lookup is limited to one company and one menu type. InsertNewRow
' checks the current row with ValidateRow before it adds the next row, and ValidateRow relies on
' SearchVoucher, SearchBillNo and GenerateVoucher to repair or reject it. LoadVoucher expects data
' row 1 to exist already, and CloseMe frees the services and the connection last.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Options

' The members msform calls that none of its own files hold. The grid helpers, the row
' validation, InsertNewRow and GenerateVoucher are those of its sale-return sibling
' msretrnform (060_GARRETRAAO, msretrnform.EntryPad.vb and msretrnform.ValidateRowAndVoucher.vb), which works on the same
' designer controls and the same EPT columns; the rest is written from the callers.
Partial Public Class msform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the index of the first flx_entry column whose name matches sColName, ignoring case,
    ''' or -1 when no column matches. For example, "party" finds the PARTY column.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        ' The -1 set here is also what the caller gets if the loop throws before a match is found.
        FindColumn = -1
        Try
            Dim GrdEnry As C1.Win.C1FlexGrid.C1FlexGrid = flx_entry
            With GrdEnry
                For i = 0 To .Cols.Count - 1
                    If .Cols(i).Name.ToUpper = sColName.ToUpper Then
                        FindColumn = i
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "FindColumn")
        End Try
    End Function
    ''' <summary>
    ''' Sets a grid column's type, display format and alignment from a database type name and a
    ''' decimal count.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            ' Only the first three letters of the type name matter, so "int(11)" is treated as
            ' int, "double" as dou and "tinyint" as tin. Any other type, such as "bigint" or
            ' "varchar", falls to the String case.
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(System.Int32)
                    .Cols(mCol).Format = "0"
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter

                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(System.Double)
                    ' The format is built from pDecimals zeros. With pDecimals = 2, Space(2) gives
                    ' two spaces, which become "00", so the format is "0.00"; with pDecimals = 0
                    ' it is "0.".
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(System.Boolean)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(System.String)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select
        End With

    End Sub
    ''' <summary>
    ''' Builds a pipe-separated list of the btrans values of pfldName for this menu type, for use as
    ''' a column's combo list.
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        ' The list starts with "|" and each value is followed by another "|". Values A and B give
        ' "|A|B|", and an empty or failed lookup gives just "|".
        GetColCmbList = "|"
        Try

            ' CONN and MENU_TYPE are passed to the service, so the values offered come from this
            ' menu type's rows only.
            For Each drr As DataRow In Services.GetColComboList("btrans", pfldName, CONN, MENU_TYPE).Rows
                GetColCmbList = GetColCmbList & drr.Item(pfldName).ToString() & "|"
            Next


        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
    End Function

    ''' <summary>
    ''' Same name test as FindColumn, but it also trims both names and only reports whether a match
    ''' exists.
    ''' </summary>
    Private Function SearchColumns(fldName As String) As Boolean
        SearchColumns = False
        For i As Integer = 0 To flx_entry.Cols.Count - 1
            If flx_entry.Cols(i).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                SearchColumns = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Checks a single field of row mrow and returns False when that field fails. On failure it
    ''' puts the grid cursor on the cell the user must correct.
    ''' </summary>
    Private Function ValidateRow(ByVal mrow As Integer, ByVal datafield As DFILEDS) As Boolean
        Dim MValid As Boolean = True
        Try
            With flx_entry
                Select Case datafield
                    Case DFILEDS.VOUCHER
                        ' A voucher number of zero, or text that Val reads as zero, offers a
                        ' Yes/No choice. Yes regenerates the number through GenerateVoucher and
                        ' leaves the row valid; No marks the row invalid.
                        If Val(.GetDataDisplay(mrow, "VOUCHER")) = 0 Then
                            If MessageBox.Show("Invalid Voucher Number." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                Call GenerateVoucher(mrow)
                            Else
                                MValid = False
                                .Focus()
                                .Row = mrow
                                .Col = .Cols("VOUCHER").Index
                            End If
                        Else
                            ' The voucher is checked in three steps: a zero value, a clash with
                            ' another grid row, then a clash in billmaster. The billmaster test
                            ' leaves out the row's own TrnasID (BILLTRANSID), so a saved voucher
                            ' being edited does not clash with itself. A new row carries 0 there.
                            If SearchVoucher(mrow) Then
                                If MessageBox.Show("Voucher Number already referred." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                    Call GenerateVoucher(mrow)
                                Else
                                    MValid = False
                                    .Focus()
                                    .Row = mrow
                                    .Col = .Cols("VOUCHER").Index
                                End If
                            Else
                                ' check if voucher already exist
                                If Services.EntryExist("billmaster", "VoucherNo=" & Val(flx_entry.GetDataDisplay(mrow, "VOUCHER")).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " AND TrnasID<>" & Val(flx_entry.GetDataDisplay(mrow, "BILLTRANSID")).ToString, CONN, False) > 0 Then
                                    If MessageBox.Show("Duplicate Voucher Number. A purchase bill voucher with this reference already exist." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                        Call GenerateVoucher(mrow)
                                    Else
                                        MValid = False
                                        .Focus()
                                        .Row = mrow
                                        .Col = .Cols("VOUCHER").Index
                                    End If
                                End If
                            End If
                        End If
                    ' An empty party name is reported before a missing account id, so a blank row
                    ' gets the name message first.
                    Case DFILEDS.PARTY
                        If .GetDataDisplay(mrow, "PARTY").Trim.Length = 0 Then
                            MValid = False
                            MessageBox.Show("Invalid Party Name.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Focus()
                            .Row = mrow
                            .Col = .Cols("PARTY").Index
                        ElseIf Val(.GetDataDisplay(mrow, "AL_AC_ID")) = 0 Then
                            MValid = False
                            MessageBox.Show("Invalid Party Code.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Focus()
                            .Row = mrow
                            .Col = .Cols("PARTY").Index
                        End If
                    ' DESIGN_IMG holds the bill number. It must be unique per party, both among
                    ' the grid rows and among this menu type's saved bills, with the row's own
                    ' saved bill left out.
                    Case DFILEDS.BILL
                        If .GetDataDisplay(mrow, "DESIGN_IMG").Trim.Length = 0 Then
                            MValid = False
                            MessageBox.Show("Invalid Bill Number.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Focus()
                            .Row = mrow
                            .Col = .Cols("DESIGN_IMG").Index
                        Else
                            ' The in-grid check runs first, so a clash that exists only in the
                            ' grid does not hit the database.
                            If SearchBillNo(mrow) Then
                                MValid = False
                                MessageBox.Show("Specified Bill Number already referred with this Party.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Focus()
                                .Row = mrow
                                .Col = .Cols("DESIGN_IMG").Index
                            Else
                                ' check if bill already exist
                                If Services.EntryExist("billmaster", "Bill='" & MySqlHelper.EscapeString(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG")) & "' AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " AND AcTrnasID=" & Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")) & " AND TrnasID<>" & Val(flx_entry.GetDataDisplay(mrow, "BILLTRANSID")).ToString, CONN, False) > 0 Then
                                    MValid = False
                                    MessageBox.Show("Duplicate Bill Number. A purchase bill with this party already exist.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Focus()
                                    .Row = mrow
                                    .Col = .Cols("DESIGN_IMG").Index
                                End If
                            End If
                        End If
                    ' Any amount that Val reads as zero or less is rejected. The cursor is sent to
                    ' PARTY, not to AMOUNT.
                    Case DFILEDS.AMOUNT
                        If Val(.GetDataDisplay(mrow, "AMOUNT")) <= 0 Then
                            MValid = False
                            MessageBox.Show("Invalid Amount. Check EPT Column formula, if set.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Focus()
                            .Row = mrow
                            .Col = .Cols("PARTY").Index
                        End If
                    Case DFILEDS.BILLDATE
                        ' The date check and its message are left to validator. A failure here
                        ' only moves the cursor to BILLDT.
                        If validator.ValidateTrasactionDate(.GetDataDisplay(mrow, "BILLDT"), COMPANY_ID, CONN, MENU_TYPE, True, False, True) = False Then
                            MValid = False
                            .Focus()
                            .Row = mrow
                            .Col = .Cols("BILLDT").Index
                        End If
                End Select
            End With
        Catch ex As Exception
            ' An exception counts as a failed check, so a row is never accepted because of an
            ' error.
            MValid = False
            Call Exceptions(ex.Message, "ValidateRow")
        End Try
        Return MValid
    End Function

    ''' <summary>
    ''' Checks the whole row mrow and stops at the first failing check. The order is voucher, party
    ''' name, party code, bill number, in-grid bill clash, saved-bill clash, amount, date.
    ''' </summary>
    Private Function ValidateRow(ByVal mrow As Integer) As Boolean
        Dim MValid As Boolean = True
        Try
            ' Row 0 is the grid's header row, so a row number of 0 or less cannot be a data row
            ' and is rejected at once.
            If mrow <= 0 Then
                MValid = False
                Exit Try
            End If
            With flx_entry
                ' The voucher checks are the same as in the one-field overload. Each later check
                ' is reached only when the voucher passes all three of its tests.
                If Val(.GetDataDisplay(mrow, "VOUCHER")) = 0 Then
                    If MessageBox.Show("Invalid Voucher Number." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Call GenerateVoucher(mrow)
                    Else
                        MValid = False
                        .Focus()
                        .Row = mrow
                        .Col = .Cols("VOUCHER").Index
                    End If
                Else
                    If SearchVoucher(mrow) Then
                        If MessageBox.Show("Voucher Number already referred." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            Call GenerateVoucher(mrow)
                        Else
                            MValid = False
                            .Focus()
                            .Row = mrow
                            .Col = .Cols("VOUCHER").Index
                        End If
                    Else
                        ' check if voucher already exist
                        If Services.EntryExist("billmaster", "VoucherNo=" & Val(.GetDataDisplay(mrow, "VOUCHER")).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " AND TrnasID<>" & Val(.GetDataDisplay(mrow, "BILLTRANSID")).ToString, CONN, False) > 0 Then
                            If MessageBox.Show("Duplicate Voucher Number. A purchase bill voucher with this reference already exist." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                Call GenerateVoucher(mrow)
                            Else
                                MValid = False
                                .Focus()
                                .Row = mrow
                                .Col = .Cols("VOUCHER").Index
                            End If
                        ' From here on each failure shows an OK-only message, because only the
                        ' voucher number can be regenerated automatically.
                        ElseIf .GetDataDisplay(mrow, "PARTY").Trim.Length = 0 Then
                            MValid = False
                            MessageBox.Show("Invalid Party Name.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Focus()
                            .Row = mrow
                            .Col = .Cols("PARTY").Index
                        ElseIf Val(.GetDataDisplay(mrow, "AL_AC_ID")) = 0 Then
                            MValid = False
                            MessageBox.Show("Invalid Party Code.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Focus()
                            .Row = mrow
                            .Col = .Cols("PARTY").Index
                        ElseIf .GetDataDisplay(mrow, "DESIGN_IMG").Trim.Length = 0 Then
                            MValid = False
                            MessageBox.Show("Invalid Bill Number.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Focus()
                            .Row = mrow
                            .Col = .Cols("DESIGN_IMG").Index
                        ElseIf SearchBillNo(mrow) Then
                            MValid = False
                            MessageBox.Show("Specified Bill Number already referred with this Party.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Focus()
                            .Row = mrow
                            .Col = .Cols("DESIGN_IMG").Index
                        Else
                            ' check if bill already exist
                            If Services.EntryExist("billmaster", "Bill='" & MySqlHelper.EscapeString(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG")) & "' AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " AND AcTrnasID=" & Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")) & " AND TrnasID<>" & Val(flx_entry.GetDataDisplay(mrow, "BILLTRANSID")).ToString, CONN, False) > 0 Then
                                MValid = False
                                MessageBox.Show("Duplicate Bill Number. A purchase bill with this party already exist.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Focus()
                                .Row = mrow
                                .Col = .Cols("DESIGN_IMG").Index
                            ElseIf Val(.GetDataDisplay(mrow, "AMOUNT")) <= 0 Then
                                MValid = False
                                MessageBox.Show("Invalid Amount. Check EPT Column formula, if set.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Focus()
                                .Row = mrow
                                .Col = .Cols("PARTY").Index
                            Else
                                ' The date is checked last, so the validator's own message appears
                                ' only for rows that are otherwise correct.
                                If validator.ValidateTrasactionDate(.GetDataDisplay(mrow, "BILLDT"), COMPANY_ID, CONN, MENU_TYPE, True, False, True) = False Then
                                    MValid = False
                                    .Focus()
                                    .Row = mrow
                                    .Col = .Cols("BILLDT").Index
                                End If
                            End If
                        End If
                    End If
                End If

            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "ValidateRow")
        End Try
        Return MValid
    End Function
    ''' <summary>
    ''' Adds a blank data row, fills its defaults and gives it a voucher number. aftersave = True
    ''' skips the check of the current row.
    ''' </summary>
    Private Sub InsertNewRow(Optional ByVal aftersave As Boolean = False)
        Try
            With flx_entry
                Dim rowindex As Integer
                ' One row means only the header exists, so the first data row is added without any
                ' check and with blank defaults.
                If .Rows.Count = 1 Then
                    rowindex = .Rows.Add().Index
                    ' SRNO is the row index padded to three digits, so row 3 gets "003".
                    .Item(rowindex, "SRNO") = rowindex.ToString("000")
                    .Item(rowindex, "PARTY") = ""
                    .Item(rowindex, "AL_AC_ID") = 0
                    .Item(rowindex, "DESIGN_IMG") = ""
                    .Item(rowindex, "BILLDT") = Now.Date.ToString("dd/MM/yyyy")
                    .Item(rowindex, "BILLTRANSID") = 0
                    .Item(rowindex, "TRNASID") = ""
                    Call GenerateVoucher(rowindex)
                    .Focus()
                    .Row = rowindex
                    .Col = .Cols("PARTY").Index
                Else
                    ' The row the cursor is on must pass ValidateRow first; when it fails, no row
                    ' is added and the cursor stays on the failing cell.
                    If aftersave = False Then
                        ' check for validation of all fild before new row creation
                        If ValidateRow(.Row) = True Then
                            rowindex = .Rows.Add().Index
                            .Item(rowindex, "SRNO") = rowindex.ToString("000")
                            ' GetOption is disposed after each use. When CO_CARRY_DATA_PREV_ENT is
                            ' "1", the new row copies the party, account and date of the row above
                            ' it.
                            Using company_options As New GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
                                If company_options.CO_CARRY_DATA_PREV_ENT = "1" Then
                                    .Item(rowindex, "PARTY") = .GetDataDisplay(rowindex - 1, "PARTY")
                                    .Item(rowindex, "AL_AC_ID") = .GetDataDisplay(rowindex - 1, "AL_AC_ID")
                                    ' The bill number continues from the row above: the text part
                                    ' from GetStringBillNo followed by GetNumeralBillNo's number
                                    ' plus one. If those return "INV" and 41, the new bill is
                                    ' "INV42".
                                    .Item(rowindex, "DESIGN_IMG") = GetStringBillNo(.GetDataDisplay(rowindex - 1, "DESIGN_IMG")) & (GetNumeralBillNo(.GetDataDisplay(rowindex - 1, "DESIGN_IMG")) + 1).ToString      'Increase the bill no with +1 
                                    .Item(rowindex, "BILLDT") = .GetDataDisplay(rowindex - 1, "BILLDT")
                                Else
                                    .Item(rowindex, "PARTY") = ""
                                    .Item(rowindex, "AL_AC_ID") = 0
                                    .Item(rowindex, "DESIGN_IMG") = ""
                                    .Item(rowindex, "BILLDT") = Now.Date.ToString("dd/MM/yyyy")
                                End If
                            End Using
                            ' BILLTRANSID 0 and an empty TRNASID mark the row as not yet saved.
                            ' The duplicate queries in ValidateRow depend on that 0.
                            .Item(rowindex, "BILLTRANSID") = 0
                            .Item(rowindex, "TRNASID") = ""
                            Call GenerateVoucher(rowindex)
                            .Focus()
                            .Row = rowindex
                            .Col = .Cols("PARTY").Index
                        End If
                    Else
                        ' After a save the previous row has already been validated, so this branch
                        ' repeats the same defaults without checking it again.
                        rowindex = .Rows.Add().Index
                        .Item(rowindex, "SRNO") = rowindex.ToString("000")
                        Using company_options As New GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
                            If company_options.CO_CARRY_DATA_PREV_ENT = "1" Then
                                .Item(rowindex, "PARTY") = .GetDataDisplay(rowindex - 1, "PARTY")
                                .Item(rowindex, "AL_AC_ID") = .GetDataDisplay(rowindex - 1, "AL_AC_ID")
                                .Item(rowindex, "DESIGN_IMG") = GetStringBillNo(.GetDataDisplay(rowindex - 1, "DESIGN_IMG")) & (GetNumeralBillNo(.GetDataDisplay(rowindex - 1, "DESIGN_IMG")) + 1).ToString      'Increase the bill no with +1 
                                .Item(rowindex, "BILLDT") = .GetDataDisplay(rowindex - 1, "BILLDT")
                            Else
                                .Item(rowindex, "PARTY") = ""
                                .Item(rowindex, "AL_AC_ID") = 0
                                .Item(rowindex, "DESIGN_IMG") = ""
                                .Item(rowindex, "BILLDT") = Now.Date.ToString("dd/MM/yyyy")
                            End If
                        End Using
                        .Item(rowindex, "BILLTRANSID") = 0
                        .Item(rowindex, "TRNASID") = ""
                        Call GenerateVoucher(rowindex)
                        .Focus()
                        .Row = rowindex
                        .Col = .Cols("PARTY").Index
                    End If
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "InsertNewRow")
        Finally
            flx_entry.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Gives row mrow a voucher number and keeps it in both VOUCHER and DESIGN_ID. It returns False
    ''' when no positive number can be had.
    ''' </summary>
    Private Function GenerateVoucher(ByVal mrow As Integer) As Boolean
        Dim MValid As Boolean = False
        Dim voucher_no As Long = 0
        Try
            With flx_entry
                ' DESIGN_ID holds the number the row was given before, so a row that has one gets
                ' it back. For example, if VOUCHER was cleared to 0 but DESIGN_ID is still 12, the
                ' row returns to 12; only a row with no stored number asks GetMaxNo.
                If Val(.GetDataDisplay(mrow, "DESIGN_ID")) = 0 Then
                    voucher_no = Services.GetMaxNo("billmaster", "VoucherNo", "CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString, CONN)
                Else
                    voucher_no = CLng(Val(.GetDataDisplay(mrow, "DESIGN_ID")))
                End If
                ' A zero or negative number from GetMaxNo leaves both cells unchanged and the
                ' result False.
                If voucher_no > 0 Then
                    MValid = True
                    .Item(mrow, "VOUCHER") = voucher_no
                    .Item(mrow, "DESIGN_ID") = voucher_no
                End If
            End With
        Catch ex As Exception
            MValid = False
            Call Exceptions(ex.Message, "GenerateVoucher")
        End Try
        Return MValid
    End Function
    ''' <summary>
    ''' True when another data row of the grid already holds the voucher number of mrow.
    ''' </summary>
    Private Function SearchVoucher(ByVal mrow As Integer) As Boolean
        SearchVoucher = False
        With flx_entry
            ' The loop starts at row 1 to skip the header row. It skips row mrow itself, so a
            ' single row never matches itself.
            For r As Integer = 1 To .Rows.Count - 1
                ' Val compares the numbers as values, so "12" and "012" count as the same voucher.
                If r <> mrow AndAlso Val(.GetDataDisplay(r, "VOUCHER")) = Val(.GetDataDisplay(mrow, "VOUCHER")) Then
                    SearchVoucher = True
                    Exit For
                End If
            Next
        End With
    End Function
    ''' <summary>
    ''' True when another data row of the grid holds the same bill number (ignoring case and
    ''' surrounding spaces) for the same party.
    ''' </summary>
    Private Function SearchBillNo(ByVal mrow As Integer) As Boolean
        SearchBillNo = False
        With flx_entry
            For r As Integer = 1 To .Rows.Count - 1
                ' A clash needs both the same account id and the same bill text after trimming and
                ' upper-casing, so " inv 5" and "INV 5" clash only when the party is the same.
                If r <> mrow AndAlso Val(.GetDataDisplay(r, "AL_AC_ID")) = Val(.GetDataDisplay(mrow, "AL_AC_ID")) AndAlso
                   .GetDataDisplay(r, "DESIGN_IMG").Trim.ToUpper = .GetDataDisplay(mrow, "DESIGN_IMG").Trim.ToUpper Then
                    SearchBillNo = True
                    Exit For
                End If
            Next
        End With
    End Function
    ''' <summary>
    ''' Loads saved voucher pvhno of this company and menu type into the first data row: the
    ''' billmaster keys and every grid column that btrans holds. False when no such bill exists.
    ''' </summary>
    Private Function LoadVoucher(ByVal pvhno As Integer) As Boolean
        Dim Loaded As Boolean = False
        Dim dtBill As New DataTable
        Dim dtTrans As New DataTable
        Try
            Cursor = Cursors.WaitCursor
            ' The voucher is found by number within this company and menu type. The queries use
            ' parameters, so pvhno is never put into the SQL text.
            Using cmd As New MySqlCommand("SELECT TrnasID, VoucherNo, AcTrnasID FROM billmaster WHERE VoucherNo=@vhno AND CoID=@coid AND MenuType=@mnutype;", CONN)
                cmd.Parameters.AddWithValue("@vhno", pvhno)
                cmd.Parameters.AddWithValue("@coid", COMPANY_ID)
                cmd.Parameters.AddWithValue("@mnutype", MENU_TYPE)
                Using da As New MySqlDataAdapter(cmd)
                    da.Fill(dtBill)
                End Using
            End Using
            ' When no billmaster row exists, btrans is not queried and the result stays False,
            ' which tells the caller the voucher could not be loaded.
            If dtBill.Rows.Count > 0 Then
                Using cmd As New MySqlCommand("SELECT * FROM btrans WHERE BILLTRANSID=@billid;", CONN)
                    cmd.Parameters.AddWithValue("@billid", dtBill.Rows(0)("TrnasID"))
                    Using da As New MySqlDataAdapter(cmd)
                        da.Fill(dtTrans)
                    End Using
                End Using
                With flx_entry
                    If dtTrans.Rows.Count > 0 Then
                        ' Only grid columns with a btrans field of the same name are filled, and
                        ' only from the first btrans row. Null fields leave the cell's current
                        ' value in place.
                        For c As Integer = 0 To .Cols.Count - 1
                            If dtTrans.Columns.Contains(.Cols(c).Name) AndAlso Not IsDBNull(dtTrans.Rows(0)(.Cols(c).Name)) Then
                                .Item(1, c) = dtTrans.Rows(0)(.Cols(c).Name)
                            End If
                        Next
                    End If
                    ' The billmaster keys are written after the btrans copy, so they take priority
                    ' over any btrans field with the same column name.
                    .Item(1, "SRNO") = "001"
                    .Item(1, "AL_AC_ID") = Val(dtBill.Rows(0)("AcTrnasID"))
                    .Item(1, "BILLTRANSID") = Val(dtBill.Rows(0)("TrnasID"))
                    .Item(1, "VOUCHER") = Val(dtBill.Rows(0)("VoucherNo"))
                    .Item(1, "DESIGN_ID") = Val(dtBill.Rows(0)("VoucherNo"))
                    ' Recomputes the row's formula columns and totals after all of its cells are
                    ' filled.
                    EvaluatateFormulaAndTotals(1)
                    ' Saved rows show in blue, as SaveData leaves them.
                    .GetCellRange(1, 1, 1, .Cols.Count - 1).StyleNew.ForeColor = Color.Blue
                    .Row = 1
                    .Col = .Cols("PARTY").Index
                End With
                Loaded = True
            End If
        Catch ex As Exception
            Loaded = False
            Exceptions(ex.Message, "LoadVoucher")
        Finally
            dtBill.Dispose()
            dtTrans.Dispose()
            Cursor = Cursors.Default
        End Try
        Return Loaded
    End Function
    ''' <summary>
    ''' Disposes the form and its services; the connection opened in New is closed in any case.
    ''' </summary>
    Private Sub CloseMe()
        ' The schema table and Services are disposed before the form itself.
        Try
            DTBLE_BTRANS_SCHEMA.Dispose()
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' The Finally block closes the connection even if one of the disposals throws, because
            ' the empty Catch lets execution continue to here.
            If CONN.State <> ConnectionState.Closed Then
                CONN.Close()
            End If
        End Try
    End Sub
    Private Sub msform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Arranges the controls when the form loads.
        AlignCtrls()
    End Sub
    ''' <summary>
    ''' The keys the button captions and the help box name: F9 closes, Ctrl+S saves, F5 refreshes,
    ''' Ctrl+P prints. They reach the form because KeyPreview is set in the designer.
    ''' </summary>
    Private Sub msform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Calling PerformClick runs the same Click handlers as the buttons do. F9 and F5 act only
        ' without Ctrl, so Ctrl+F9 and Ctrl+F5 do nothing here.
        If Not e.Control And e.KeyCode = Keys.F9 Then
            btn_close.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.S Then
            btn_save.PerformClick()
        ElseIf Not e.Control And e.KeyCode = Keys.F5 Then
            btn_refresh.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.P Then
            btn_print.PerformClick()
        End If
    End Sub
    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    Private Sub btn_save_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Enter, btn_close.Enter, btn_print.Enter, btn_refresh.Enter
        ' One handler serves all four buttons: a button turns red while it has the focus and turns
        ' black again in the Leave handler below.
        DirectCast(sender, Button).ForeColor = Color.Red
    End Sub
    Private Sub btn_save_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Leave, btn_close.Leave, btn_print.Leave, btn_refresh.Leave
        DirectCast(sender, Button).ForeColor = Color.Black
    End Sub
    ''' <summary>
    ''' The menu's account shows its tips below the account box while the box has the focus.
    ''' </summary>
    Private Sub txt_account_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_account.Enter
        txt_account.SelectAll()
        ' Tag holds the chosen account's id. With no account chosen, Val gives 0 and no tips are
        ' shown.
        If Val(txt_account.Tag) > 0 Then
            ' The text box sits inside gp_account, so its position inside the group is added to
            ' the group's position. If the group's top is 10, the box's top is 20 and its height
            ' is 21, the tips appear at 10 + 20 + 21 + 3 = 54.
            ShowACTips(True, gp_account.Top + txt_account.Top + txt_account.Height + 3, gp_account.Left + txt_account.Left, CInt(Val(txt_account.Tag)))
        End If
    End Sub
    Private Sub txt_account_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_account.Leave
        ' Passing False with zero position and account id hides the tips shown on Enter.
        ShowACTips(False, 0, 0, 0)
    End Sub
End Class
