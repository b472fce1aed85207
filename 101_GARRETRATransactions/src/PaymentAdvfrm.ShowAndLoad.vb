' Builds and shows a payment slip entry window, either for a new slip or for editing a stored one.
' The constructor splits the accounting year, stores the company and user context, opens a MySQL
' connection and creates empty data holders. ShowForNew and ShowForEdit each run a fixed chain of
' setup steps. The first step that fails shows a message and calls AbortLoading, which closes the
' connection and the form. Edit mode first checks whether the slip is reserved elsewhere, then
' resolves the main account, then fills the header and the entry grid from stored data.
' CommonSettings runs last on both paths, just before the form is shown.
Option Explicit On

Imports MySql.Data.MySqlClient
Imports AccountLister
Imports GARRETRA.Common
Imports GARRETRA.Listers
Imports RaldaDor
Imports MIVOTOR
Imports GARRETRA.Validator.Interface
Imports ExpressionEv
Imports SYSMANAGE

Partial Public Class PaymentAdvfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handed to ShowAccountLister when CommonSettings hides the account lister.
    ''' </summary>
    Dim _TextBox_Ac_List_Call_From As New TextBox
    Dim EvaluatEv As New ComputeExpressions

#Region "Private Data Members"
#End Region

#Region "Constructors / Initializers"

    ''' <summary>
    ''' AcYear must hold two years joined by a hyphen; a string without a hyphen splits into one
    ''' part, so AcDateYear(1) throws and no form is returned.
    ''' </summary>
    Public Sub New(ByVal ParentFrm As Form, ByVal DatabaseName As String, _
                   ByVal CompanyID As Integer, ByVal AcYear As String, _
                   ByVal UserID As Integer, Optional ByVal MnuName As String = "")
        InitializeComponent()
        ShowInTaskbar = False

        ' Setting MdiParent requires ParentFrm to be an MDI container, otherwise WinForms throws
        ' here.
        MdiParent = ParentFrm

        Dim AcDateYear() As String = AcYear.Split("-"c)

        _AcYear = AcYear
        _ParentFrm = ParentFrm
        _DatabaseName = DatabaseName
        _CompanyID = CompanyID
        ' These two year strings later bound the date calendar from 1 April of the first year to
        ' 31 March of the second in CommonSettings.
        _AcFromDateYear = AcDateYear(0)
        _AcToDateYear = AcDateYear(1)
        _UserID = UserID
        _mnuType = 0
        _mnuAcTransID = 0
        _mnuName = MnuName
        VoucherNotFound = False
        _mnuAcName = ""
        EditMode = False
        _DSerial = DriveInformation.GetDriveSerialNumber("C"c)
        FirstRun_for_textChange_AccountList = True
        IntPercentage = 0.0
        _BillListLoaded = False
        _RoundOffBills = False
        _ScreenWidth = My.Computer.Screen.Bounds.Width
        Services = New RaldaDor.Services.Fetch(_DatabaseName)
        comnFunc = New comfunc
        ' The connection is opened in the constructor and closed by AbortLoading; if the database
        ' cannot be reached, Open throws before any Show method runs.
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        TABLE_NARATIONS = New DataTable
        _DSt_EntryTypes = New DataSet
        _DSt_Bills_OtherInfo = New DataSet
        ChrequeDSet = New DataSet
        ' Stays False until ShowForNew or ShowForEdit has called Show.
        FirstEnterForm = False
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' The steps run in this order: align, generate voucher and slip numbers, initialise grids,
    ''' load lists. Only the new-slip path generates numbers. Each failure exits right after
    ''' AbortLoading, so no later step touches a closed form.
    ''' </summary>
    Public Sub ShowForNew(ByVal mnuType As Integer, ByVal mnuAcTransID As Integer, _
                          ByVal mnuAcName As String, ByVal mnuName As String)
        'Initializing/Resetting By default Settings
        _mnuType = mnuType
        _mnuAcTransID = mnuAcTransID
        _mnuName = mnuName
        _mnuAcName = mnuAcName
        Me.Text = "New Payment Slip of " & _mnuAcName
        EditMode = False

        If Not AlignControls() Then
            MessageBox.Show("Failed to Align Controls. Loading failed.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            AbortLoading()
            Exit Sub
        End If
        If Not AutoGenerations() Then
            MessageBox.Show("Failed to Generate Voucher Number and Slip Number. Loading failed.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            AbortLoading()
            Exit Sub
        End If
        If Not InitializeGrds() Then
            MessageBox.Show("Failed to Initialize Controls. Loading failed.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            AbortLoading()
            Exit Sub
        End If
        If Not RefreshData(EumRefresh.All) Then
            MessageBox.Show("Failed to Load Account List. Loading failed.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            AbortLoading()
            Exit Sub
        End If

        ' The main account's name goes in Text and its transaction id in Tag; other code reads the
        ' Tag as the id.
        txt_Destination.Text = _mnuAcName
        txt_Destination.Tag = _mnuAcTransID
        ' CommonSettings runs before Show; in new mode it sets today's date and fetches the slip
        ' id into txt_Slip.Tag.
        CommonSettings(EditMode)
        Me.Show()
        FirstEnterForm = True
        ' Row 0 is the header, so the seeded first entry is row 1, typed PAYMENT with serial
        ' "001".
        With flx_Entry
            .Rows.Add()
            .Item(1, flxEcols.Type) = "PAYMENT"
            .Item(1, flxEcols.SrNo) = "001"
        End With
    End Sub

    ''' <summary>
    ''' The reservation check comes first, so a slip being edited on another computer closes the
    ''' form before any account or ledger data is loaded.
    ''' </summary>
    Public Sub ShowForEdit(ByVal SlipVoucherNumber As Integer, ByVal menuType As Integer)
        EditMode = True
        'Initializing/Resetting By default Settings
        If SearchReservation(SlipVoucherNumber, menuType) = True Then
            Close()
            Exit Sub
        End If
        If Not GetRecPayMainAccount(SlipVoucherNumber, menuType) Then
            ' When the voucher does not exist, GetRecPayMainAccount has already told the user, so
            ' the generic failure message is skipped.
            If Not VoucherNotFound Then
                MessageBox.Show("Failed to get Main Account Details. Loading failed.", _
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            AbortLoading()
            Exit Sub
        End If
        If Not AlignControls() Then
            MessageBox.Show("Failed to Align Controls. Loading failed.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            AbortLoading()
            Exit Sub
        End If
        If Not InitializeGrds() Then
            MessageBox.Show("Failed to Initialize Controls. Loading failed.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            AbortLoading()
            Exit Sub
        End If
        If Not RefreshData(EumRefresh.All) Then
            MessageBox.Show("Failed to Load Account List. Loading failed.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            AbortLoading()
            Exit Sub
        End If

        'Populating Data in Edit Mode.
        Dim DSt_FromLedger As DataSet = Services.LoadSlipFromLedger(SlipVoucherNumber, menuType, _CompanyID, Nothing)
        If Not LoadExistedSlip(DSt_FromLedger) Then
            MessageBox.Show("Failed to Load Payment Master Entries. Loading failed.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            AbortLoading()
            Exit Sub
        End If
        If Not LoadSlipTransactions(CInt(Val(txt_Slip.Tag)), False, 0) Then
            MessageBox.Show("Failed to Load Payment Transaction Entries. Loading failed.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            AbortLoading()
            Exit Sub
        End If

        CommonSettings(EditMode)
        Me.Show()
        FirstEnterForm = True
    End Sub

    ''' <summary>
    ''' Copies the slip header into the form's text boxes and returns True when the table has at
    ''' least one row. With several rows, each row overwrites the boxes, so the last row's values
    ''' remain. An empty table shows a notice and returns False, which makes ShowForEdit abort.
    ''' Exceptions are reported through Exceptions and also return False.
    ''' </summary>
    Private Function LoadExistedSlip(ByVal mpDataSet As DataSet) As Boolean
        LoadExistedSlip = False
        Dim mpDataTable As New DataTable
        Dim mpDataRow As DataRow
        Try
            Cursor = Cursors.WaitCursor
            mpDataTable = mpDataSet.Tables(0)
            If mpDataTable.Rows.Count > 0 Then
                For Each mpDataRow In mpDataTable.Rows
                    txt_Voucher.Text = CStr(mpDataRow.Item("VoucherNo"))
                    txt_Voucher.Tag = mpDataRow.Item("VoucherNo")
                    txt_Slip.Text = CStr(mpDataRow.Item("SlipNo"))
                    txt_Slip.Tag = mpDataRow.Item("TrnasID")
                    txtmsk_Date.Text = CStr(mpDataRow.Item("TransDate"))
                    txt_Source.Text = CStr(mpDataRow.Item("PartyAcName"))
                    txt_Source.Tag = mpDataRow.Item("PartyAcID")
                    ' The bill list is refreshed only after txt_Source.Tag holds the party account
                    ' id.
                    RefreshData(EumRefresh.BillList)
                    LoadExistedSlip = True
                Next
            Else
                MessageBox.Show("There are no data. An empty data set will be returned.", My.Application.Info.Title, _
                   MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadExistedSlip")
        Finally
            mpDataTable.Dispose()
            mpDataRow = Nothing
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Fills flx_Entry from the slip's stored transactions in one of two modes. With lFlag False,
    ''' the grid is cut back to its header row, every row is loaded and OldSlipNo comes from the
    ''' data. With lFlag True, writing starts after CurrentRow, rows with TypeID 0 are skipped, and
    ''' OldSlipNo is stamped with SlipTransID. Example: CurrentRow 3 and TypeIDs 0, 2, 5 give two
    ''' rows written at 4 and 5. Returns True only when at least one row was written.
    ''' </summary>
    Private Function LoadSlipTransactions(ByVal SlipTransID As Integer, Optional ByVal lFlag As Boolean = False, Optional ByVal CurrentRow As Integer = 0) As Boolean
        Dim IsNotAdvance As Boolean = True
        LoadSlipTransactions = False
        Dim mpDataSet As New DataSet
        Dim mpDataTable As New DataTable
        Dim mpDataRow As DataRow
        Dim ActualRow As Integer = 0
        Try
            Cursor = Cursors.WaitCursor

            mpDataSet = Services.GetSlipTrasactions(SlipTransID, Nothing)
            mpDataTable = mpDataSet.Tables(0)

            If Not lFlag Then
                ' Rows.Count of 1 keeps only the header row.
                flx_Entry.Rows.Count = 1
            Else
                ActualRow = CurrentRow
            End If

            For Each mpDataRow In mpDataTable.Rows
                Dim lnRow As Integer
                With flx_Entry

                    If lFlag Then
                        IsNotAdvance = mpDataRow.Item("TypeID") <> 0
                    Else
                        IsNotAdvance = True
                    End If

                    If IsNotAdvance Then
                        ' Rows.Add appends at the grid's end while values go to ActualRow, so in
                        ' append mode the grid must hold exactly CurrentRow data rows for the two
                        ' to match.
                        .Rows.Add()
                        ActualRow = ActualRow + 1
                        lnRow = ActualRow
                        .Item(lnRow, flxEcols.SrNo) = mpDataRow.Item("SrNo")
                        .Item(lnRow, flxEcols.Bill_AlTransID) = mpDataRow.Item("BillID")
                        .Item(lnRow, flxEcols.BillOrCheqDate) = mpDataRow.Item("BillOrChqDate")
                        .Item(lnRow, flxEcols.BillOrCheqno) = mpDataRow.Item("BillOrCheqNo")
                        .Item(lnRow, flxEcols.Type) = mpDataRow.Item("TypeItem")
                        .Item(lnRow, flxEcols.TypeID) = mpDataRow.Item("TypeID")
                        .Item(lnRow, flxEcols.Remarks) = mpDataRow.Item("Remarks")
                        .Item(lnRow, flxEcols.SideDays) = mpDataRow.Item("SDorRateAmt")
                        .Item(lnRow, flxEcols.IntPerc) = mpDataRow.Item("IntPerOrOnAmt")
                        ' The stored debit fills the grid's credit column and the stored credit
                        ' fills the debit column, both made non-negative by Math.Abs.
                        .Item(lnRow, flxEcols.CrAmount) = Math.Abs(mpDataRow.Item("DrAmount"))
                        .Item(lnRow, flxEcols.DrAmount) = Math.Abs(mpDataRow.Item("CrAmount"))
                        .Item(lnRow, flxEcols.Balance) = mpDataRow.Item("Balance")
                        ' This writes Bill_AlTransID a second time, so the cell ends up holding
                        ' ALTransID rather than BillID.
                        .Item(lnRow, flxEcols.Bill_AlTransID) = mpDataRow.Item("ALTransID")
                        .Item(lnRow, flxEcols.Expression) = mpDataRow.Item("ALExpression")
                        .Item(lnRow, flxEcols.ALAmount) = mpDataRow.Item("ALAmount")
                        .Item(lnRow, flxEcols.OutPut) = mpDataRow.Item("ALOutPut")
                        .Item(lnRow, flxEcols.ALBehaviour) = mpDataRow.Item("ALBehavior")
                        .Item(lnRow, flxEcols.ALKind) = mpDataRow.Item("ALKind")
                        .Item(lnRow, flxEcols.ALAccountID_Paydays) = mpDataRow.Item("ALAccID")
                        .Item(lnRow, flxEcols.BankName) = mpDataRow.Item("bankname")
                        ' A comision value of 1 ticks the Clear cell; any other value, including
                        ' text that Val reads as 0, leaves it unticked.
                        If Val(mpDataRow.Item("comision")) = 1 Then
                            .SetCellCheck(lnRow, flxEcols.Clear, C1.Win.C1FlexGrid.CheckEnum.Checked)
                        Else
                            .SetCellCheck(lnRow, flxEcols.Clear, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        End If
                        If lFlag Then
                            .Item(lnRow, flxEcols.OldSlipNo) = SlipTransID
                        Else
                            .Item(lnRow, flxEcols.OldSlipNo) = mpDataRow.Item("OldSlipNo")
                        End If

                        ' Only a full load fills bill details from TypeID 0 rows.
                        ' LoadPaymentBillDetails resets its grid on every call, so only the last
                        ' such row remains.
                        If mpDataRow.Item("TypeID") = 0 Then
                            If Not lFlag Then
                                LoadPaymentBillDetails(mpDataRow)
                            End If
                        End If
                        LoadSlipTransactions = True
                    End If
                End With
            Next
            'Set SRNO and totals...
            SetGrdSrNosAndTotals()
            ' Serials and totals are set first; in edit mode the existing bills are then preserved
            ' against the loaded rows.
            If EditMode Then
                PreserveExistedBillInEditMode()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadSlipTransactions")
        Finally
            mpDataSet.Dispose()
            mpDataTable.Dispose()
            mpDataRow = Nothing

            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Resets flx_BillDetails to its header and writes a single row at index 1 from the given
    ''' ledger row. The serial is zero-padded below ten, so 1 becomes "01". Amounts use "#0.00", so
    ''' 5 shows as "5.00". Redraw is turned off while filling and turned back on in Finally, even
    ''' after an error.
    ''' </summary>
    Private Sub LoadPaymentBillDetails(ByVal DRow As DataRow)
        Dim BillDetailsSrNo As Integer = 0
        Try
            With flx_BillDetails
                .Redraw = False
                .Rows.Count = 1
                .Rows.Add()
                BillDetailsSrNo += 1
                .Item(BillDetailsSrNo, OtherInfoCol.BillID) = DRow.Item("BillID")
                .Item(BillDetailsSrNo, OtherInfoCol.BillNo) = DRow.Item("BillOrCheqNo")
                .Item(BillDetailsSrNo, OtherInfoCol.Broker) = DRow.Item("Broker")
                .Item(BillDetailsSrNo, OtherInfoCol.DharaDays) = DRow.Item("DharaDays")
                .Item(BillDetailsSrNo, OtherInfoCol.IntDisAmount) = Format(DRow.Item("IntDisAmount"), "#0.00")
                .Item(BillDetailsSrNo, OtherInfoCol.SrNo) = IIf(BillDetailsSrNo < 10, "0" & BillDetailsSrNo, BillDetailsSrNo)
                .Item(BillDetailsSrNo, OtherInfoCol.TDSAmount) = Format(DRow.Item("TDSAmount"), "#0.00")
                .Item(BillDetailsSrNo, OtherInfoCol.TotalDays) = DRow.Item("TotalDays")
                .Item(BillDetailsSrNo, OtherInfoCol.TotalPcs) = Format(DRow.Item("TotalPcs"), "#0.00")
                .Item(BillDetailsSrNo, OtherInfoCol.TotalQty) = Format(DRow.Item("TotalQty"), "#0.00")
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadPaymentBillDetails")
        Finally
            flx_BillDetails.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any reservation row exists for the voucher, with one warning per row
    ''' naming the PC, drive reference and user. A DBNull PC name or user name shows as
    ''' &lt;UNKNOWN&gt;. On an exception the result stays False, so ShowForEdit continues loading.
    ''' </summary>
    Private Function SearchReservation(ByVal VoucherNumber As Integer, ByVal mnuType As Integer) As Boolean
        SearchReservation = False
        Dim mpDataSet As New DataSet
        Dim mpDataRow As DataRow
        Try
            Cursor = Cursors.WaitCursor
            mpDataSet = Services.SearchReservedBillsOrSlips(VoucherNumber.ToString(), mnuType, _CompanyID, Nothing)
            If mpDataSet.Tables(0).Rows.Count > 0 Then
                For Each mpDataRow In mpDataSet.Tables(0).Rows
                    Dim mpMessage As String = "The referred Slip is under editing on Computer " & _
                                                       IIf(IsDBNull(mpDataRow.Item("PCName")), "<UNKNOWN>", mpDataRow.Item("PCName")) & vbNewLine & _
                                                       "[Reference ID: " & mpDataRow.Item("drvSerial") & "] by " & _
                                                       IIf(IsDBNull(mpDataRow.Item("UserName")), "<UNKNOWN>", mpDataRow.Item("UserName")) & "." & vbNewLine & vbNewLine & _
                                                       "You can not access this Slip at this time."
                    MessageBox.Show(mpMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    SearchReservation = True
                Next
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchReservation")
        Finally
            mpDataSet.Dispose()
            mpDataRow = Nothing
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Looks up the slip's main account and copies its name and TrnasID into the fields, the
    ''' destination box and the caption. VoucherNotFound is reset first and set only for an empty
    ''' result. An exception therefore returns False with the flag still False, which lets
    ''' ShowForEdit show its own generic message.
    ''' </summary>
    Private Function GetRecPayMainAccount(ByVal VoucherNo As Integer, ByVal mnuType As Integer) As Boolean

        GetRecPayMainAccount = False
        Dim mpDataSet As New DataSet
        Dim mpDataRow As DataRow
        VoucherNotFound = False
        Try
            Cursor = Cursors.WaitCursor
            mpDataSet = Services.GetRecPayMainAccount(VoucherNo, mnuType, _CompanyID, Nothing)
            If mpDataSet.Tables(0).Rows.Count > 0 Then

                For Each mpDataRow In mpDataSet.Tables(0).Rows
                    _mnuAcName = CStr(mpDataRow.Item("AcName"))
                    _mnuAcTransID = CInt(mpDataRow.Item("TrnasID"))
                    _mnuType = mnuType
                    txt_Destination.Text = _mnuAcName
                    txt_Destination.Tag = _mnuAcTransID
                    Me.Text = "Edit Payment Slip Voucher " & VoucherNo & " of " & _mnuAcName
                    GetRecPayMainAccount = True
                Next
            Else
                VoucherNotFound = True
                MessageBox.Show("This Payment slip Voucher does not exist.", My.Application.Info.Title, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetMenuDetails")
        Finally
            mpDataSet.Dispose()
            mpDataRow = Nothing
            Cursor = Cursors.Default
        End Try
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The connection is closed before the form, so the failing Show method never leaves it open
    ''' behind a closed window.
    ''' </summary>
    Private Sub AbortLoading()
        conn.Close()
        Close()
    End Sub

    ''' <summary>
    ''' Prepares the calendar, help text, buttons and mode-specific fields. The calendar is hidden
    ''' and limited to the accounting year. The strings are read by DateTime.Parse under the current
    ''' culture, so a day-first format is needed for them to parse. The Finally block hides the
    ''' account lister, the process display and the bill lister whatever happens.
    ''' </summary>
    Private Sub CommonSettings(ByVal EditMode As Boolean)
        Try
            flx_Entry.Tag = False
            MCalendar.Visible = False
            MCalendar.SendToBack()
            MCalendar.MinDate = DateTime.Parse("01/04/" & _AcFromDateYear.ToString())
            MCalendar.MaxDate = DateTime.Parse("31/03/" & _AcToDateYear.ToString())

            If Not EditMode Then
                txtmsk_Date.Text = DateAndTime.Now.Date.Date.ToString
            End If

            hlpProvdr.SetHelpString(flx_Entry, "Shortcut Keys:" & vbNewLine & _
                                         "Insert       : Appends a new Row." & vbNewLine & _
                                         "Shift+Insert : Inserts a new Row at the selected row Position." & vbNewLine & _
                                         "Shift+Delete : Removes the selected row(s)." & vbNewLine & _
                                         "Ctrl+Left-Click : To select multiple range of rows." & vbNewLine & _
                                         "Press F5     : Refreshes Entry Types")

            ' Only edit mode makes the destination a tab stop, enables Print and labels the save
            ' button Update.
            If EditMode Then
                txt_Destination.ReadOnly = False
                txt_Destination.TabStop = True
                btn_Print.Enabled = True
                btn_Save.Text = "&Update"
            Else
                txt_Destination.ReadOnly = False
                txt_Destination.TabStop = False
                btn_Print.Enabled = False
                btn_Save.Text = "&Save"

                ' In new mode the slip's id in Tag comes from Services.GetMaxNo on TrnasID of
                ' recdtrn, replacing any earlier value.
                txt_Slip.Tag = Services.GetMaxNo("recdtrn", "TrnasID", "", Nothing)
            End If
        Catch ex As Exception
            ' Errors whose message ends in "date" get a notice to check the system date; all other
            ' errors go to Exceptions.
            If ex.Message.EndsWith("date") Then
                MessageBox.Show("Invalid date reference as per Accounting Year." & vbNewLine & _
                                "Check your System Date", My.Application.Info.Title & " - Check your System Date.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Exceptions(ex.Message, "CommonSettings")
            End If
        Finally
            ShowAccountLister(False, _TextBox_Ac_List_Call_From)

            ShowProcess(False, "")
            ShowBillLister(False)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Copies the chosen entry type's c value into the current grid row's TypeID and into
    ''' EntryTypeID, so both always hold the same id.
    ''' </summary>
    Private Sub cmb_grd_EtryType_SelectedIndexChanged(ByVal sender As Object, _
                                                      ByVal e As System.EventArgs) Handles cmb_grd_EtryType.SelectedIndexChanged

        Dim ItemData3 As ItemData3 = (CType(cmb_grd_EtryType.Items(cmb_grd_EtryType.SelectedIndex), ItemData3))
        flx_Entry.Item(flx_Entry.Row, flxEcols.TypeID) = ItemData3.c
        EntryTypeID = ItemData3.c
    End Sub
End Class
