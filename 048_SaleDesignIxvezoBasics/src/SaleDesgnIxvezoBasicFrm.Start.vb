' Sets up a sale bill entry screen. The constructor resets the form's settings, opens one MySQL
' connection and splits the accounting year. ShowMeNow then records the menu context, builds the
' decimal format and runs InitializeObjects; only if that and RefreshAllData succeed does it fill
' the main account and show the form. InitializeObjects bounds the calendar to the company period,
' then runs the grid and entry-pad set-up steps in a fixed order and stops at the first failure.
' InitilizeGrd styles the design list, entry, totals, add/less and misc grids, and
' SetMisc_DefaultGrd builds the six-row defaults panel. The connection, COMPANY_DESIMALS_FORMAT,
' EditMode and _ScreenWidth are shared state the set-up reads, so ShowMeNow must follow the
' constructor and precede any grid work.
Imports MySql.Data.MySqlClient

' The start of the screen, which none of its pieces holds: the constructor and ShowMeNow that the
' main menu calls (MDI_frm_Main: New(parent, database, company, year, user, template) and
' ShowMeNow(menu name, menu account id, menu type, menu account name)) and the grid set-up they
' run, as in the sibling entry forms (salereturnfrm, SaleChallanForm).
Partial Public Class SaleDesgnIxvezoBasicFrm

    ''' <summary>
    ''' Runs once per form: resets the option flags and accumulators to starting values, creates the
    ''' helper objects, opens the connection and records the company, year, user and entry-pad
    ''' template that later steps read. Nothing is loaded into the grids here; that waits for
    ''' ShowMeNow.
    ''' </summary>
    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer)
        InitializeComponent()
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        ' The design pictures (Masters > Designs) beside the program, as the other readers take them.
        IMAGE_PATH = My.Application.Info.DirectoryPath & "\images\designs\"
        ' A whole-number format until ShowMeNow replaces it with one built from the company's
        ' decimal setting; the grids read it only after that replacement.
        COMPANY_DESIMALS_FORMAT = "0"
        ROUNDOFF_NET_AMT = False
        ALLOW_DESPATCH_DETAILS = True
        SINGLE_ACCOUNT_POSTING = False
        PARTYWISE_ITEMS = False
        BARCODE_ENTRY = False
        MERGE_SIMILAR_ENTRIES = False
        BILL_MOVE_SELECTED_ACTION = ""
        ACCOUNT_AUTO_CASTING = False
        REPEAT_PARTY_ACCOUNT = False
        ITEMWISE_VAT_POSTING = False
        ITEMWISE_VAT_TABLE = New DataTable
        EvaluatEv = New ExpressionEv.ComputeExpressions
        ColCheckEx = New ColumnCheckEx.CheckColumn
        ' Services is built from the database name and supplies the connection string used next
        ' and the company decimal query used in ShowMeNow.
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        ' The connection is opened once and kept for the form's life.
        conn = New MySqlConnection(Services.GetConnectionString)
        ' Opened here, so a failure to connect throws out of the constructor before any of the
        ' settings below are stored.
        conn.Open()
        _DatabaseName = DataBaseName
        ' AcYear is "from-to", e.g. "2023-2024".
        Dim d() As String = AcYear.Split("-"c)
        _AcYear = AcYear
        _AcFromDateYear = CInt(d(0))
        _AcToDateYear = CInt(d(1))
        _CompanyID = CompanyID
        _UserID = UserID
        ShowMessageIfReservered = True
        ' Stores the serial number of drive C in _DSerial.
        _DSerial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        GeneratedBill = ""
        _EPTemplateID = EPTID
        _mnuAccountName = ""
        _mnuMasterAcID = 0
        _SDays = 0
        CopiedString = ""
        _mnuType = 0
        _mnuName = ""
        _TDSPercentage = 0
        ' Read once here; every width band in InitilizeGrd and SetMisc_DefaultGrd is chosen from
        ' this value, so a later change of resolution does not resize the columns.
        _ScreenWidth = My.Computer.Screen.Bounds.Width
        _BrokerCode = 0
        FirstRun_for_textChange_AccountList = True
        EditMode = False
        ' The back colour passed to the grid appearance call and to the Heading style of the misc
        ' default grid.
        _bckColor = Color.Wheat
        ' Makes the form a child of the passed main window, so ParentFrm must be an MDI container.
        MdiParent = ParentFrm
        ' Empty containers for bills, the bill list, add/less rows and the schema; they exist
        ' before ShowMeNow so the load steps have something to fill.
        dsBills = New DataSet
        aListBill = New ArrayList
        AddLessDSet = New DataSet
        SchemaDataTable = New DataTable
    End Sub

    ''' <summary>
    ''' Starts a new sale bill for the given menu and account. The voucher and bill numbers are
    ''' generated only after the grids and data have loaded.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String)
        ' The menu context is stored first because InitializeObjects reads _mnuType for the
        ' calendar start, and the steps after it read the account name and id.
        _mnuAccountName = MenuAcName
        _mnuMasterAcID = MenuAcID
        _mnuType = MenuType
        _mnuName = MenuName
        ' EditMode must be False before InitilizeGrd runs, since it decides whether the add/less
        ' grid gets a blank first row.
        EditMode = False
        ' Builds the display format from the company's decimal count: with 2, Space gives two
        ' blanks, Replace turns them into "00" and the format becomes "0.00", so 12.5 shows as
        ' 12.50. This must come before InitializeObjects, which puts the format on the add/less
        ' amount columns.
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        ' On failure the form is closed and the method returns before any data refresh, so
        ' RefreshAllData never runs on half-built grids.
        If InitializeObjects() = False Then
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If
        ' Only a refresh that returns True leads on to filling the account and showing the form;
        ' otherwise the form closes without ever being shown.
        If RefreshAllData(EumRefresh.All) = True Then
            ' The account box gets the menu account's name as its text and its id in Tag, the same
            ' id that is given to the balance call below.
            txt_MainAc.Text = _mnuAccountName
            txt_MainAc.Tag = _mnuMasterAcID
            ' From here on typing in the account boxes drives the account list.
            FirstRun_for_textChange_AccountList = False
            ' Balances, automatic numbering and the list of existing bills run in this order
            ' before Show, so the form appears with them already filled.
            ShowCurrentBalances(_mnuMasterAcID, False)
            AutoGenerations()
            RefreshExistedBills()
            Me.Show()
        Else
            MessageBox.Show("Could not refresh data. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs the load steps in order and stops at the first one that fails; True only when every
    ''' step succeeds.
    ''' </summary>
    Private Function InitializeObjects() As Boolean
        ' Bounds the calendar to the company's period; the start query is passed the menu type
        ' while the end query is passed 0. Both date boxes default to today in dd/MM/yyyy form,
        ' the challan date copying the bill date.
        Dim verify As New GARRETRA.Validators.verify
        MCalendar.MinDate = verify.GetCompanyPediodStart(_CompanyID, conn, _mnuType, "")
        MCalendar.MaxDate = verify.GetCompanyPediodEnd(_CompanyID, conn, 0, "")
        txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
        txtmsk_chDate.Text = txtmsk_Date.Text
        ' AndAlso stops at the first step that returns False, so later steps never run after a
        ' failure. For example, if AlignCtrls fails, SetMiscInfoGrd and SetMisc_DefaultGrd are
        ' skipped and the result is False.
        Return InitilizeGrd() AndAlso SetEntryPad(_EPTemplateID) AndAlso AlignCtrls() AndAlso SetMiscInfoGrd() AndAlso SetMisc_DefaultGrd()
    End Function

    ''' <summary>
    ''' Styles every grid on the screen and lays out the add/less grid's sixteen columns. Any
    ''' exception is passed to Exceptions with this method's name and the result stays False;
    ''' otherwise it is True.
    ''' </summary>
    Private Function InitilizeGrd() As Boolean
        Dim lRetval As Boolean = False
        Try

            ' Header row only: the design list starts empty and selects whole rows.
            With flx_designList
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With
            ' Nor has the account list: typing searches its first column (Reference).
            flx_AccList.Cols.Fixed = 0

            ' The entry grid has four columns, the first fixed as a 50-wide row header. Users
            ' cannot add or delete rows, and Enter has no built-in action in the grid.
            With flx_Entry
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = 8
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Rows.MinSize = 20
            End With

            ' Read-only, disabled totals strip with no scroll bars. It takes its column count from
            ' flx_Entry, so flx_Entry must be set up first, and its 50-wide first column matches
            ' the entry grid's.
            With flx_ETotals
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = False
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .ScrollBars = ScrollBars.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = flx_Entry.Cols.Count
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Enabled = False
            End With

            ' Column positions for the add/less grid, 0 to 15. They must stay one-to-one with the
            ' 16 columns set below, because every name, caption, width, type and visibility
            ' setting goes through these indexes.
            With flxALCols
                .SrNo = 0
                .Description = 1
                .PostInAC = 2
                .RateAmount = 3
                .OnAmount = 4
                .ALAmount = 5
                .OutPut = 6
                .Remarks = 7
                .TransID = 8
                .ACTransID = 9
                .Expression = 10
                .Behavior = 11
                .CalWithBill = 12
                .Kind = 13
                .SourceVal = 14
                .recpay_id = 15
            End With
            With flx_AddLess
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = 8
                ' EditMode is False on the ShowMeNow path, so this gives a header plus one blank
                ' row numbered "01." for the first charge; in edit mode only the header is made.
                .Rows.Count = IIf(EditMode = True, 1, 2)
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1

                ' Column names are the keys for finding columns by name, and some differ from the
                ' captions set next: Kind is named ALOutput and OutPut is named OutPutAmount.
                .Cols(flxALCols.SrNo).Name = "SrNo"
                .Cols(flxALCols.Description).Name = "Description"
                .Cols(flxALCols.PostInAC).Name = "PostInAccount"
                .Cols(flxALCols.RateAmount).Name = "RateAmount"
                .Cols(flxALCols.OnAmount).Name = "OnAmount"
                .Cols(flxALCols.ALAmount).Name = "Amount"
                .Cols(flxALCols.Remarks).Name = "Remark"
                .Cols(flxALCols.OutPut).Name = "OutPutAmount"
                .Cols(flxALCols.TransID).Name = "ALTransID"
                .Cols(flxALCols.ACTransID).Name = "ACTransID"
                .Cols(flxALCols.Expression).Name = "Expression"
                .Cols(flxALCols.Behavior).Name = "Behavior"
                .Cols(flxALCols.CalWithBill).Name = "CalWithBill"
                .Cols(flxALCols.Kind).Name = "ALOutput"
                .Cols(flxALCols.SourceVal).Name = "SourceValue"
                .Cols(flxALCols.recpay_id).Name = "recpay_id"
                .Item(0, flxALCols.SrNo) = "Sr.No"
                .Item(0, flxALCols.Description) = "Description"
                .Item(0, flxALCols.PostInAC) = "Post"
                .Item(0, flxALCols.RateAmount) = "Rate/Amount"
                .Item(0, flxALCols.OnAmount) = "On Amount"
                .Item(0, flxALCols.ALAmount) = "Amount"
                .Item(0, flxALCols.Remarks) = "Remark"
                .Item(0, flxALCols.OutPut) = "OutPut"
                .Item(0, flxALCols.TransID) = "TransID"
                .Item(0, flxALCols.ACTransID) = "ACTransID"
                .Item(0, flxALCols.Expression) = "Expression"
                .Item(0, flxALCols.Behavior) = "Behavior"
                .Item(0, flxALCols.CalWithBill) = "CalWithBill"
                .Item(0, flxALCols.Kind) = "Kind"
                .Item(0, flxALCols.SourceVal) = "SourceValue"
                .Item(0, flxALCols.recpay_id) = "recpay_id"

                If EditMode = False Then
                    .Item(1, flxALCols.SrNo) = "01."
                End If

                'Set columns width as per Resolution
                .Cols(flxALCols.SrNo).Width = 50

                ' Description width by screen width: 800-999 gives 128, 1024-1099 gives 262, and
                ' any other width gives 400, so a 1280-wide screen gets 400 and a 900-wide one
                ' 128.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols(flxALCols.Description).Width = 128
                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    .Cols(flxALCols.Description).Width = 262
                Else
                    .Cols(flxALCols.Description).Width = 400
                End If

                .Cols(flxALCols.Remarks).Width = 100
                .Cols(flxALCols.OutPut).Width = 100
                .Cols(flxALCols.PostInAC).Width = 30

                .Cols(flxALCols.RateAmount).Width = 90
                .Cols(flxALCols.OnAmount).Width = 100
                .Cols(flxALCols.ALAmount).Width = 90


                'Added for hidden cols
                .Cols(flxALCols.TransID).Width = 100
                .Cols(flxALCols.ACTransID).Width = 100
                .Cols(flxALCols.Expression).Width = 100
                .Cols(flxALCols.Behavior).Width = 100
                .Cols(flxALCols.CalWithBill).Width = 100
                .Cols(flxALCols.Kind).Width = 100
                .Cols(flxALCols.SourceVal).Width = 100


                'now setting dtatypes of columns
                .Cols(flxALCols.Description).DataType = GetType(String)
                .Cols(flxALCols.RateAmount).DataType = GetType(Double)
                .Cols(flxALCols.OnAmount).DataType = GetType(Double)
                .Cols(flxALCols.ALAmount).DataType = GetType(Double)
                .Cols(flxALCols.Remarks).DataType = GetType(String)
                .Cols(flxALCols.OutPut).DataType = GetType(Double)
                .Cols(flxALCols.TransID).DataType = GetType(Integer)
                .Cols(flxALCols.ACTransID).DataType = GetType(Integer)
                .Cols(flxALCols.Expression).DataType = GetType(String)
                .Cols(flxALCols.Behavior).DataType = GetType(String)
                .Cols(flxALCols.CalWithBill).DataType = GetType(String)
                .Cols(flxALCols.Kind).DataType = GetType(String)
                .Cols(flxALCols.SourceVal).DataType = GetType(String)
                .Cols(flxALCols.recpay_id).DataType = GetType(String)

                ' Rates always show three decimals, while the amount columns follow the company
                ' format built in ShowMeNow.
                .Cols(flxALCols.RateAmount).Format = "0.000"
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT

                ' Only Sr.No, Description, Post, Rate/Amount, On Amount, Amount and OutPut stay
                ' visible; the ids, expression, behaviour, kind, source value and remark columns
                ' are kept out of sight.
                .Cols(flxALCols.OutPut).Visible = True
                .Cols(flxALCols.TransID).Visible = False
                .Cols(flxALCols.ACTransID).Visible = False
                .Cols(flxALCols.Expression).Visible = False
                .Cols(flxALCols.Behavior).Visible = False
                .Cols(flxALCols.CalWithBill).Visible = False
                .Cols(flxALCols.Kind).Visible = False
                .Cols(flxALCols.SourceVal).Visible = False
                .Cols(flxALCols.Remarks).Visible = False
                .Cols(flxALCols.recpay_id).Visible = False


            End With

            ' The add/less totals row copies the name, width, type, format and visibility of every
            ' add/less column, so each total sits under its column. It must follow flx_AddLess's
            ' set-up, and a later change to flx_AddLess is not carried across.
            With flx_AlTotal
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = False
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .ScrollBars = ScrollBars.None
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = flx_AddLess.Cols.Count
                .Cols.Fixed = 1
                For i As Integer = 0 To flx_AddLess.Cols.Count - 1
                    .Cols(i).Name = flx_AddLess.Cols(i).Name
                    .Cols(i).Width = flx_AddLess.Cols(i).Width
                    .Cols(i).DataType = flx_AddLess.Cols(i).DataType
                    .Cols(i).Format = flx_AddLess.Cols(i).Format
                    .Cols(i).Visible = flx_AddLess.Cols(i).Visible
                Next
                .Enabled = False
            End With

            ' Only behaviour is set for the misc grid; its rows and columns are laid out by
            ' SetMiscInfoGrd, which InitializeObjects runs after this method.
            With flx_Misc
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .ShowCellLabels = True
                .ShowCursor = False
            End With

            With flx_Misc_Defalt
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .ShowCellLabels = True
                .ShowCursor = False
            End With

            ' Called once every grid is configured, with _bckColor and centre alignment; an
            ' exception here also makes the method return False.
            Services.SetFlexGridAppearance(Me, _bckColor, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)

            lRetval = True
        Catch ex As Exception
            Exceptions(ex.Message, "InitilizeGrd")
        End Try


        Return lRetval
    End Function

    ''' <summary>
    ''' Builds a six-row, two-column panel of bill defaults. Column 0 holds the captions in the
    ''' Heading style and column 1 the values, each value cell getting its own named style with
    ''' type, format and alignment. The wait cursor is reset in Finally even when a step throws, and
    ''' a failure returns False.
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
                .Cols.Count = 2 : .Cols.Fixed = 0

                .Item(0, 0) = "Broker" : .Item(1, 0) = "Haste"
                .Item(2, 0) = "Dhara" : .Item(3, 0) = "Pay Days" : .Item(4, 0) = "Delivery to" : .Item(5, 0) = "Remarks"

                ' Column 1 width by screen width: 800-999 gives 88, 1024-1099 gives 173, and any
                ' other width gives 185.
                For ColIndx As Integer = 0 To .Cols.Count - 1
                    Select Case ColIndx
                        Case 0
                            .Cols(ColIndx).Style = sty_fixed
                        Case Else
                            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                                .Cols(ColIndx).Width = 88
                            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then  ' 1024*768 option
                                .Cols(ColIndx).Width = 173
                            Else    ' 1280*1024 option
                                .Cols(ColIndx).Width = 185
                            End If
                    End Select
                Next

                ' Every row is 19 high. Text rows start as an empty string; Dhara and Pay Days are
                ' Int32 with format ###0 and start at 0, so a value of 15 shows as 15 with no
                ' decimals.
                For rowIndx As Integer = 0 To .Rows.Count - 1
                    .Rows(rowIndx).Height = 19
                    Select Case rowIndx
                        Case 0
                            objrange = .GetCellRange(rowIndx, 1)
                            sty_broker.DataType = GetType(String)
                            sty_broker.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                            objrange.Style = sty_broker
                            .Item(rowIndx, 1) = ""
                        ' Haste is text with the style's default alignment; unlike the other value
                        ' rows it is given no TextAlign.
                        Case 1
                            objrange = .GetCellRange(rowIndx, 1)
                            sty_haste.DataType = GetType(String)
                            objrange.Style = sty_haste
                            .Item(rowIndx, 1) = ""
                        Case 2
                            objrange = .GetCellRange(rowIndx, 1)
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
                            ' Delivery to is edited through the txt_delivery control instead of
                            ' the grid's own editor.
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

            bReturn = True

        Catch ex As Exception
            Call Exceptions(ex.Message, "SetMisc_DefaultGrd")
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return bReturn
    End Function

End Class
