' Sets up and runs a mill inward bill: the constructor resets the option flags and working tables,
' opens one MySQL connection for the form's life and wires the lot-detail handlers, and ShowMeNow
' builds the grids and shows a fresh bill or closes the form. An edit in the entry grid runs
' EvaluatateFormulaAndTotals, CalculateNETAmount and FindNextEditableCol in that order, which
' recompute the row formulas, the column totals and the net amount, then move to the next editable
' cell. The roll panel lists the mill's open lots, and the bill's chosen rolls are kept in
' TAKA_TABLE, which LoadTakas fills from saved takas. Moving between bills goes through
' NeighbourBill by TrnasID. The voucher and edit-mode reservations keyed by Me.Tag are released
' before each new or loaded bill and on close, and txt_Bill.Tag holds the loaded bill id, with 0
' meaning a new bill.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Options

' The parts of the taka inward form that its pieces call and the checkout lacks: the constructor and
' ShowMeNow as MDI_frm_Main opens the form, the grid helpers its sibling forms (grey purchase,
' handwork inward) carry under the same names, the taka (roll) entry panel, loading the saved rolls
' of a bill, the bill-master update, a new bill, moving between bills, and the handlers of its
' controls that nothing joined.
Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

    Private _ComnFunc As comfunc
    ''' <summary>
    ''' Keeps the form passed to the constructor, which also becomes MdiParent below.
    ''' </summary>
    Private PARENT_FORM As Form

    ''' <summary>
    ''' InitializeComponent has to run first so the controls exist before the AddHandler calls. The
    ''' connection opened here stays open until FormClosed closes it, and each query in this file
    ''' uses it.
    ''' </summary>
    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer)
        InitializeComponent()
        ' Working defaults for every option flag; ShowMeNow later overwrites TAKAWISE_ENTRY,
        ' REFERENCE_ACCOUNT_ID and COMPANY_DESIMALS_FORMAT for the menu that opens the form.
        LOADING = False
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        ALLOW_DESPATCH_DETAILS = True
        BILL_MOVE_SELECTED_ACTION = ""
        TAKAWISE_ENTRY = False
        SINGLE_ACCOUNT_POSTING = False
        ACCOUNT_AUTO_CASTING = False
        ' A starting format of two decimals, used until ShowMeNow reads the company's own number
        ' of decimals.
        COMPANY_DESIMALS_FORMAT = "0.00"
        ROUNDOFF_NET_AMT = False
        REPEAT_PARTY_ACCOUNT = False
        REFERENCE_ACCOUNT_ID = 0
        MILL_WRITE_OFF_ENTRY = False
        LOT_LOCATOR = ""
        AC_POSTING = "YES"
        TAKA_TABLE = New DataTable
        _ComnFunc = New comfunc
        validator = New GARRETRA.Validators.verify
        EvaluatEv = New ExpressionEv.ComputeExpressions
        ' Services has to be built before conn, because the connection string comes from it; if
        ' Open fails, the exception leaves the constructor.
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        _DatabaseName = DataBaseName
        ' AcYear holds two whole numbers joined by a hyphen, e.g. 2026-2027.
        Dim yearParts() As String = AcYear.Split("-"c)
        _AcYear = AcYear
        ' Val reads the leading digits of each part. With no hyphen, Split gives one part, so the
        ' from-year and the to-year are the same number.
        _AcFromDateYear = CInt(Val(yearParts(0)))
        _AcToDateYear = CInt(Val(yearParts(yearParts.Length - 1)))
        _CompanyID = CompanyID
        _UserID = UserID
        _EPTemplateID = EPTID
        ShowMessageIfReservered = True
        ' The drive serial is passed with Me.Tag to every reservation release call in this file.
        _DSerial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        GeneratedBill = ""
        _mnuAccountName = ""
        _mnuName = ""
        CopiedString = ""
        FirstRun_for_textChange_AccountList = True
        EditMode = False
        ' Wheat is the shade that marks caption and non-editable cells; FindNextEditableCol and
        ' flx_Entry_BeforeEdit compare against it, and SetMiscInfoGrd paints the caption columns
        ' with it.
        _bckColor = Color.Wheat
        _ScreenWidth = My.Computer.Screen.Bounds.Width
        dsBills = New DataSet
        aListBill = New ArrayList
        AddLessDSet = New DataSet
        SchemaDataTable = New DataTable
        PARENT_FORM = ParentFrm
        ' Setting MdiParent makes this a child window of ParentFrm, which has to be an MDI
        ' container or WinForms throws.
        MdiParent = ParentFrm
        ' The lot-detail panel's handlers carry no Handles clause.
        AddHandler btn_lotd_cancel.Click, AddressOf btn_lotd_cancel_Click
        AddHandler btn_lotd_ok.Click, AddressOf btn_lotd_ok_Click
        AddHandler txt_lotd_challn.KeyPress, AddressOf txt_challn_KeyPress
        AddHandler txt_lotd_challn.TextChanged, AddressOf txt_lotd_challn_TextChanged
        AddHandler txt_lotd_lot.KeyPress, AddressOf txt_lotd_lot_KeyPress
        AddHandler txt_lotd_lot.TextChanged, AddressOf txt_lotd_lot_TextChanged
        AddHandler flx_lotd.DoubleClick, AddressOf flx_lotd_DoubleClick
        AddHandler flx_lotd.KeyDown, AddressOf flx_lotd_KeyDown
        AddHandler flx_lotd.KeyPress, AddressOf flx_lotd_KeyPress
        ' The lot-detail group box shares its Paint handler with the filters group box.
        AddHandler gp_lotd.Paint, AddressOf gp_filters_Paint
        ' The misc grid's Enter and KeyPress handlers are joined here as well.
        AddHandler flx_Misc.Enter, AddressOf flx_Misc_Enter
        AddHandler flx_Misc.KeyPress, AddressOf flx_Misc_KeyPress
    End Sub

    ''' <summary>
    ''' Opens the form for a mill inward menu: Takawise 1 enters the received rolls piece by piece,
    ''' RefAccountID is the book of the mill outwards whose lots come back. The form shows only when
    ''' the grids and the entry pad are built.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String, ByVal Takawise As Integer, ByVal RefAccountID As Integer)
        _mnuAccountName = MenuAcName
        _mnuMasterAcID = MenuAcID
        _mnuType = MenuType
        _mnuName = MenuName
        EditMode = False
        ' Only the value 1 turns on roll-by-roll entry; any other value turns it off.
        TAKAWISE_ENTRY = (Takawise = 1)
        REFERENCE_ACCOUNT_ID = RefAccountID
        ' Space(n) gives n blanks, which become zeros, so a company using 3 decimals gets "0.000"
        ' and one using 2 gets "0.00".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        ' LOADING stays True while the grids and data are built, and both branches below clear it.
        LOADING = True
        ' The item list is read for the bill date, so the date is set first.
        txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
        ' AndAlso stops at the first setup step that returns False, skips the rest, and closes the
        ' form without showing it. The grids are built before the misc grids, the entry pad and
        ' the data refresh.
        If InitilizeGrd() AndAlso SetMiscInfoGrd() AndAlso SetEntryPad(_EPTemplateID) AndAlso RefreshAllData(EumRefresh.All) Then
            txt_MainAc.Text = _mnuAccountName
            txt_MainAc.Tag = _mnuMasterAcID
            pnl_odr_lst.Visible = False
            gp_lotd.Visible = False
            pnl_acinfo.Visible = False
            ' A new voucher is reserved and Me.Tag is set before Show, so the Load handler and
            ' later releases see this reservation.
            PrepareToNewBill(False)
            LOADING = False
            Me.Show()
        Else
            LOADING = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Load fires on the first Show, after ShowMeNow has prepared the bill, so the Previous and
    ''' Next buttons are set for the fresh bill.
    ''' </summary>
    Private Sub frmTakaInward_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FirstRun_for_textChange_AccountList = False
        RefreshExistedBills()
    End Sub

    ''' <summary>
    ''' Releases the reservations held under Me.Tag. The empty Catch lets the close carry on when a
    ''' release throws, and Finally closes the shared connection either way.
    ''' </summary>
    Private Sub frmTakaInward_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Val of an empty or missing Tag gives 0.
            Services.ReleaseVoucherReservation(CInt(Val(Me.Tag)), _DSerial, conn)
            Services.ReleaseEditModeReserveations(CInt(Val(Me.Tag)), _DSerial, _mnuType, conn)
        Catch ex As Exception
        Finally
            If conn IsNot Nothing AndAlso conn.State <> ConnectionState.Closed Then conn.Close()
        End Try
    End Sub

    Private Sub frmTakaInward_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' While the roll panel is open, F9 does not close the form.
        If e.KeyCode = Keys.F9 AndAlso Not pnl_odr_lst.Visible Then
            Me.Close()
        ElseIf e.KeyCode = Keys.S And e.Control Then
            btn_Save.PerformClick()
        ElseIf e.KeyCode = Keys.P And e.Control Then
            btn_Print.PerformClick()
        ElseIf e.KeyCode = Keys.F5 Then
            btn_Refresh.PerformClick()
        ElseIf e.KeyCode = Keys.Next And e.Control Then
            btn_Previous.PerformClick()
        ElseIf e.KeyCode = Keys.Prior And e.Control Then
            btn_Next.PerformClick()
        ElseIf e.KeyCode = Keys.L And e.Control Then
            ' Ctrl+L opens the lot details.
            ShowLOTDetails(True)
        End If
    End Sub

#Region "Helpers of the entry forms"
    ''' <summary>
    ''' Each Catch in this file that reports an error shows it through this box, naming the routine
    ''' in brackets, and then carries on.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + Chr(13) + Chr(10) + "Please contact the Software Vendor to inform about this exception." + Chr(13) + Chr(10) + "Sorry for the inconvenience." + vbNewLine + vbNewLine + "Exception Description: [ " + ErrGeneratedIN + " ]" + vbNewLine + ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' The process panel is brought forward before it becomes visible. DoEvents lets it paint
    ''' before the caller's long database call blocks the UI thread.
    ''' </summary>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        Me.pnl_MainProcess.Enabled = Shows
        If Shows Then
            Me.pnl_MainProcess.BringToFront()
        Else
            Me.pnl_MainProcess.SendToBack()
        End If
        Me.pnl_MainProcess.Visible = Shows
        Me.lbl_ProText.Text = ProText
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Trims the name and matches it against the entry grid's column names, ignoring case.
    ''' </summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        Return FindColumn(fldName.Trim) >= 0
    End Function

    ''' <summary>
    ''' A linear scan that returns the index of the first column whose trimmed, upper-cased name
    ''' matches, or -1 when none does.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        For i As Integer = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(i).Name.ToUpper.Trim = sColName.ToUpper.Trim Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Writes the serial number into column 0 of each data row; a grid holding only the header row
    ''' is left as it is.
    ''' </summary>
    Private Sub SetGrdSrNos(ByVal flx As C1FlexGrid)
        Try
            If Not flx.Rows.Count > 1 Then Exit Sub
            For mRow As Integer = 1 To flx.Rows.Count - 1
                ' Rows 1 to 9 are zero-padded, giving "01." to "09.", then "10." and up.
                flx(mRow, 0) = IIf(mRow <= 9, "0" + mRow.ToString, mRow.ToString) & "."
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNos")
        End Try
    End Sub

    ''' <summary>
    ''' Sets a column's data type, format and alignment from a database type name. pDecimals only
    ''' shapes Double formats, e.g. 3 gives "0.000".
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            ' Only the first three letters of the type name matter: "tinyint" is Boolean and
            ' "double" Double.
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "INT"
                    .Cols(mCol).DataType = GetType(System.Int32)
                    .Cols(mCol).Format = "0"
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "DOU"
                    .Cols(mCol).DataType = GetType(System.Double)
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "TIN"
                    .Cols(mCol).DataType = GetType(System.Boolean)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                ' Any other prefix, such as that of "varchar" or "decimal", makes a left-aligned
                ' String column.
                Case Else
                    .Cols(mCol).DataType = GetType(System.String)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

    ''' <summary>
    ''' A row can be followed by a new one only when it holds something: an item row needs an
    ''' amount or a quantity above zero, an add/less row a rate and an amount it applies on.
    ''' </summary>
    Private Function ValidateRow(ByVal flx As C1FlexGrid) As Boolean
        ' The default is False, so a grid with any other name, or one that throws, returns False.
        ' A grid holding only its header row passes.
        ValidateRow = False
        Try
            If flx.Rows.Count = 1 Then Return True
            Select Case flx.Name.ToUpper
                Case "FLX_ENTRY"
                    ' Every data row has to pass. The first row that fails shows the warning and
                    ' returns False, so the rows after it are not checked.
                    For mRow As Integer = 1 To flx.Rows.Count - 1
                        ' Either value above zero passes: Amount 500 with Qty 0 passes, while both
                        ' blank fails because Val of empty text is 0.
                        If Val(flx.GetDataDisplay(mRow, "Amount")) > 0 Or Val(flx.GetDataDisplay(mRow, "Qty")) > 0 Then
                            ValidateRow = True
                        Else
                            MessageBox.Show("Invalid Item/Quality Data Row.  Amount and Quantity or Pieces etc. should be Greater than Zero." + vbCrLf +
                                            "Provide correct Item/Quality Data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                        End If
                    Next
                Case "FLX_ADDLESS"
                    For mRow As Integer = 1 To flx.Rows.Count - 1
                        ' Here both values must be above zero, so a rate with no base amount
                        ' fails.
                        If Val(flx.GetDataDisplay(mRow, flxALCols.RateAmount)) > 0 And Val(flx.GetDataDisplay(mRow, flxALCols.OnAmount)) > 0 Then
                            ValidateRow = True
                        Else
                            MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." + vbCrLf +
                                            "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                        End If
                    Next
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "ValidateRow")
        End Try
    End Function

    ''' <summary>
    ''' The next column right of currentCol that is visible and not shaded (editable): -1 when the
    ''' next one is the last visible column (the caller wraps to the next row), -2 when nothing
    ''' editable follows on the last row (the caller adds a row).
    ''' </summary>
    Private Function FindNextEditableCol(ByVal flxGrd As C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        ' Starts at -1, so an exception or an empty scan off the last row answers -1.
        Dim NextCol As Integer = -1
        Dim NewCol As Integer = currentCol + 1
        Dim TotVisibleCols As Integer = 0
        Try
            With flxGrd
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then TotVisibleCols += 1
                Next
                ' When the edited cell is in the last column and rows follow, the answer is -1 at
                ' once, and the caller wraps to the next row.
                If NewCol > .Cols.Count - 1 AndAlso currentRow < .Rows.Count - 1 Then Return NextCol
                ' Takes the first visible column right of the current one whose cell shade differs
                ' from _bckColor. For example, with column 4 hidden and column 5 shaded, editing
                ' column 3 finds nothing here.
                For i As Integer = NewCol To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If .GetCellRange(currentRow, i, currentRow, i).StyleDisplay.BackColor <> _bckColor Then Return i
                    End If
                Next
                ' Nothing editable on the last row gives -2, which makes flx_Entry_AfterEdit
                ' append a row. On any other row it stays -1.
                If currentRow = .Rows.Count - 1 Then NextCol = -2
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "FindNextEditableCol")
        End Try
        Return NextCol
    End Function

    ''' <summary>
    ''' Works out the formula columns of one row (the template formula kept in field 3 of the
    ''' column's UserData; an "IIF{" formula is a decision list) and, on the entry grid, the column
    ''' totals of the columns whose field 2 is "1".
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer, ByVal flx As C1FlexGrid)
        ' UserData is split on "|". Field 1 "0" marks an amount that may be cleared, field 2 "1"
        ' asks for a total, and field 3 holds the formula. The loop starts at 1, so column 0
        ' (Sr.No) is skipped.
        Dim UserDatas() As String = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            With flx
                For adjCol As Integer = 1 To .Cols.Count - 1
                    ' Hidden columns and columns without UserData are skipped completely, so their
                    ' total cells are left untouched.
                    If Not .Cols(adjCol).Visible OrElse IsNothing(.Cols(adjCol).UserData) Then Continue For
                    UserDatas = .Cols(adjCol).UserData.ToString.Split("|"c)
                    If UserDatas.Length < 4 Then Continue For
                    ' A RATE column's formula is not evaluated here, though its total is still
                    ' rebuilt below.
                    If UserDatas(3).Trim.Length > 0 AndAlso .Cols(adjCol).Name.ToUpper <> "RATE" Then
                        Dim isDecision As Boolean = Mid(UserDatas(3), 1, 4).ToUpper = "IIF{"
                        ' An Amount column counts as having no rate when Rate is blank or zero.
                        If .Cols(adjCol).Name.ToUpper = "AMOUNT" AndAlso Not Val(.GetDataDisplay(mRow, "Rate")) > 0 Then
                            ' No rate: a computed amount column is cleared.
                            If UserDatas(1) = "0" Then .Item(mRow, adjCol) = 0
                        ElseIf .Cols(adjCol).Name.ToUpper = "VATAMT" AndAlso Not isDecision Then
                            ' Only a plain VATAMT column uses the VAT routine; a VATAMT with an
                            ' IIF{ list goes through the decision branch.
                            flx(mRow, adjCol) = Format(EvaluatEv.ComputeVATAmount(flx, mRow, adjCol), COMPANY_DESIMALS_FORMAT)
                        ElseIf isDecision Then
                            ' The decision result is written as returned, without the company
                            ' decimals format.
                            flx(mRow, adjCol) = EvaluatEv.EvaluateMultipleDecisionExpression(flx, mRow, UserDatas(3))
                        Else
                            flx(mRow, adjCol) = Format(EvaluatEv.EvaluateExpression(flx, mRow, UserDatas(3), "", 0, 0, False), COMPANY_DESIMALS_FORMAT)
                        End If
                    End If
                    ' A reference comparison, so the add/less grid gets its formulas worked out
                    ' but no totals.
                    If flx Is flx_Entry Then
                        ' The total is rebuilt over every row, so edits to other rows count too.
                        If UserDatas(2) = "1" Then
                            Dim total As Double = 0
                            For adjRow As Integer = 1 To .Rows.Count - 1
                                total += Val(.GetDataDisplay(adjRow, adjCol))
                            Next
                            ' The total uses the totals grid column's own format: rows of 100.5
                            ' and 200 under "0.00" give 300.50.
                            flx_ETotals(0, adjCol) = Format(total, flx_ETotals.Cols(adjCol).Format)
                        Else
                            ' Columns not marked for a total have their total cell blanked.
                            flx_ETotals(0, adjCol) = ""
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            UserDatas = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The bill's net amount: the gross (Amount total) with each add/less row worked out and added
    ''' or taken off by its behaviour. The actual net amount leaves out rows posted in accounts and
    ''' calculated with the bill. With the round-off option both move to the whole rupee.
    ''' </summary>
    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        ' Both amounts are reset first, so a failure leaves them at 0. The gross is read from
        ' flx_ETotals, so the entry totals have to be current, which is why flx_Entry_AfterEdit
        ' runs EvaluatateFormulaAndTotals first.
        CalculateNETAmount = False
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim NetAmount As Double = Val(flx_ETotals.GetDataDisplay(0, "Amount"))
            Dim ActualNetAmount As Double = NetAmount
            With Me.flx_AddLess
                For rLoop As Integer = 1 To .Rows.Count - 1
                    ' Rows without a TransID above zero, such as the blank trailing row, add
                    ' nothing.
                    If Not Val(.GetDataDisplay(rLoop, flxALCols.TransID)) > 0 Then Continue For
                    ' The row's add/less amount is recomputed before it is read below.
                    CalculateAddLessValue(rLoop)
                    ' A row counts as posted when its PostInAC box is ticked and CalWithBill is
                    ' "1". Such a row moves the net amount but not the actual net amount.
                    Dim posted As Boolean = .GetCellCheck(rLoop, flxALCols.PostInAC) = CheckEnum.Checked And .GetDataDisplay(rLoop, flxALCols.CalWithBill) = "1"
                    Select Case .GetDataDisplay(rLoop, flxALCols.Behavior).ToUpper
                        ' Tax and addition behaviours add, LESS and TDS subtract, and a row with
                        ' any other behaviour is left out of both amounts.
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "TCS"
                            NetAmount += Val(.GetDataDisplay(rLoop, flxALCols.ALAmount))
                            If Not posted Then ActualNetAmount += Val(.GetDataDisplay(rLoop, flxALCols.ALAmount))
                        Case "LESS", "TDS"
                            NetAmount -= Val(.GetDataDisplay(rLoop, flxALCols.ALAmount))
                            If Not posted Then ActualNetAmount -= Val(.GetDataDisplay(rLoop, flxALCols.ALAmount))
                    End Select
                Next
            End With
            If ROUNDOFF_NET_AMT Then
                ' The custom "0" format rounds to the whole rupee with midpoints going away from
                ' zero, and Val turns the text back into a number.
                Dim roundNetAmount As Double = Val(NetAmount.ToString("0"))
                ' The same rounding difference shifts the actual amount: a net of 1234.56 rounds
                ' to 1235, a difference of 0.44, so an actual net of 1200.56 becomes 1201.00.
                Dim differenceAmt As Double = roundNetAmount - NetAmount
                lbl_NetAmount.Text = "Amount : " & roundNetAmount.ToString(COMPANY_DESIMALS_FORMAT)
                NET_AMOUNT = roundNetAmount
                ACTUAL_NET_AMOUNT = Val((ActualNetAmount + differenceAmt).ToString(COMPANY_DESIMALS_FORMAT))
            Else
                lbl_NetAmount.Text = "Amount : " & NetAmount.ToString(COMPANY_DESIMALS_FORMAT)
                ' Without rounding, both amounts are cut to the company decimals through a format
                ' and Val round trip, so the stored values match the label.
                NET_AMOUNT = Val(NetAmount.ToString(COMPANY_DESIMALS_FORMAT))
                ACTUAL_NET_AMOUNT = Val(ActualNetAmount.ToString(COMPANY_DESIMALS_FORMAT))
            End If
            CalculateNETAmount = True
        Catch ex As Exception
            CalculateNETAmount = False
            Exceptions(ex.Message, "CalculateNETAmount")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' The date rule check runs against this company and menu type; a failing date only sets the
    ''' error icon.
    ''' </summary>
    Private Sub txtmsk_Date_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmsk_Date.Validating
        If validator.ValidateTrasactionDate(txtmsk_Date.Text, _CompanyID, conn, _mnuType, True, False, True) = False Then
            ErrProvdr.SetError(txtmsk_Date, "Invalid date.")
        Else
            ErrProvdr.SetError(txtmsk_Date, "")
            ' A valid bill date is copied into the LR date cell (row 0, column 3), so the LR date
            ' follows the bill date.
            flx_Misc.Item(0, 3) = txtmsk_Date.Text
        End If
    End Sub

    ''' <summary>Shows the party panel (code, address, phone, PAN, GSTIN, broker) under the focused box.</summary>
    Private Sub ShowAccountInf(ByVal mshow As Boolean, ByVal acid As Integer)
        ' An id of 0 or a hide request only hides the panel, without a query.
        Try
            If acid = 0 OrElse Not mshow Then
                pnl_acinfo.Visible = False
                Exit Sub
            End If
            ' The account is looked up by TrnasID through a parameter. LEFT JOINs with IFNULL give
            ' empty text when there is no broker or transporter, and CONCAT_WS skips NULL address
            ' parts.
            Using cmd As New MySqlCommand("SELECT a.AcName, a.accode, CONCAT_WS(' ', a.acflatno, a.acstreetrd, a.acothers, a.cityname) AS address, a.acphone, a.acpan, a.acgsttin, IFNULL(b.AcName,'') AS broker, IFNULL(t.TrnsName,'') AS transport FROM accountmaster a LEFT JOIN accountmaster b ON (b.TrnasID=a.acbrokercode) LEFT JOIN transportermaster t ON (t.TrnasID=a.trnsprtrcode) WHERE (a.TrnasID=@id);", conn)
                cmd.Parameters.AddWithValue("@id", acid)
                Using rd As MySqlDataReader = cmd.ExecuteReader
                    ' No account row hides the panel instead of showing stale labels.
                    If Not rd.Read Then
                        pnl_acinfo.Visible = False
                        Exit Sub
                    End If
                    lbl_party.Text = rd("AcName").ToString
                    LBL_CODE.Text = rd("accode").ToString
                    LBL_ADDRESS.Text = rd("address").ToString
                    lbl_phone.Text = rd("acphone").ToString
                    lbl_pan.Text = rd("acpan").ToString
                    lbl_tin.Text = rd("acgsttin").ToString
                    LBL_BROKER.Text = rd("broker").ToString
                    lbl_trans.Text = rd("transport").ToString
                End Using
            End Using
            ' The panel sits 2 pixels right of the focused control and 5 pixels under its bottom
            ' edge.
            If ActiveControl IsNot Nothing Then
                pnl_acinfo.Left = ActiveControl.Left + 2
                pnl_acinfo.Top = ActiveControl.Top + ActiveControl.Height + 5
            End If
            pnl_acinfo.Visible = True
            pnl_acinfo.BringToFront()
        Catch ex As Exception
            Exceptions(ex.Message, "ShowAccountInf")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The misc grids as the form's code reads them: flx_Misc holds LR no./weight (column 1), LR date/
    ''' freight (3), case no./cases (5) and transport/destination (7) under their captions (columns 0,
    ''' 2, 4, 6, shaded); flx_Misc_Defalt column 1 holds broker, haste, dhara, pay days and party in
    ''' rows 0 to 4.
    ''' </summary>
    Private Function SetMiscInfoGrd() As Boolean
        ' flx_Misc gets 2 rows and 8 columns with nothing fixed. Caption caps(r, c) goes to cell
        ' (r, 2c), so "Cases", caps(1,2), lands in cell (1,4), and the value sits in the odd
        ' column to its right.
        flx_Misc.Rows.Count = 2
        flx_Misc.Rows.Fixed = 0
        flx_Misc.Cols.Count = 8
        flx_Misc.Cols.Fixed = 0
        Dim caps(,) As String = {{"LR No.", "LR Date", "Case No.", "Transport"}, {"Weight", "Freight", "Cases", "Destination"}}
        For c As Integer = 0 To 3
            flx_Misc.Cols(c * 2).StyleNew.BackColor = _bckColor
            For r As Integer = 0 To 1
                flx_Misc(r, c * 2) = caps(r, c)
            Next
        Next
        ' Six rows, with captions in the shaded column 0 and values in column 1.
        flx_Misc_Defalt.Rows.Count = 6
        flx_Misc_Defalt.Rows.Fixed = 0
        flx_Misc_Defalt.Cols.Count = 2
        flx_Misc_Defalt.Cols.Fixed = 0
        flx_Misc_Defalt.Cols(0).StyleNew.BackColor = _bckColor
        ' Row 5 is the narration the ledger posting reads.
        Dim names() As String = {"Broker", "Haste", "Dhara", "Pay Days", "Party", "Remarks"}
        For r As Integer = 0 To names.Length - 1
            flx_Misc_Defalt(r, 0) = names(r)
        Next
        ' There is no Try here, so an exception goes up to ShowMeNow; otherwise the result is
        ' True.
        ClearMiscInfo()
        Return True
    End Function

    ''' <summary>Empties the misc values for a new bill (the LR date is the bill date).</summary>
    Private Sub ClearMiscInfo()
        ' Blanks the odd value columns 1, 3, 5 and 7 of both rows, leaving the captions.
        For r As Integer = 0 To 1
            For c As Integer = 1 To 7 Step 2
                flx_Misc(r, c) = ""
            Next
        Next
        ' The LR date starts at today, so UpdateBillMaster's Date.Parse of this cell has a date to
        ' read.
        flx_Misc(0, 3) = Now.Date.ToString("dd/MM/yyyy")
        ' Dhara and pay days (rows 2 and 3) start at 0 rather than empty text; pay days 0 makes
        ' the due date equal the bill date.
        Dim values() As Object = {"", "", 0, 0, "", ""}
        For r As Integer = 0 To values.Length - 1
            flx_Misc_Defalt(r, 1) = values(r)
        Next
    End Sub

#Region "Taka (roll) entry"
    ''' <summary>
    ''' The roll grid takes the entry grid's columns (a Select column after Sr.No) and the roll
    ''' values a received roll carries; the totals row and TAKA_TABLE (the rolls kept for the bill)
    ''' follow the same columns. The lot list (flx_lots) gets its columns too.
    ''' </summary>
    Private Sub SetTakaGrd()
        ' Copies flx_Entry's columns as they stand when it is called, so the entry grid has to be
        ' built first.
        Try
            With flx_taka_Entry
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0
                For c As Integer = 0 To flx_Entry.Cols.Count - 1
                    Dim n As Integer = .Cols.Add().Index
                    .Cols(n).Name = flx_Entry.Cols(c).Name
                    .Cols(n).DataType = flx_Entry.Cols(c).DataType
                    .Cols(n).Format = flx_Entry.Cols(c).Format
                    .Cols(n).Width = flx_Entry.Cols(c).Width
                    .Cols(n).Visible = flx_Entry.Cols(c).Visible
                    .Item(0, n) = flx_Entry.Item(0, c)
                    ' A SEL column is added right after column 0, so each later entry column sits
                    ' one index further right in the roll grid; code here works by column name.
                    If c = 0 Then
                        n = .Cols.Add().Index
                        .Cols(n).Name = "SEL"
                        .Cols(n).DataType = GetType(Boolean)
                        .Cols(n).Width = 45
                        .Item(0, n) = "Select"
                    End If
                Next
                ' Each roll field is added only when the entry grid has no column of that name.
                ' Among the added ones, only CONPCS, CONQTY, SHORT and SHRT_PER are visible, and
                ' each header is the upper-cased name.
                For Each extra As String In New String() {"lotno", "desc1", "pcs", "qty", "dpcs", "dqty", "CONPCS", "CONQTY", "SHORT", "SHRT_PER", "ITEMCODE", "RATE", "ACITEMRATE", "uid", "PUR_BILL_ID", "OUT_BILL_ID", "jchallan", "TAKA"}
                    If .Cols.IndexOf(extra) < 0 Then
                        Dim n As Integer = .Cols.Add().Index
                        .Cols(n).Name = extra
                        .Cols(n).Visible = extra.ToUpper = "CONQTY" Or extra.ToUpper = "CONPCS" Or extra.ToUpper = "SHORT" Or extra.ToUpper = "SHRT_PER"
                        .Item(0, n) = extra.ToUpper
                    End If
                Next
                ' Column 0 stays fixed as the row header.
                .Cols.Fixed = 1
            End With
            ' The totals grid is a single non-fixed row that matches the roll grid column by
            ' column, index for index.
            With flx_taka_total
                .Rows.Count = 1
                .Rows.Fixed = 0
                .Cols.Count = flx_taka_Entry.Cols.Count
                .Cols.Fixed = 1
                For c As Integer = 0 To flx_taka_Entry.Cols.Count - 1
                    .Cols(c).Name = flx_taka_Entry.Cols(c).Name
                    .Cols(c).Width = flx_taka_Entry.Cols(c).Width
                    .Cols(c).Visible = flx_taka_Entry.Cols(c).Visible
                Next
            End With
            ' A new table drops any rolls kept before. Every roll column after column 0 becomes a
            ' String column, and Contains skips a name already added.
            TAKA_TABLE = New DataTable
            For c As Integer = 1 To flx_taka_Entry.Cols.Count - 1
                If Not TAKA_TABLE.Columns.Contains(flx_taka_Entry.Cols(c).Name) Then TAKA_TABLE.Columns.Add(flx_taka_Entry.Cols(c).Name, GetType(String))
            Next
            ' The fLOT indexes follow the caption order below, and the lot list is read through
            ' them.
            With fLOT
                .SrNo = 0 : .SEL = 1 : .LOT = 2 : .Voucher = 3 : .Challan = 4 : .chDate = 5
                .Quality = 6 : .Mill = 7 : .outbillid = 8 : .TAKAROW = 9
            End With
            With flx_lots
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 10
                .Cols.Fixed = 1
                Dim caps() As String = {"Sr.", "Select", "LOT", "Voucher", "Challan", "Date", "Quality", "Mill", "outbillid", "takarow"}
                For c As Integer = 0 To caps.Length - 1
                    .Item(0, c) = caps(c)
                Next
                .Cols(fLOT.SEL).DataType = GetType(Boolean)
                ' The outbillid and takarow columns are hidden but carried on each lot row.
                .Cols(fLOT.outbillid).Visible = False
                .Cols(fLOT.TAKAROW).Visible = False
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetTakaGrd")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the roll panel for the entry row's taka number pTakaRow: the party's lots sent to the
    ''' mill and not yet cleared are listed, and when the row already names a lot its rolls come up
    ''' at once. Closing it (pShow False) only hides it.
    ''' </summary>
    Private Sub ShowTakaEntry(ByVal pShow As Boolean, Optional ByVal pPurVher As String = "", Optional ByVal pTakaRow As Integer = 0, Optional ByVal pLotNo As String = "")
        Try
            ' Hiding the panel turns the two context menus back on, since they were turned off
            ' while it was open.
            If Not pShow Then
                pnl_odr_lst.Visible = False
                cntxtAddLessmnu.Enabled = True
                cntxtMnuSrp.Enabled = True
                Exit Sub
            End If
            ' A mill account has to be chosen first, because the lots are read for it.
            If Val(txt_Account.Tag) = 0 Then
                MessageBox.Show("Select the Mill account first.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' The rows are read by name: lotno, voucherno, bill, billdate, desc1, acname and
            ' outbillid.
            Dim lots As DataTable = Services.GetLOTs(CInt(Val(txt_Account.Tag)), REFERENCE_ACCOUNT_ID, _CompanyID, 0, conn)
            With flx_lots
                ' The list is rebuilt on each opening, keeping only the header row.
                .Rows.Count = 1
                For Each r As DataRow In lots.Rows
                    Dim n As Integer = .Rows.Add().Index
                    ' The serial number is zero-padded to three digits, so row 7 shows "007".
                    .Item(n, fLOT.SrNo) = n.ToString("000")
                    .Item(n, fLOT.SEL) = False
                    .Item(n, fLOT.LOT) = r("lotno")
                    .Item(n, fLOT.Voucher) = r("voucherno")
                    .Item(n, fLOT.Challan) = r("bill")
                    ' Only the first 10 characters of the date's text are shown.
                    .Item(n, fLOT.chDate) = Mid(r("billdate").ToString, 1, 10)
                    .Item(n, fLOT.Quality) = r("desc1")
                    .Item(n, fLOT.Mill) = r("acname")
                    .Item(n, fLOT.outbillid) = r("outbillid")
                    ' Each lot row carries the taka number it was opened for.
                    .Item(n, fLOT.TAKAROW) = pTakaRow
                Next
            End With
            ' The roll grid is emptied, and the panel's Tag keeps the taka number, which
            ' flx_lots_AfterEdit reads when a lot is ticked.
            flx_taka_Entry.Rows.Count = 1
            pnl_odr_lst.Tag = pTakaRow
            lbl_taka.Text = "Rolls of Taka " & pTakaRow.ToString
            ' Integer division centres the panel on the form.
            pnl_odr_lst.Top = (Me.Height - pnl_odr_lst.Height) \ 2
            pnl_odr_lst.Left = (Me.Width - pnl_odr_lst.Width) \ 2
            cntxtAddLessmnu.Enabled = False
            cntxtMnuSrp.Enabled = False
            pnl_odr_lst.Visible = True
            pnl_odr_lst.BringToFront()
            ' When a lot is given, it goes into the search box and its rolls load at once, using
            ' the quality (desc1) of the entry grid's current row.
            If pLotNo.Trim.Length > 0 Then
                txt_search.Text = pLotNo
                GetTAKAs(pTakaRow, pLotNo, flx_Entry.GetDataDisplay(flx_Entry.Row, "desc1"), False)
            Else
                txt_search.Clear()
                txt_search.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowTakaEntry")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>True when the bill's kept rolls hold the roll uid of lot pLotNo under taka number pTakaRow.</summary>
    Private Function GetExistedLOTTAKA(ByVal pLotNo As String, ByVal pTakaRow As Integer, ByVal pUid As Object) As Boolean
        ' A match needs the same taka number (compared with Val), the same lot ignoring case and
        ' surrounding spaces, and the same uid as text: a row with TAKA "3", lotno " l12 " and uid
        ' "45" matches (L12, 3, 45).
        For Each r As DataRow In TAKA_TABLE.Rows
            If Val(r("TAKA").ToString) = pTakaRow AndAlso r("lotno").ToString.Trim.ToUpper = pLotNo.Trim.ToUpper AndAlso r("uid").ToString = pUid.ToString Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Loads the rolls saved with the bill (takas GINW/GDIS of the bill) into TAKA_TABLE, under the
    ''' names the roll grid uses: conpcs/conqty from cpcs/cqty, uid from the outward roll
    ''' (contakarow) and PUR_BILL_ID from ubillid.
    ''' </summary>
    Private Function LoadTakas(ByVal pbillid As Integer) As Boolean
        LoadTakas = False
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Clear keeps the columns SetTakaGrd made and drops only the rows.
            TAKA_TABLE.Clear()
            Dim saved As New DataTable
            ' Only GINW and GDIS rows of the bill are read, ordered by takarow so the rolls come
            ' back in saved order.
            Using da As New MySqlDataAdapter("SELECT * FROM takas WHERE (billid=@billid) AND (trtype IN ('GINW','GDIS')) ORDER BY takarow;", conn)
                da.SelectCommand.Parameters.AddWithValue("@billid", pbillid.ToString)
                da.Fill(saved)
            End Using
            For Each t As DataRow In saved.Rows
                Dim r As DataRow = TAKA_TABLE.NewRow
                ' Each column is filled from the saved column of the same lower-cased name, or
                ' from its mapped name; for example, CONQTY reads takas.cqty. A column with no
                ' source stays DBNull.
                For Each c As DataColumn In TAKA_TABLE.Columns
                    Dim src As String = c.ColumnName.ToLower
                    Select Case src
                        Case "conpcs" : src = "cpcs"
                        Case "conqty" : src = "cqty"
                        Case "uid" : src = "contakarow"
                        Case "pur_bill_id" : src = "ubillid"
                        ' Loaded rolls come in ticked as selected, and Continue For skips the
                        ' source lookup for SEL.
                        Case "sel" : r(c) = "True" : Continue For
                    End Select
                    If saved.Columns.Contains(src) Then r(c) = t(src).ToString
                Next
                TAKA_TABLE.Rows.Add(r)
            Next
            LoadTakas = True
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTakas")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
#End Region

#Region "Bill"
    ''' <summary>Sends the bill header to Update_Bill_Master, as SaveInBillMaster does for a new bill.</summary>
    Private Function UpdateBillMaster(ByVal BillMasterTransID As Integer) As Boolean
        ' NET_AMOUNT and ACTUAL_NET_AMOUNT are sent as they stand, so CalculateNETAmount has to
        ' run first. Any failure, including a bad date, goes to Catch and returns False, and
        ' Finally hides the process panel either way.
        UpdateBillMaster = False
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Updating Master...")
            Using cmd As New MySqlCommand("Update_Bill_Master", conn)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = conn.ConnectionTimeout
                ' The broker id is looked up from the name in misc defaults row 0 and also kept in
                ' _BrokerCode.
                _BrokerCode = GetBrokerID(flx_Misc_Defalt.Item(0, 1))
                cmd.Parameters.AddWithValue("pTrnasID", BillMasterTransID)
                cmd.Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                cmd.Parameters.AddWithValue("pAcTrnasID", txt_Account.Tag)
                cmd.Parameters.AddWithValue("pBill", txt_Bill.Text.Trim.ToUpper)
                ' The bill number text is sent as both the bill and the challan.
                cmd.Parameters.AddWithValue("pChalln", txt_Bill.Text.Trim.ToUpper)
                cmd.Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                ' The transport name comes from flx_Misc cell (0,7), and the haste from misc
                ' defaults row 1.
                cmd.Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(flx_Misc.Item(0, 7), conn))
                cmd.Parameters.AddWithValue("pHasteCode", Services.GetHasteID(flx_Misc_Defalt.Item(1, 1), conn))
                ' The texts are cut to the lengths the procedure takes: 20 characters for LR and
                ' case numbers, 10 for cases, weight, freight and dhara.
                cmd.Parameters.AddWithValue("pLRNumber", Mid(flx_Misc.Item(0, 1), 1, 20))
                cmd.Parameters.AddWithValue("pLRDate", Format(Date.Parse(flx_Misc.Item(0, 3)), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pCaseNo", Mid(flx_Misc.Item(0, 5), 1, 20))
                cmd.Parameters.AddWithValue("pNoOfCases", Mid(flx_Misc.Item(1, 5), 1, 10))
                cmd.Parameters.AddWithValue("pWeight", Mid(flx_Misc.Item(1, 1), 1, 10))
                cmd.Parameters.AddWithValue("pFreight", Mid(flx_Misc.Item(1, 3), 1, 10))
                cmd.Parameters.AddWithValue("pDhara", Mid(flx_Misc_Defalt.Item(2, 1), 1, 10))
                cmd.Parameters.AddWithValue("pPayDays", flx_Misc_Defalt.Item(3, 1))
                cmd.Parameters.AddWithValue("pRemarks", txt_remarks.Text.Trim.ToUpper)
                cmd.Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                cmd.Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                cmd.Parameters.AddWithValue("pOrderNo", 0)
                cmd.Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pUpdatedUser", _UserID)
                cmd.Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                cmd.Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(Val(txt_Account.Tag)), conn))
                cmd.Parameters.AddWithValue("pEPTID", _EPTemplateID)
                cmd.Parameters.AddWithValue("pGAmt", GetGrossAmt)
                cmd.Parameters.AddWithValue("pDelivery", Val(txt_delivery.Tag))
                ' A missing or DBNull destination becomes empty text, and anything else is cut to
                ' 50 characters and upper-cased.
                cmd.Parameters.AddWithValue("pDestination", Mid(CStr(IIf(IsDBNull(flx_Misc.Item(1, 7)) OrElse IsNothing(flx_Misc.Item(1, 7)), "", flx_Misc.Item(1, 7))), 1, 50).Trim.ToUpper)
                ' The due date is the bill date plus the pay days: 10/04 with 30 days gives 10/05.
                cmd.Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt.Item(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pbillno", GetNumeralBillNo)
                cmd.Parameters.AddWithValue("pchecker", "")
                cmd.Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pcheckdt", Format(Date.Parse("29/05/1979"), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pgodown", "")
                cmd.Parameters.AddWithValue("plotno", "")
                cmd.Parameters.AddWithValue("pterms", "")
                cmd.Parameters.AddWithValue("ptot_pcs", GetTotalPcs)
                cmd.Parameters.AddWithValue("ptot_qty", GetTotalQty)
                cmd.Parameters.AddWithValue("pEXCNG_AMT", 0)
                cmd.Parameters.AddWithValue("pEXCNG_RATE", 0)
                cmd.Parameters.AddWithValue("pTAX_TYPE", "")
                cmd.Parameters.AddWithValue("pINV_TYPE", "")
                cmd.Parameters.AddWithValue("pact_recamt", NET_AMOUNT)
                cmd.ExecuteNonQuery()
            End Using
            UpdateBillMaster = True
        Catch ex As Exception
            UpdateBillMaster = False
            Exceptions(ex.Message, "UpdateBillMaster")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Clears the screen for a new bill: the reservations of the last one are released, the grids
    ''' emptied (one blank entry row numbered 01. with taka 1), a new voucher number reserved. With
    ''' pRepeatParty the party account stays.
    ''' </summary>
    Private Sub PrepareToNewBill(ByVal pRepeatParty As Boolean)
        Try
            ' The reservations held under the old Me.Tag are released before a new voucher
            ' replaces it.
            Services.ReleaseVoucherReservation(CInt(Val(Me.Tag)), _DSerial, conn)
            Services.ReleaseEditModeReserveations(CInt(Val(Me.Tag)), _DSerial, _mnuType, conn)
            EditMode = False
            NET_AMOUNT = 0 : ACTUAL_NET_AMOUNT = 0
            lbl_NetAmount.Text = "Amount : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
            ' Tag 0 marks the bill as new for NeighbourBill and RefreshExistedBills.
            txt_Bill.Tag = 0 : txt_Bill.Text = ""
            If Not pRepeatParty Then
                txt_Account.Clear() : txt_Account.Tag = 0
            End If
            txt_remarks.Clear()
            txt_delivery.Clear() : txt_delivery.Tag = 0
            TAKA_TABLE.Clear()
            flx_Entry.Rows.Count = 1
            flx_AddLess.Rows.Count = 1
            For i As Integer = 0 To flx_ETotals.Cols.Count - 1
                flx_ETotals.Item(0, i) = ""
            Next
            For i As Integer = 0 To flx_AlTotal.Cols.Count - 1
                flx_AlTotal.Item(0, i) = ""
            Next
            ' The entry grid is left with one blank row; when a TAKA column exists, it starts at
            ' taka 1.
            flx_Entry.Rows.Add()
            flx_Entry(1, 0) = "01."
            If SearchColumns("TAKA") Then flx_Entry(1, "TAKA") = 1
            ' The add/less grid gets one blank row under its header.
            flx_AddLess.Rows.Count = 2
            txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
            ClearMiscInfo()
            btn_Save.Text = "&Save [Ctrl+S]"
            btn_Print.Enabled = False
            ' The reply is split on ";": part 0 is the voucher number, part 1 the bill number, and
            ' part 2 the reservation id kept in Me.Tag. With fewer than three parts, the cleared
            ' fields and the old Tag stay.
            Dim parts() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSerial, _mnuType, _CompanyID, conn, 0).Split(";"c)
            If parts.Length > 2 Then
                txt_VucherNo.Text = parts(0)
                GeneratedBill = parts(1)
                txt_Bill.Text = parts(1)
                Me.Tag = CInt(Val(parts(2)))
            End If
            Me.Text = "New Mill Inward Entry of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"
            RefreshExistedBills()
            ' With a repeated party still set, focus goes to the bill box; otherwise it goes to
            ' the account box.
            If pRepeatParty AndAlso Val(txt_Account.Tag) > 0 Then txt_Bill.Focus() Else txt_Account.Focus()
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToNewBill")
        End Try
    End Sub

    ''' <summary>The bill of this menu and company next to the one on screen (pNext: the following one), 0 when none.</summary>
    Private Function NeighbourBill(ByVal pNext As Boolean) As Integer
        Dim current As Integer = CInt(Val(txt_Bill.Tag))
        ' The SQL text is built only from two fixed fragments, and the values go in as parameters.
        ' Each query returns at most one TrnasID.
        Using cmd As New MySqlCommand("SELECT TrnasID FROM billmaster WHERE (MenuType=@menu) AND (CoID=@co) AND " &
                                      If(pNext, "(TrnasID>@id) ORDER BY TrnasID", "(TrnasID<@id) ORDER BY TrnasID DESC") & " LIMIT 1;", conn)
            cmd.Parameters.AddWithValue("@menu", _mnuType)
            cmd.Parameters.AddWithValue("@co", _CompanyID)
            ' A new bill (Tag 0) stands after the last one.
            cmd.Parameters.AddWithValue("@id", If(current = 0 AndAlso Not pNext, Integer.MaxValue, current))
            Dim o As Object = cmd.ExecuteScalar
            ' No row, or NULL, gives 0.
            Return If(o Is Nothing OrElse IsDBNull(o), 0, CInt(o))
        End Using
    End Function

    ''' <summary>Previous and Next are offered only when there is a bill to move to.</summary>
    Private Sub RefreshExistedBills()
        Try
            ' Each call runs two queries. Previous is offered for a new bill too, reaching the
            ' latest bill.
            btn_Previous.Enabled = NeighbourBill(False) > 0
            btn_Next.Enabled = Val(txt_Bill.Tag) > 0 AndAlso NeighbourBill(True) > 0
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshExistedBills")
        End Try
    End Sub

    Private Sub MoveToBill(ByVal pNext As Boolean)
        ' There is no Try here, so a query failure goes up to the button handler.
        Dim id As Integer = NeighbourBill(pNext)
        If id = 0 Then
            ' Past the last bill, Next opens a new bill, keeping the party when
            ' REPEAT_PARTY_ACCOUNT is set; Previous past the first bill does nothing.
            If pNext Then PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
            Exit Sub
        End If
        ' The reservations under Me.Tag are released before another bill loads.
        Services.ReleaseVoucherReservation(CInt(Val(Me.Tag)), _DSerial, conn)
        Services.ReleaseEditModeReserveations(CInt(Val(Me.Tag)), _DSerial, _mnuType, conn)
        ' The target id goes into txt_Bill.Tag before PrepareToLoadBill is called.
        txt_Bill.Tag = id
        ' The button texts, Print and edit mode change only when the load reports success.
        If PrepareToLoadBill() Then
            btn_Save.Text = "&Update [Ctrl+S]"
            btn_Print.Enabled = True
            EditMode = True
            Me.Text = "Mill Inward Entry Edit of Voucher [" & txt_VucherNo.Text & "]"
        End If
        RefreshExistedBills()
    End Sub
#End Region

#Region "Handlers the designer names and nothing joined"
    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Next.Click
        ' The chosen direction is recorded before the move.
        BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"
        MoveToBill(True)
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Previous.Click
        BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"
        MoveToBill(False)
    End Sub

    Private Sub btn_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Print.Click
        ' Prints the bill whose id is in txt_Bill.Tag; Print is turned on when a saved bill loads.
        PrintCall(CInt(Val(txt_Bill.Tag)), False)
    End Sub

    Private Sub btn_o_close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_o_close.Click
        ' Hiding the roll panel turns the menus back on, and focus goes back to the entry grid.
        ShowTakaEntry(False)
        flx_Entry.Focus()
    End Sub

    Private Sub RefreshItemQualityListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshItemQualityListToolStripMenuItem.Click
        RefreshAllData(EumRefresh.ItemList)
    End Sub

    Private Sub mitm_InsertLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_InsertLast.Click
        InsertNewRowAtLast(flx_AddLess)
    End Sub

    Private Sub mitm_Inserthere_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_Inserthere.Click
        InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
    End Sub

    Private Sub mitm_Removerow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_Removerow.Click
        ' The net amount is recomputed because the removed add/less rows no longer count.
        RemoveSelectedRows(flx_AddLess)
        CalculateNETAmount(False)
    End Sub

    ''' <summary>Shaded (non-editable) cells of the entry grid can't be edited.</summary>
    Private Sub flx_Entry_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.BeforeEdit
        ' The header row is never blocked. A column whose display shade is _bckColor cancels the
        ' edit.
        If e.Row < 1 Then Exit Sub
        If flx_Entry.Cols(e.Col).StyleDisplay.BackColor = _bckColor Then e.Cancel = True
    End Sub

    ''' <summary>An edited cell works out the row's formulas, the totals and the net amount, then moves on.</summary>
    Private Sub flx_Entry_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.AfterEdit
        If e.Row < 1 Then Exit Sub
        ' The formulas and totals are rebuilt before the net amount, which reads the Amount total.
        EvaluatateFormulaAndTotals(e.Row, flx_Entry)
        CalculateNETAmount(False)
        Dim mCol As Integer = FindNextEditableCol(flx_Entry, e.Row, e.Col)
        Select Case mCol
            Case -2
                ' A new row is added only when every existing row passes ValidateRow.
                If ValidateRow(flx_Entry) Then
                    flx_Entry.Rows.Add()
                    ' The new row's taka number is its row index, so the third data row gets taka
                    ' 3.
                    If SearchColumns("TAKA") Then flx_Entry(flx_Entry.Rows.Count - 1, "TAKA") = flx_Entry.Rows.Count - 1
                    SetGrdSrNos(flx_Entry)
                    flx_Entry.Row = flx_Entry.Rows.Count - 1
                    flx_Entry.Col = 1
                End If
            Case -1
                ' On -1, focus wraps to column 1 of the next row, staying on the last row if there
                ' is none.
                If e.Row < flx_Entry.Rows.Count - 1 Then flx_Entry.Row = e.Row + 1
                flx_Entry.Col = 1
            Case Else
                flx_Entry.Col = mCol
        End Select
    End Sub

    Private Sub flx_Entry_Click(ByVal sender As Object, ByVal e As EventArgs) Handles flx_Entry.Click
        pnl_acinfo.Visible = False
    End Sub

    ''' <summary>Enter on a cell starts editing it; the rolls of the row open with F9 (KeyDown).</summary>
    Private Sub flx_Entry_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles flx_Entry.KeyPress
        ' Char 13 is Enter. It starts editing only on data rows, not the header.
        If Asc(e.KeyChar) = 13 AndAlso flx_Entry.Row > 0 Then flx_Entry.StartEditing(flx_Entry.Row, flx_Entry.Col)
    End Sub

    ''' <summary>Only the value column (1) of the misc defaults can be edited.</summary>
    Private Sub flx_Misc_Defalt_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Misc_Defalt.BeforeEdit
        If e.Col <> 1 Then e.Cancel = True
    End Sub

    Private Sub flx_Misc_Defalt_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Misc_Defalt.AfterEdit
        ' Pay days (row 3) are whole days.
        If e.Row = 3 Then flx_Misc_Defalt(3, 1) = CInt(Val(flx_Misc_Defalt.GetDataDisplay(3, 1)))
        ' After an edit, focus moves down one row, except on the last row.
        If e.Row < flx_Misc_Defalt.Rows.Count - 1 Then flx_Misc_Defalt.Row = e.Row + 1
    End Sub

    Private Sub flx_Misc_Defalt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_Misc_Defalt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the last row tabs out of the grid, and on any other row it moves down.
            ' Handled keeps the grid from acting on the Enter as well.
            If flx_Misc_Defalt.Row = flx_Misc_Defalt.Rows.Count - 1 Then SendKeys.Send("{TAB}") Else flx_Misc_Defalt.Row += 1
            e.Handled = True
        End If
    End Sub

    ''' <summary>Ticking a lot unticks the others and brings up its rolls.</summary>
    Private Sub flx_lots_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_lots.AfterEdit
        ' Only ticks in the Select column of data rows are handled; unticking a lot does nothing.
        If e.Row < 1 OrElse e.Col <> fLOT.SEL Then Exit Sub
        If flx_lots.GetCellCheck(e.Row, fLOT.SEL) = CheckEnum.Checked Then
            DeselectLOT(e.Row)
            ' The taka number comes from the panel's Tag, set when the panel opened.
            GetTAKAs(CInt(Val(pnl_odr_lst.Tag)), flx_lots.GetDataDisplay(e.Row, fLOT.LOT), flx_lots.GetDataDisplay(e.Row, fLOT.Quality), True)
        End If
    End Sub

    ''' <summary>The roll panel is moved by dragging its title.</summary>
    Private Sub pnl_title_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnl_title.MouseDown, pnl_odr_lst.MouseDown
        ' MouseDown records a left press and the point it was pressed at, inside the control that
        ' got the event.
        _mousedown = e.Button = MouseButtons.Left
        _mousepos = e.Location
    End Sub

    Private Sub pnl_title_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnl_title.MouseMove, pnl_odr_lst.MouseMove
        If Not _mousedown Then Exit Sub
        ' The panel moves by the cursor's offset from that point. The title moves with the panel,
        ' so the offset stays measured from the same spot.
        pnl_odr_lst.Left += e.X - _mousepos.X
        pnl_odr_lst.Top += e.Y - _mousepos.Y
    End Sub

    Private Sub pnl_title_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnl_title.MouseUp, pnl_odr_lst.MouseUp
        _mousedown = False
    End Sub

    ''' <summary>Enter moves on from the header boxes.</summary>
    Private Sub txt_NextOnEnter_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Account.KeyPress, txt_MainAc.KeyPress, txt_remarks.KeyPress, txt_delivery.KeyPress
        ' Handled drops the Enter key, and the sent Tab moves focus to the next control.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_Bill_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Bill.TextChanged
        ' Typing in the bill box clears its error icon.
        ErrProvdr.SetError(txt_Bill, "")
    End Sub

    ''' <summary>Delivery is an account: typing looks it up by name; its id goes to the Tag (0 when none).</summary>
    Private Sub txt_delivery_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_delivery.TextChanged
        ' The Tag resets to 0 on each keystroke, so it holds an id only while the text exactly
        ' equals an account name. UpdateBillMaster sends Val of this Tag as pDelivery.
        txt_delivery.Tag = 0
        If txt_delivery.Text.Trim.Length = 0 Then Exit Sub
        Using cmd As New MySqlCommand("SELECT TrnasID FROM accountmaster WHERE (AcName=@name) LIMIT 1;", conn)
            cmd.Parameters.AddWithValue("@name", txt_delivery.Text.Trim)
            Dim o As Object = cmd.ExecuteScalar
            If o IsNot Nothing AndAlso Not IsDBNull(o) Then txt_delivery.Tag = CInt(o)
        End Using
    End Sub

    Private Sub txt_delivery_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_delivery.KeyDown
        Select Case e.KeyCode
            ' The Up and Down arrows move focus back and forward as Shift+Tab and Tab do.
            Case Keys.Up : SendKeys.Send("+{TAB}")
            Case Keys.Down : SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub txtmsk_Date_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtmsk_Date.Enter, txtmsk_Date.GotFocus
        ' The text is selected both on Enter and on GotFocus, so typing replaces the whole date.
        txtmsk_Date.SelectAll()
    End Sub
#End Region

End Class

Namespace My.Resources
    ''' <summary>
    ''' The form's menu icons and its loading picture did not ship with the part; a picture that is
    ''' not embedded reads as Nothing, and the menu items and the progress panel then show none.
    ''' </summary>
    Friend Class Resources
        Friend Shared ReadOnly table_align_columns_16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly table_align_rows_16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly delete_16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly support1__edit__16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly refresh_16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly table_merge_cells_16x161 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly comment1__edit__16x161 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly comment1__add__16x16 As System.Drawing.Bitmap = Nothing
        Friend Shared ReadOnly i_animated_loading_32_2 As System.Drawing.Bitmap = Nothing
    End Class
End Namespace
