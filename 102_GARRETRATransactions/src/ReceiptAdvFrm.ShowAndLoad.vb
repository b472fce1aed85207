' Sets up the receipt slip entry form either for a new slip or for editing a stored one, filling
' the header fields and the entry and bill grids from the Services layer. The constructor splits
' the accounting year and opens the MySQL connection held in conn, which most loaders then pass to
' Services calls. ShowForNew and ShowForEdit each run a chain of steps in which every step runs
' only if the one before it returned True. The first failing step shows a message and calls
' AbortLoading. In edit mode, LoadExistedSlip stores the slip's transaction ID in txt_Slip.Tag,
' and LoadSlipTransactions then reads it from there, so the two must run in that order.
Imports MIVOTOR.slCore
Imports sysmanage
Imports GARRETRA.Common
Imports GARRETRA.Transactions.ADV
Imports GARRETRA.Common.modMain
Imports GARRETRA.Common.COMMON_CONSTANTS
Imports GARRETRA.Common.DECLARATIONS
Imports GARRETRA.Common.Modules
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.modRecordSearch
Imports ExpressionEv
Imports RaldaDor
Imports RaldaDor.Services
Imports C1.Win.C1FlexGrid

Partial Public Class ReceiptAdvFrm
    Inherits System.Windows.Forms.Form

    '---------------------- FORM LEVELS ------------------

    Private _TextBox_Ac_List_Call_From As TextBox = New TextBox
    Private EvaluatEv As ExpressionEv.ComputeExpressions = New ExpressionEv.ComputeExpressions

    '__________________________________________________________


    Public Sub New(ParentFrm As Form, DatabaseName As String, CompanyID As Integer, AcYear As String, UserID As Integer)
        InitializeComponent()
        Me.ShowInTaskbar = False
        ' AcYear must contain a hyphen: a value such as "X-Y" gives d(0) = "X" and d(1) = "Y",
        ' while a value without one gives a one-element array, and reading d(1) throws. The two
        ' parts later bound the calendar in CommonSettings.
        Dim d() As String = AcYear.Split(New Char() {"-"c})
        _AcYear = AcYear
        _ParentFrm = ParentFrm
        _DatabaseName = DatabaseName
        _CompanyID = CompanyID
        _AcFromDateYear = d(0)
        _AcToDateYear = d(1)
        _UserID = UserID
        _mnuType = 0
        _mnuAcTransID = 0
        _mnuName = ""
        VoucherNotFound = False
        _mnuAcName = ""
        EditMode = False
        ' Reads the serial number of drive C once, when the form is built.
        _DSerial = DriveInformation.GetDriveSerialNumber("C"c)
        FirstRun_for_textChange_AccountList = True
        IntPercentage = 0
        _BillListLoaded = False
        _RoundOffBills = False
        _ScreenWidth = My.Computer.Screen.Bounds.Width
        TABLE_NARATIONS = New DataTable
        Services = New RaldaDor.Services.Fetch(_DatabaseName)
        comnFunc = New GARRETRA.Common.comfunc
        ' The connection stays open for the life of the form and is shared by the Services calls
        ' below. AbortLoading closes it when loading fails.
        conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        conn.Open()

        _DSt_EntryTypes = New DataSet
        _DSt_Bills_OtherInfo = New DataSet
        ' Setting MdiParent makes the form open as a child window inside ParentFrm.
        Me.MdiParent = ParentFrm
    End Sub


    ''' <summary>
    ''' Stores the menu context and then runs AlignControls, AutoGenerations, InitializeGrds and
    ''' RefreshData in that order. Each step runs only after the previous one returns True, and the
    ''' first failure aborts the load with a message naming that step.
    ''' </summary>
    Public Sub ShowForNew(mnuType As Integer, mnuAcTransID As Integer, mnuAcName As String, mnuName As String)
        _mnuType = mnuType
        _mnuAcTransID = mnuAcTransID
        _mnuName = mnuName
        _mnuAcName = mnuAcName

        Me.Text = "New Receipt Slip of " & _mnuAcName

        EditMode = False

        If AlignControls() Then
            If AutoGenerations() Then
                If InitializeGrds() Then
                    If RefreshData(EumRefresh.All) Then
                        txt_Destination.Text = _mnuAcName
                        ' The destination box shows the account name, and its Tag carries the
                        ' account's transaction ID for later use.
                        txt_Destination.Tag = _mnuAcTransID
                        '_____________________________________________________________
                        CommonSettings(EditMode)
                        ' Before this, CommonSettings was called with EditMode False, so the date
                        ' is set to today and txt_Slip.Tag holds the value from GetMaxNo.
                        Me.Show()

                        ' The first data row (row 1, under header row 0) is pre-filled as a
                        ' RECEIPT entry numbered "001", so a new slip opens ready for input.
                        With Me.flx_Entry
                            .Rows.Add()
                            .Item(1, flxEcols.Type) = "RECEIPT"
                            .Item(1, flxEcols.SrNo) = "001"
                        End With
                    Else
                        MessageBox.Show("Failed to Load Account List. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        AbortLoading()
                    End If
                Else
                    MessageBox.Show("Failed to Initialize Controls. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    AbortLoading()
                End If
            Else
                MessageBox.Show("Failed to Generate Voucher Number and Slip Number. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                AbortLoading()
            End If
        Else
            MessageBox.Show("Failed to Align Controls. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            AbortLoading()
        End If
    End Sub

    ''' <summary>
    ''' The reservation check comes first, so a slip another user is editing is never loaded. The
    ''' main account, controls, grids, account list, slip header and slip rows then load in turn,
    ''' each only after the previous step succeeds.
    ''' </summary>
    Public Sub ShowForEdit(SlipVoucherNumber As Integer, menuType As Integer)
        EditMode = True

        If Not SearchReservation(SlipVoucherNumber, menuType) Then
            If GetRecPayMainAccount(SlipVoucherNumber, menuType) Then
                If AlignControls() Then
                    If InitializeGrds() Then
                        If RefreshData(EumRefresh.All) Then
                            ' LoadExistedSlip writes the slip's TrnasID into txt_Slip.Tag, and the
                            ' next line reads it back from there. If the Tag is empty, Val gives
                            ' 0.
                            If LoadExistedSlip(Services.LoadSlipFromLedger(SlipVoucherNumber, menuType, _CompanyID, Nothing)) Then
                                If LoadSlipTransactions(CInt(Val(txt_Slip.Tag)), False) Then
                                    CommonSettings(EditMode)
                                    Me.Show()
                                Else
                                    MessageBox.Show("Failed to Load Receipt Transaction Entries. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    AbortLoading()
                                End If
                            Else
                                MessageBox.Show("Failed to Load Receipt Master Entries. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                AbortLoading()
                            End If
                        Else
                            MessageBox.Show("Failed to Load Account List. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            AbortLoading()
                        End If
                    Else
                        MessageBox.Show("Failed to Initialize Controls. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        AbortLoading()
                    End If
                Else
                    MessageBox.Show("Failed to Align Controls. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    AbortLoading()
                End If
            Else
                ' VoucherNotFound is True only when GetRecPayMainAccount found no rows and has
                ' already shown its own "does not exist" message. In that case the generic failure
                ' message is suppressed, which avoids a second dialog. After an exception the flag
                ' stays False, so the generic message does appear.
                If Not VoucherNotFound Then
                    MessageBox.Show("Failed to get Main Account Details. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                AbortLoading()
            End If
        Else
            ' SearchReservation has already shown who holds the slip, so the form simply closes.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closes the shared connection before closing the form. Each failed load path in ShowForNew
    ''' and ShowForEdit ends here.
    ''' </summary>
    Private Sub AbortLoading()
        conn.Close()
        Close()
    End Sub


    ''' <summary>
    ''' Copies the header fields from the first table of the data set, one row at a time, so if
    ''' several rows come back the last row's values remain. It returns True once a row has been
    ''' handled. With no rows it shows an information message and returns False, which ShowForEdit
    ''' treats as a failure.
    ''' </summary>
    Private Function LoadExistedSlip(ByVal mpDataSet As DataSet) As Boolean
        Dim ReturnValue As Boolean = False
        Dim DTable As DataTable = New DataTable
        Dim DRow As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            DTable = mpDataSet.Tables(0)
            If DTable.Rows.Count > 0 Then
                For Each DRow In DTable.Rows
                    txt_Voucher.Text = DRow("VoucherNo")
                    txt_Voucher.Tag = DRow("VoucherNo")

                    txt_Slip.Text = DRow("SlipNo")
                    ' The Tag holds the slip's TrnasID rather than the slip number shown in Text.
                    ' LoadSlipTransactions is called with this ID.
                    txt_Slip.Tag = DRow("TrnasID")

                    txtmsk_Date.Text = DRow("TransDate")

                    txt_Source.Text = DRow("PartyAcName")
                    txt_Source.Tag = DRow("PartyAcID")

                    ' Balances and the bill list are refreshed for the party account just placed
                    ' in txt_Source.Tag, so both reflect the loaded slip.
                    ShowCurrentBalances(CInt(txt_Source.Tag), True)

                    RefreshData(EumRefresh.BillList)

                    ReturnValue = True
                Next
            Else
                MessageBox.Show("There are no data. An empty data set will be returned.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadExistedSlip")
        Finally
            DTable.Dispose()
            DRow = Nothing
            Me.Cursor = Cursors.Default
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Fetches the slip's rows over conn and writes each one into flx_Entry at row lCount. In load
    ''' mode all rows are taken. In copy mode, rows whose TypeID is 0 are skipped. Example: copying
    ''' with CurrentRow = 3 and rows with TypeID {2, 0, 5} writes the two kept rows to grid rows 4
    ''' and 5. The function returns True only if at least one row was written.
    ''' </summary>
    Private Function LoadSlipTransactions(ByVal SlipTransID As Integer, Optional ByVal lFlag As Boolean = False, Optional ByVal CurrentRow As Integer = 0) As Boolean '(true is for copy and false is for load, integer used when copied data to next row after existing row)
        Dim ReturnValue As Boolean = False
        Dim mpDataSet As DataSet = New DataSet
        Dim DTable As DataTable = New DataTable
        Dim DRow As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            mpDataSet = Services.GetSlipTrasactions(SlipTransID, conn)

            DTable = mpDataSet.Tables(0)
            Dim lCount As Integer = 0
            ' In load mode the entry and bill grids are cut back to their header rows. In copy mode
            ' rows are numbered on from CurrentRow.
            If lFlag = False Then
                Me.flx_Entry.Rows.Count = 1
                Me.flx_BillDetails.Rows.Count = 1
            Else
                lCount = CurrentRow
            End If

            Dim flag As Boolean = True
            For Each DRow In DTable.Rows
                With flx_Entry

                    '************  When copied data is to be pasted onto the next row ************
                    If lFlag = True Then
                        ' Rows with TypeID 0 are the ones whose bill details go into
                        ' flx_BillDetails in load mode. Copy mode leaves them out.
                        If DRow("TypeID") <> 0 Then
                            flag = True
                        Else
                            flag = False
                        End If
                    Else
                        flag = True
                    End If

                    If flag = True Then

                        .Rows.Add()
                        lCount = lCount + 1

                        .Item(lCount, flxEcols.SrNo) = DRow("SrNo")

                        ' This cell is written again below with ALTransID, and that later value is
                        ' the one the cell keeps.
                        .Item(lCount, flxEcols.Bill_AlTransID) = DRow("BillID")
                        .Item(lCount, flxEcols.BillOrCheqDate) = DRow("BillOrChqDate")
                        .Item(lCount, flxEcols.BillOrCheqno) = DRow("BillOrCheqNo")
                        .Item(lCount, flxEcols.Type) = DRow("TypeItem")
                        .Item(lCount, flxEcols.TypeID) = DRow("TypeID")
                        .Item(lCount, flxEcols.Remarks) = DRow("Remarks")
                        .Item(lCount, flxEcols.SideDays) = DRow("SDorRateAmt")
                        .Item(lCount, flxEcols.IntPerc) = DRow("IntPerOrOnAmt")

                        ' Debit and credit amounts are stored as absolute values, so the grid
                        ' shows them without sign. Balance is copied as it is.
                        .Item(lCount, flxEcols.DrAmount) = Math.Abs(DRow("DrAmount"))
                        .Item(lCount, flxEcols.CrAmount) = Math.Abs(DRow("CrAmount"))
                        .Item(lCount, flxEcols.Balance) = DRow("Balance")
                        .Item(lCount, flxEcols.Bill_AlTransID) = DRow("ALTransID")
                        .Item(lCount, flxEcols.Expression) = DRow("ALExpression")
                        .Item(lCount, flxEcols.ALAmount) = DRow("ALAmount")
                        .Item(lCount, flxEcols.OutPut) = DRow("ALOutPut")
                        .Item(lCount, flxEcols.ALBehaviour) = DRow("ALBehavior")
                        .Item(lCount, flxEcols.ALKind) = DRow("ALKind")
                        .Item(lCount, flxEcols.ALAccountID_Paydays) = DRow("ALAccID")
                        .Item(lCount, flxEcols.BankName) = DRow("bankname")

                        ' A comision value of 1 ticks the Clear check box in the row. Any other
                        ' numeric value leaves it unticked.
                        If Val(DRow("comision")) = 1 Then
                            .SetCellCheck(lCount, flxEcols.Clear, CheckEnum.Checked)
                        Else
                            .SetCellCheck(lCount, flxEcols.Clear, CheckEnum.Unchecked)
                        End If

                        ' When copying, OldSlipNo records the transaction ID of the slip the row
                        ' came from. When loading, the stored OldSlipNo is kept.
                        If lFlag = True Then
                            .Item(lCount, flxEcols.OldSlipNo) = SlipTransID
                        Else
                            .Item(lCount, flxEcols.OldSlipNo) = DRow("OldSlipNo")
                        End If

                        If DRow("TypeID") = 0 Then
                            If lFlag = False Then
                                LoadReceiptBillDetails(DRow)
                            End If
                        End If
                        ReturnValue = True
                    End If
                End With
            Next

            ' Called once after all rows are placed, not per row. In edit mode,
            ' PreserveExistedBillInEditMode runs after it.
            SetGrdSrNosAndTotals()
            If EditMode = True Then PreserveExistedBillInEditMode()
        Catch ex As Exception
            Exceptions(ex.Message, "LoadSlipTransactions")
        Finally
            mpDataSet.Dispose()
            DTable.Dispose()
            DRow = Nothing
            Me.Cursor = Cursors.Default
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Appends one bill row per call, built from the same data row used for the entry grid. Redraw
    ''' is off while the cells are written and is turned back on in Finally, even if a write throws.
    ''' </summary>
    Private Sub LoadReceiptBillDetails(ByVal DRow As DataRow)
        Dim tempcount As Integer = 0
        Try
            With Me.flx_BillDetails
                .Redraw = False
                ' Each call appends one bill row after those already loaded, so tempcount is the
                ' index of the new row.
                .Rows.Add()
                tempcount = .Rows.Count - 1

                .Item(tempcount, OtherInfoCol.BillID) = DRow("BillID")
                .Item(tempcount, OtherInfoCol.BillNo) = DRow("BillOrCheqNo")

                .Item(tempcount, OtherInfoCol.Broker) = DRow("Broker")
                .Item(tempcount, OtherInfoCol.DharaDays) = DRow("DharaDays")
                ' "#0.00" gives two decimals with at least one integer digit, so 5 becomes "5.00"
                ' and 0.5 becomes "0.50".
                .Item(tempcount, OtherInfoCol.IntDisAmount) = Format(DRow("IntDisAmount"), "#0.00")
                ' Pads single-digit serials with a leading zero: row 7 gives "07", while row 12
                ' stays 12.
                .Item(tempcount, OtherInfoCol.SrNo) = IIf(tempcount < 10, "0" & tempcount, tempcount)
                .Item(tempcount, OtherInfoCol.TDSAmount) = Format(DRow("TDSAmount"), "#0.00")
                .Item(tempcount, OtherInfoCol.TotalDays) = DRow("TotalDays")
                .Item(tempcount, OtherInfoCol.TotalPcs) = Format(DRow("TotalPcs"), "#0.00")
                .Item(tempcount, OtherInfoCol.TotalQty) = Format(DRow("TotalQty"), "#0.00")
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadReceiptBillDetails")
        Finally
            Me.flx_BillDetails.Redraw = True
        End Try
    End Sub


    ''' <summary>
    ''' Returns True when any reservation row exists for this voucher number and menu type, showing
    ''' one warning per row. If the lookup throws, it returns False, and loading goes ahead.
    ''' </summary>
    Private Function SearchReservation(ByVal VoucherNumber As Integer, mnuType As Integer) As Boolean
        Dim returnvalue As Boolean = False
        Dim DRow As DataRow
        Dim mpDataSet As DataSet = New DataSet
        Try
            Me.Cursor = Cursors.WaitCursor
            mpDataSet = Services.SearchReservedBillsOrSlips(VoucherNumber.ToString, mnuType, _CompanyID, conn)
            If mpDataSet.Tables(0).Rows.Count > 0 Then
                For Each DRow In mpDataSet.Tables(0).Rows
                    returnvalue = True
                    Dim Message As String
                    ' A null PCName or UserName is shown as <UNKNOWN>. drvSerial is inserted
                    ' without a null check.
                    Message = "The referred Slip is under editing on Computer " & IIf(IsDBNull(DRow("PCName")) = True, "<UNKNOWN>", DRow("PCName")) & vbNewLine & "[Reference ID: " & DRow("drvSerial") & "] by " & IIf(IsDBNull(DRow("UserName")) = True, "<UNKNOWN>", DRow("UserName")) & "." & vbNewLine & vbNewLine & "You can not access this Slip at this time."
                    MessageBox.Show(Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Next
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchReservation")
        Finally
            mpDataSet.Dispose()
            DRow = Nothing
            Me.Cursor = Cursors.Default
        End Try
        Return returnvalue
    End Function


    ''' <summary>
    ''' Looks up the receipt's main account and writes it into the _mnu fields, the destination box
    ''' and the form title. If several rows come back, the last row wins. No rows sets
    ''' VoucherNotFound and shows a message, and the function returns False.
    ''' </summary>
    Private Function GetRecPayMainAccount(VoucherNo As Integer, mnuType As Integer) As Boolean
        Dim returnValue As Boolean = False
        Dim mpDataSet As DataSet = New DataSet
        ' The flag is reset on every call, so a result from an earlier lookup cannot suppress the
        ' failure message in ShowForEdit.
        VoucherNotFound = False
        Dim DRow As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            mpDataSet = Services.GetRecPayMainAccount(VoucherNo, mnuType, _CompanyID, Me.conn)
            If mpDataSet.Tables(0).Rows.Count > 0 Then
                For Each DRow In mpDataSet.Tables(0).Rows
                    _mnuAcName = DRow("AcName")
                    _mnuAcTransID = DRow("TrnasID")
                    _mnuType = mnuType
                    txt_Destination.Text = _mnuAcName
                    txt_Destination.Tag = _mnuAcTransID
                    Me.Text = "Edit Receipt Slip Voucher " & VoucherNo & " of " & _mnuAcName
                    returnValue = True
                Next
            Else
                VoucherNotFound = True
                MessageBox.Show("This receipt slip Voucher does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetMenuDetails")
        Finally
            mpDataSet.Dispose()
            DRow = Nothing
            Me.Cursor = Cursors.Default
        End Try
        Return returnValue
    End Function


    ''' <summary>
    ''' The parameter shadows the form's EditMode field. The calendar is limited to 1 April of the
    ''' from-year through 31 March of the to-year. In new mode the date is set to today and
    ''' txt_Slip.Tag receives the GetMaxNo result.
    ''' </summary>
    Private Sub CommonSettings(ByVal EditMode As Boolean)
        Try
            Me.flx_Entry.Tag = False
            Me.MCalendar.Visible = False : Me.MCalendar.SendToBack()

            ' Date.Parse reads these day-first strings using the current culture, so they mean 1
            ' April and 31 March only where that culture puts the day first.
            Me.MCalendar.MinDate = Date.Parse("01/04/" & _AcFromDateYear.ToString)
            Me.MCalendar.MaxDate = Date.Parse("31/03/" & _AcToDateYear.ToString)

            If EditMode = False Then
                Me.txtmsk_Date.Text = Now.Date.Date.ToString
            End If

            Me.hlpProvdr.SetHelpString(flx_Entry, "Shortcut Keys:" & vbNewLine & "Insert       : Appends a new Row." & vbNewLine & "Shift+Insert : Inserts a new Row at the selected row Position." & vbNewLine & "Shift+Delete : Removes the selected row(s)." & vbNewLine & "Ctrl+Left-Click : To select multiple range of rows." & vbNewLine & "Press F5     : Refreshes Entry Types")
            If EditMode = True Then
                ' The destination box is editable in both modes, but it takes a Tab stop only when
                ' editing.
                Me.txt_Destination.ReadOnly = False
                Me.txt_Destination.TabStop = True
                Me.btn_Print.Enabled = True
                Me.btn_Save.Text = "&Update"
            Else
                Me.txt_Destination.ReadOnly = False
                Me.txt_Destination.TabStop = False
                Me.btn_Print.Enabled = False
                Me.btn_Save.Text = "&Save"
                txt_Slip.Tag = Services.GetMaxNo("recdtrn", "TrnasID", "", Nothing)
            End If
        Catch ex As System.Exception
            ' Exceptions whose message ends in "date" are reported as an accounting-year mismatch
            ' with the system date. All others go to Exceptions.
            If ex.Message.EndsWith("date") Then
                MessageBox.Show("Invalid date reference as per Accounting Year." & ControlChars.NewLine & "Check your System Date", My.Application.Info.Title & " - Check your System Date.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Exceptions(ex.Message, "CommonSettings")
            End If
        Finally
            ' These three calls, all with False, run whether or not the settings above succeeded.
            ShowAccountLister(False, _TextBox_Ac_List_Call_From)
            ShowProcess(False, "")
            ShowBillLister(False)
        End Try
    End Sub


    ''' <summary>
    ''' Writes the selected entry type's c value into the TypeID cell of the current entry row and
    ''' into EntryTypeID. A SelectedIndex of -1 makes the Items lookup throw.
    ''' </summary>
    Private Sub cmb_grd_EtryType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_grd_EtryType.SelectedIndexChanged
        With CType(Me.cmb_grd_EtryType.Items(Me.cmb_grd_EtryType.SelectedIndex), ItemData3)
            Me.flx_Entry.Item(Me.flx_Entry.Row, flxEcols.TypeID) = .c
            EntryTypeID = .c
        End With
    End Sub
End Class
