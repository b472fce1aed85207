' Runs the sale return form's start-up, bill navigation, misc grids, voucher numbering, bill
' master update, item-wise add/less posting, printing and item picking. ShowMeNow starts a new
' return in a fixed order: it sets the menu fields, calls InitializeObjects and RefreshAllData,
' and only then draws numbers through AutoGenerations and caches this menu's bills through
' RefreshExistedBills. MoveToBill steps through billmaster by voucher number and loads the bill it
' finds through PrepareToLoadBill, which puts the form into edit mode. The two misc grids built
' here are read back by cell position in UpdateBillMaster and SaveGARRETRAItemwise_AL, so a change
' to the grid layout needs the same change in the save code. The queries share the form's open
' conn and filter on _CompanyID and _mnuType.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

' Members this form's pieces call but none of them declares; the same helpers as in the sibling
' entry forms: SaleDesgnIxvezoBasicFrm (048, which took them from this form), pretrnfrm
' (SelectItem) and salesfrm (MergeRows).
Partial Public Class salereturnfrm

    ''' <summary>
    ''' Passes the call straight to Services, so the form's other pieces can call it as a member of
    ''' the form.
    ''' </summary>
    Private Function GetEPTMasterEntries(ByVal EPTTransID As Integer, ByVal mysqlConn As MySqlConnection) As DataTable
        Return Services.GetEPTMasterEntries(EPTTransID, mysqlConn)
    End Function

    ''' <summary>
    ''' Passes the call straight to Services with its arguments unchanged.
    ''' </summary>
    Private Function GetEPTemplateData(ByVal MasterTemplateID As Integer, ByVal mysqlConn As MySqlConnection) As DataSet
        Return Services.GetEPTemplateData(MasterTemplateID, mysqlConn)
    End Function

    ''' <summary>Index of the entry grid column named sColName (any case), -1 when there is none.</summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        ' The -1 start is what the function returns when no column matches. Callers test for a
        ' result below 0 to skip optional columns such as Desc2 or Pcs.
        FindColumn = -1
        With flx_Entry
            For i As Integer = 0 To .Cols.Count - 1
                ' Unnamed columns are skipped before ToUpper is called. Matching ignores case, so
                ' FindColumn("pcs") finds a column named "Pcs". sColName itself must not be
                ' Nothing.
                If .Cols(i).Name IsNot Nothing AndAlso .Cols(i).Name.ToUpper = sColName.ToUpper Then
                    Return i
                End If
            Next
        End With
    End Function

    ''' <summary>Keeps the bills of this menu (id, voucher and bill number) and their bill numbers.</summary>
    Private Sub RefreshExistedBills()
        Try
            ' Each call makes a new DataSet, so repeated refreshes replace the old rows instead of
            ' appending to them.
            dsBills = New DataSet
            ' Only this company's bills under this menu are read, ordered by voucher number.
            Using adpt As New MySqlDataAdapter("SELECT TrnasID, VoucherNo, Bill FROM billmaster WHERE CoID=@coid AND MenuType=@mnutype ORDER BY VoucherNo;", conn)
                adpt.SelectCommand.Parameters.AddWithValue("@coid", _CompanyID)
                adpt.SelectCommand.Parameters.AddWithValue("@mnutype", _mnuType)
                adpt.Fill(dsBills)
            End Using
            ' Bill numbers are stored trimmed and upper-cased, so " sr12 " is kept as "SR12". Any
            ' comparison against this list must normalise its input the same way.
            aListBill = New ArrayList
            For Each r As DataRow In dsBills.Tables(0).Rows
                aListBill.Add(r("Bill").ToString.Trim.ToUpper)
            Next
        Catch ex As Exception
            ' A failure is reported and then swallowed, so the caller goes on as though the
            ' refresh had worked.
            Exceptions(ex.Message, "RefreshExistedBills")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new sale return for the given menu and account (as MDI_frm_Main calls it): the
    ''' grids and data load first, then the voucher and bill numbers are generated.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String)
        ' The menu fields come first because the later steps read them: the decimal format, the
        ' voucher generation and the window title.
        _mnuAccountName = MenuAcName
        _mnuMasterAcID = MenuAcID
        _mnuType = MenuType
        _mnuName = MenuName
        ' False marks a new entry. The account box's LostFocus handler fills the account's misc
        ' details only while EditMode is off.
        EditMode = False
        ' Builds the amount format from the company's decimal count. For example, 2 gives
        ' Space(2), and each space becomes "0", giving "0.00". A count of 3 gives "0.000".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        ' If initialisation fails, the form closes before Show, so it never appears.
        If InitializeObjects() = False Then
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If
        ' The main account box gets the menu's account name, with its id in Tag, only after the
        ' lists have loaded.
        If RefreshAllData(EumRefresh.All) = True Then
            txt_MainAc.Text = _mnuAccountName
            txt_MainAc.Tag = _mnuMasterAcID
            ' Numbers are drawn only on the success path. AutoGenerations is what sets Me.Tag, the
            ' key that FormClosing passes to the release calls.
            AutoGenerations()
            ' Refreshed after numbering, so the cached bill list matches the menu the form now
            ' shows.
            RefreshExistedBills()
            Me.Show()
        Else
            MessageBox.Show("Could not refresh data. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Next and Previous share MoveToBill; the comparison sign and the sort order choose the
    ''' direction.
    ''' </summary>
    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        MoveNext()
    End Sub

    ''' <summary>
    ''' "&lt;" with "DESC" picks the highest voucher number below the current one. From voucher 15
    ''' that is 14, or 12 if 13 and 14 do not exist.
    ''' </summary>
    Private Sub btn_Previous_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        MoveToBill("<", "DESC")
    End Sub

    ''' <summary>
    ''' Printing needs a positive bill id in txt_Bill.Tag, which a loaded bill sets. Otherwise the
    ''' click does nothing.
    ''' </summary>
    Private Sub btn_Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        If Val(txt_Bill.Tag) > 0 Then PrintCall(CInt(txt_Bill.Tag), False)
    End Sub

    Private Sub MoveNext()
        ' ">" with "ASC" picks the lowest voucher number above the current one.
        MoveToBill(">", "ASC")
    End Sub

    ''' <summary>
    ''' Loads the bill of this menu whose voucher number comes next (cmp "&gt;") or before (cmp
    ''' "&lt;") the one shown; when there is none the form closes, as after any other update.
    ''' </summary>
    Private Sub MoveToBill(ByVal cmp As String, ByVal order As String)
        Try
            Dim billID As Object
            ' cmp and order are joined into the SQL text; the buttons pass only the fixed strings
            ' ">"/"ASC" and "<"/"DESC". The voucher number itself goes in as a parameter.
            Using cmd As New MySqlCommand("SELECT TrnasID FROM billmaster WHERE CoID=@coid AND MenuType=@mnutype AND VoucherNo" & cmp & "@vno ORDER BY VoucherNo " & order & " LIMIT 1;", conn)
                cmd.Parameters.AddWithValue("@coid", _CompanyID)
                cmd.Parameters.AddWithValue("@mnutype", _mnuType)
                ' Val of an empty voucher box gives 0, so moving next from a blank form finds the
                ' first voucher of the menu.
                cmd.Parameters.AddWithValue("@vno", Val(txt_VucherNo.Text))
                billID = cmd.ExecuteScalar()
            End Using
            ' With no bill in that direction the form closes instead of staying on the current
            ' bill.
            If IsNothing(billID) OrElse IsDBNull(billID) Then
                Me.Close()
                Exit Sub
            End If
            ' The reservations held under the current Tag are released before another bill is
            ' loaded, with the same two calls FormClosing makes.
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
            ' The new bill id is stored before PrepareToLoadBill runs.
            txt_Bill.Tag = CInt(billID)
            ' The Update caption, the Print button and edit mode are switched on only when the
            ' bill loads.
            If PrepareToLoadBill() Then
                btn_Save.Text = "&Update [Ctrl+S]"
                btn_Print.Enabled = True
                EditMode = True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "MoveToBill")
        End Try
    End Sub

    ''' <summary>
    ''' The bill date must fall in the company's accounting period.
    ''' </summary>
    Private Sub txtmsk_Date_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmsk_Date.Validating
        ' Only the error icon flags a bad date. e.Cancel is not set, so focus can still leave the
        ' box.
        If New GARRETRA.Validators.verify().ValidateTrasactionDate(txtmsk_Date.Text, _CompanyID, conn, _mnuType, True, False, True) = False Then
            ErrProvdr.SetError(txtmsk_Date, "Invalid date.")
        Else
            ErrProvdr.SetError(txtmsk_Date, "")
        End If
    End Sub

    ''' <summary>
    ''' Builds the six-row, two-column misc grid: column 0 holds labels and column 1 holds values.
    ''' The rows are broker 0, haste 1, dhara 2, pay days 3, delivery 4 and remarks 5. The event
    ''' handlers and the save code read values by these numbers; for example, flx_Misc_Defalt(3, 1)
    ''' is pay days. Returns False after reporting an error.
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

                ' The heading style colours the label column with the form's background colour.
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
                ' No fixed rows or columns, so the labels are ordinary cells. The BeforeEdit
                ' handler cancels any edit outside column 1 to keep them read-only.
                .Cols.Count = 2 : .Cols.Fixed = 0

                .Item(0, 0) = "Broker" : .Item(1, 0) = "Haste"
                .Item(2, 0) = "Dhara" : .Item(3, 0) = "Pay Days" : .Item(4, 0) = "Delivery to" : .Item(5, 0) = "Remarks"

                For ColIndx As Integer = 0 To .Cols.Count - 1
                    Select Case ColIndx
                        Case 0
                            .Cols(ColIndx).Style = sty_fixed
                        Case Else
                            ' Value width by screen width: 800–999 gives 88 and 1024–1099 gives
                            ' 173. Any other width, including 1000–1023 and anything below 800,
                            ' gets 185.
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
                    ' Each of the six rows is set to 19 high.
                    .Rows(rowIndx).Height = 19
                    Select Case rowIndx
                        Case 0
                            ' Each value cell gets its own named style carrying the data type, so
                            ' typed input is converted to the type that row needs.
                            objrange = .GetCellRange(rowIndx, 1)
                            sty_broker.DataType = GetType(String)
                            sty_broker.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                            objrange.Style = sty_broker
                            .Item(rowIndx, 1) = ""
                        Case 1
                            objrange = .GetCellRange(rowIndx, 1)
                            sty_haste.DataType = GetType(String)
                            objrange.Style = sty_haste
                            .Item(rowIndx, 1) = ""
                        Case 2
                            objrange = .GetCellRange(rowIndx, 1)
                            ' Dhara and pay days are integers shown with "###0" and start at 0,
                            ' the same value the Delete key puts back for rows 2 and 3.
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

    ''' <summary>
    ''' Builds the two-row, eight-column transport grid as label/value pairs: even columns are
    ''' labels and odd columns are values. Row 0 holds LR number (1), LR date (3), case number (5)
    ''' and transporter (7). Row 1 holds weight (1), freight (3), cases (5) and destination (7),
    ''' which is how UpdateBillMaster reads them.
    ''' </summary>
    Private Function SetMiscInfoGrd() As Boolean
        Dim bReturn As Boolean = False
        Dim objrange As C1.Win.C1FlexGrid.CellRange
        Dim sty_Trans, sty_LRNo, sty_LrDt, sty_CaseNo, sty_Cases, sty_Weight, sty_Fright, sty_Desty As C1.Win.C1FlexGrid.CellStyle

        Try
            ' A bold font for the label columns only.
            Dim _new_font As New System.Drawing.Font("Tahoma", 8, FontStyle.Bold)
            Me.Cursor = Cursors.WaitCursor
            With flx_Misc
                'creating new styles
                Dim sty_Entry As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Entry")

                Dim sty_fixed As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Heading")
                sty_fixed.BackColor = _bckColor
                sty_fixed.Font = _new_font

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
                .Cols.Count = 8 : .Cols.Fixed = 0

                ' The label text sits in even columns; each value goes in the cell to its right.
                .Item(0, 0) = "LR No." : .Item(0, 2) = "LR Date" : .Item(0, 4) = "Case No." : .Item(0, 6) = "Transporter"
                .Item(1, 0) = "Weight" : .Item(1, 2) = "Freight" : .Item(1, 4) = "Cases" : .Item(1, 6) = "Destination"

                For ColIndx As Integer = 0 To .Cols.Count - 1
                    Select Case ColIndx
                        ' Label columns are 100 wide in every screen size.
                        Case 0, 2, 4, 6
                            .Cols(ColIndx).Style = sty_fixed
                            .Cols(ColIndx).Width = 100
                        Case Else
                            ' For 800–999 screens, value columns are 85 and column 7 is 127. The
                            ' other two branches give the same sizes, 100 and 307.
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

                For rowIndx As Integer = 0 To .Rows.Count - 1
                    For colIndx As Integer = 0 To .Cols.Count - 1
                        If rowIndx = 0 Then
                            Select Case colIndx
                                Case 1
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_LRNo.DataType = GetType(String)
                                    sty_LRNo.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_LRNo
                                    .Item(rowIndx, colIndx) = ""
                                Case 3
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_LrDt.DataType = GetType(Date)
                                    sty_LrDt.Format = "dd/MM/yyyy"
                                    sty_LrDt.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_LrDt
                                    ' The LR date starts as the bill date's text. Its style types
                                    ' it as a Date shown dd/MM/yyyy, and UpdateBillMaster sends it
                                    ' as yyyy/MM/dd.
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
                                ' The row 1 values are typed as strings. The save truncates each
                                ' of them to 10 characters.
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

            bReturn = True

        Catch ex As Exception
            Call Exceptions(ex.Message, "SetMiscInfoGrd")
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' Splits the generated text on ";": part 0 is the voucher number, part 1 the bill number and
    ''' part 2 an integer kept in Me.Tag. For example, "12;SR12;345" shows voucher 12 and bill SR12
    ''' and sets Tag to 345. FormClosing and MoveToBill later pass that Tag to the release calls.
    ''' </summary>
    Private Sub AutoGenerations()
        Dim Gen() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSerial, _mnuType, _CompanyID, conn).Split(";"c)
        If Gen.Length > 0 Then
            GeneratedBill = Gen(1)
            txt_VucherNo.Text = Gen(0)
            txt_Bill.Text = GeneratedBill
            Me.Tag = Integer.Parse(Gen(2))
            ' The title names the menu and the new voucher number.
            Me.Text = "New Sale Return of " & _mnuName & " [ Voucher " & Gen(0) & " ]"
        Else
            Exceptions("Could not generate Voucher Number at this time." + vbCrLf + "Restart the software and try again.", "AutoGenerations")
        End If
    End Sub

    ''' <summary>
    ''' It is used to  save  into the tables for garretra.
    ''' </summary>
    ''' <returns>False if exceptions and true when everything is OK.</returns>
    ''' <remarks></remarks>
    Private Function SaveGARRETRAItemwise_AL(ByVal mBillMasterID As Integer) As Boolean
        ' Starts True so a bill with no rows to post succeeds. A failed posting leaves it False
        ' while later rows are still posted.
        SaveGARRETRAItemwise_AL = True
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                ' Walks the item-wise add/less rows. Only rows whose POST text is "1" are posted.
                For Each R As DataRow In ITEMWISE_VAT_TABLE.Rows
                    If R("POST").ToString = "1" Then
                        ' The four calls differ in only two arguments. The flag after _AcYear is
                        ' True for the kinds listed here and False for the rest. The argument
                        ' after SINGLE_ACCOUNT_POSTING is 0 when CAL_BILL_AMT is "0"; otherwise it
                        ' is 1 when SINGLE_ACCOUNT_POSTING is True.
                        Select Case R("KIND").ToString.ToUpper
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", _
                                 "STAX", "INTEREST", "IGST", "SGST", "CGST", "GCESS", "TCS"
                                If R("CAL_BILL_AMT") = "0" Then
                                    ' Each posting uses the voucher, bill number and date, the
                                    ' party in txt_Account.Tag, the row's add/less account,
                                    ' amount, percentage and gross, pay days from the misc grid,
                                    ' and the _BrokerCode that UpdateBillMaster last set.
                                    SaveGARRETRAItemwise_AL = SaveGARRETRAItemwise_AL And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                            R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, SINGLE_ACCOUNT_POSTING, 0, _
                                                            False, 0, "", "ITEM", "", "", "0", Date.MinValue, False, 0)

                                Else
                                    SaveGARRETRAItemwise_AL = SaveGARRETRAItemwise_AL And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                            R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING = True, 1, 0), _
                                                            False, 0, "", "ITEM", "", "", "0", Date.MinValue, False, 0)
                                End If

                            Case Else
                                If R("CAL_BILL_AMT") = "0" Then
                                    SaveGARRETRAItemwise_AL = SaveGARRETRAItemwise_AL And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                           R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, SINGLE_ACCOUNT_POSTING, 0, _
                                                           False, 0, "", "ITEM", "", "", "0", Date.MinValue, False, 0)

                                Else
                                    SaveGARRETRAItemwise_AL = SaveGARRETRAItemwise_AL And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                           R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING = True, 1, 0), _
                                                           False, 0, "", "ITEM", "", "", "0", Date.MinValue, False, 0)
                                End If
                        End Select
                    End If
                Next
            End With
        Catch ex As Exception
            ' An exception stops the loop. The rows posted before it stay posted, since this
            ' method undoes nothing.
            SaveGARRETRAItemwise_AL = False
            Exceptions(ex.Message, "SaveGARRETRAItemwise_AL")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' With merging of similar entries on, adds the row pCurrentRow (its Pcs and Qty) to the first
    ''' other row with the same item code, pack, rate and (when the row has one) second
    ''' description, and removes pCurrentRow; True when it was merged. Same rule as salesfrm.
    ''' </summary>
    Private Function MergeRows(ByVal pCurrentRow As Integer) As Boolean
        ' Returns False at once when merging is switched off, leaving the grid untouched.
        Dim MergeStatus As Boolean = False
        If MERGE_SIMILAR_ENTRIES = False Then Return False
        Try
            With flx_Entry
                ' Needs at least two data rows. A heading plus one line gives Rows.Count 2, and 2
                ' - 1 < 2, so no merge happens. The loop below starts at row 1, so it treats row 0
                ' as the heading.
                If .Rows.Count - 1 < 2 OrElse IsNothing(.Item(pCurrentRow, "itcode")) Then Return False
                ' Without a Desc2 column, pDesc2 is "", and the desc2 test below then accepts any
                ' row.
                Dim pDesc2 As String = IIf(FindColumn("Desc2") < 0, "", .GetDataDisplay(pCurrentRow, "Desc2")).ToString.Trim
                Dim hasPcs As Boolean = FindColumn("Pcs") >= 0
                For i As Integer = 1 To .Rows.Count - 1
                    ' Pack and rate are compared through Val, so "10" and "10.00" count as equal;
                    ' item codes are compared as display text.
                    If i <> pCurrentRow AndAlso .GetDataDisplay(i, "itcode") = .GetDataDisplay(pCurrentRow, "itcode") _
                        AndAlso Val(.Item(i, "Pack")) = Val(.Item(pCurrentRow, "Pack")) _
                        AndAlso Val(.Item(i, "Rate")) = Val(.Item(pCurrentRow, "Rate")) _
                        AndAlso (pDesc2.Length = 0 OrElse .GetDataDisplay(i, "desc2").Trim = pDesc2) Then
                        ' Pcs is added only when the column exists and the current row has a
                        ' positive count. Qty is always added.
                        If hasPcs AndAlso Val(.Item(pCurrentRow, "Pcs")) > 0 Then .Item(i, "Pcs") = Val(.Item(i, "Pcs")) + Val(.Item(pCurrentRow, "Pcs"))
                        .Item(i, "Qty") = Val(.Item(i, "Qty")) + Val(.Item(pCurrentRow, "Qty"))
                        MergeStatus = True
                        Exit For
                    End If
                Next
                ' The current row is removed only after a match, once its quantities have been
                ' moved to the other row.
                If MergeStatus Then RemoveSelectedRows(flx_Entry, pCurrentRow)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "MergeRows")
        End Try
        Return MergeStatus
    End Function

    ''' <summary>
    ''' Writes the head of the bill to the Update_Bill_Master stored procedure, taking the values
    ''' from the head boxes, both misc grids and the form's totals. The parameter names must match
    ''' the procedure's. Returns True after ExecuteNonQuery; an exception is reported and gives
    ''' False.
    ''' </summary>
    Private Function UpdateBillMaster(BillMasterTransID As Integer) As Boolean
        UpdateBillMaster = False
        Try
            Cursor = Cursors.WaitCursor
            Using cmd As New MySqlCommand("Update_Bill_Master", conn)
                cmd.CommandType = CommandType.StoredProcedure
                With cmd
                    ' This sets the form-level _BrokerCode as a side effect.
                    ' SaveGARRETRAAddLessTransactions passes the same field, so it posts with whatever
                    ' broker was last resolved here.
                    _BrokerCode = GetBrokerID(CStr(flx_Misc_Defalt(0, 1)))
                    .Parameters.AddWithValue("pTrnasID", BillMasterTransID)
                    .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                    .Parameters.AddWithValue("pAcTrnasID", txt_Account.Tag)
                    .Parameters.AddWithValue("pBill", txt_Bill.Text.ToUpper)
                    .Parameters.AddWithValue("pChalln", txt_Challan.Text.ToUpper)
                    ' Dates go as "yyyy/MM/dd" strings. The masked date is read with Date.Parse,
                    ' so it follows the current culture.
                    .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                    ' The transporter (row 0, column 7) and haste (row 1 of the default grid) are
                    ' sent as ids looked up from their displayed names.
                    .Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(CStr(flx_Misc(0, 7)), conn))
                    .Parameters.AddWithValue("pHasteCode", Services.GetHasteID(CStr(flx_Misc_Defalt(1, 1)), conn))
                    ' Text values are cut by Mid: LR and case numbers to 20 characters; cases,
                    ' weight, freight and dhara to 10; remarks and destination to 50. A
                    ' 25-character LR number is saved as its first 20.
                    .Parameters.AddWithValue("pLRNumber", Mid(CStr(flx_Misc(0, 1)), 1, 20))
                    .Parameters.AddWithValue("pLRDate", Format(flx_Misc(0, 3), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pCaseNo", Mid(CStr(flx_Misc(0, 5)), 1, 20))
                    .Parameters.AddWithValue("pNoOfCases", Mid(CStr(flx_Misc(1, 5)), 1, 10))
                    .Parameters.AddWithValue("pWeight", Mid(CStr(flx_Misc(1, 1)), 1, 10))
                    .Parameters.AddWithValue("pFreight", Mid(CStr(flx_Misc(1, 3)), 1, 10))
                    .Parameters.AddWithValue("pDhara", Mid(CStr(flx_Misc_Defalt(2, 1)), 1, 10))
                    .Parameters.AddWithValue("pPayDays", flx_Misc_Defalt(3, 1))
                    .Parameters.AddWithValue("pRemarks", Mid(CStr(flx_Misc_Defalt(5, 1)), 1, 50).Trim)
                    .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                    .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                    .Parameters.AddWithValue("pOrderNo", 0)
                    ' No order is linked, so the order number goes as 0 with today's date.
                    .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUpdatedUser", _UserID)
                    .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                    .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(txt_Account.Tag), conn))
                    .Parameters.AddWithValue("pEPTID", _EPTemplateID)
                    .Parameters.AddWithValue("pGAmt", GetGrossAmt())
                    ' The delivery account id comes from row 4's UserData, set by the misc grid's
                    ' party lister.
                    .Parameters.AddWithValue("pDelivery", Val(flx_Misc_Defalt.Rows(4).UserData))
                    .Parameters.AddWithValue("pDestination", Mid(CStr(IIf(IsNothing(flx_Misc(1, 7)), "", flx_Misc(1, 7))), 1, 50).Trim.ToUpper)
                    ' Due date = bill date plus pay days. Pay days of 30 move it 30 days past the
                    ' bill date, and 0 or blank (Val gives 0) keeps the bill date.
                    .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pbillno", GetNumeralBillNo())
                    .Parameters.AddWithValue("pchecker", "")
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pgodown", "")
                    .Parameters.AddWithValue("plotno", "")
                    .Parameters.AddWithValue("pterms", "")
                    ' The piece and quantity totals come from the form's helpers, not from the
                    ' grid cells read here.
                    .Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                    .Parameters.AddWithValue("ptot_qty", GetTotalQty())
                    .Parameters.AddWithValue("pEXCNG_AMT", 0)
                    .Parameters.AddWithValue("pEXCNG_RATE", 0)
                    .Parameters.AddWithValue("pTAX_TYPE", "")
                    .Parameters.AddWithValue("pINV_TYPE", "")
                    ' The received amount is sent as the same NET_AMOUNT as pNetAmount.
                    .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)
                    cmd.ExecuteNonQuery()
                    UpdateBillMaster = True
                End With
            End Using
        Catch ex As Exception
            UpdateBillMaster = False
            Exceptions(ex.Message, "UpdateBillMaster")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Reads the print settings for this menu's upper-cased name, taking rows for this company or
    ''' for company 0. With no rows it shows a message. Otherwise the dialog returns a copy count
    ''' and a format, and each copy is printed through a new PrintSamples object.
    ''' </summary>
    Private Sub PrintCall(pbillid As Integer, saving As Boolean)
        Dim dtbl As New DataTable, withnodefault As Boolean = False, copies As Integer = 0, printformat As String = ""
        Try
            Using adpt_ As New MySqlDataAdapter(" select * from settings where menu_descr = @menu_descr " +
                                                " and companyId  in ( @companyId, 0 ) ", conn)
                adpt_.SelectCommand.Parameters.AddWithValue("@menu_descr", _mnuName.ToString.ToUpper)
                adpt_.SelectCommand.Parameters.AddWithValue("@companyId", _CompanyID)
                adpt_.Fill(dtbl)
            End Using
            If dtbl.Rows.Count > 0 Then
                Using printDiag As New PrintDialog.dialogfrm
                    ' A copy count of 0 ends here with no print and no message.
                    printDiag.ShowPrintDialog(Me.MdiParent, _mnuType, _CompanyID, dtbl)
                    copies = printDiag.GetCopies
                    printformat = printDiag.GetFormat
                    If copies > 0 Then
                        If printformat <> "" Then
                            For i As Integer = 1 To copies
                                Using psmp As New PrintSample.PrintSamples(Services.GetConnectedDatabaseName)
                                    psmp.nTransid = pbillid
                                    ' The format text is split at "(". For "Bill(A4)" the call
                                    ' gets "A4" (the part after "(", without its last character)
                                    ' and "Bill". A format with no "(" prints nothing.
                                    If printformat.ToString.Split("(").Length > 1 Then
                                        psmp.ShowMe(printformat.ToString.Split("(")(1).Substring(0, printformat.ToString.Split("(")(1).Length - 1), printformat.ToString.Split("(")(0), "", 0, 1, True)
                                    End If
                                End Using
                            Next
                        Else
                            ' An empty format with copies requested ends in the message below.
                            withnodefault = True
                        End If
                    End If
                End Using
            Else
                withnodefault = True
            End If
            If withnodefault = True Then
                MessageBox.Show("Print format not valid or not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            ' The settings table is disposed in Finally, on success or error.
            dtbl.Dispose()
        End Try
    End Sub

    ' Copies the picked item of the item list into the current entry row (as pretrnfrm does for
    ' purchase returns, here with the sale rate) and closes the list.
    Private Sub SelectItem()
        Try
            With flx_ItemList


                ' With an empty list nothing is copied and the list stays open.
                If flx_ItemList.Rows.Count < 1 Then
                    Exit Sub
                End If

                Dim nLoop As Integer
                For nLoop = 0 To flx_Entry.Cols.Count - 1

                    ' Each entry column is matched by its upper-cased name to an item list field.
                    ' Columns not named in the cases are left as they are.
                    Select Case flx_Entry.Cols(nLoop).Name.ToUpper
                        Case "desc1".ToUpper
                            ' The grid editor's text gets the item name when BARCODE_ENTRY is off
                            ' and the item code when it is on.
                            If BARCODE_ENTRY = False Then
                                txt_GrdEditor.Text = flx_ItemList(flx_ItemList.Row, "ItemName")
                            End If
                            flx_Entry(flx_Entry.Row, "desc1") = flx_ItemList(flx_ItemList.Row, "ItemName")

                        Case "ItemCode".ToUpper
                            flx_Entry(flx_Entry.Row, "ItemCode") = flx_ItemList(flx_ItemList.Row, "TrnasID")

                        Case "desc2".ToUpper
                            flx_Entry(flx_Entry.Row, "desc2") = flx_ItemList(flx_ItemList.Row, "Description")

                        Case "RateIncVat".ToUpper
                            flx_Entry(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList(flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)

                        Case "VATPercentage".ToUpper
                            flx_Entry(flx_Entry.Row, "VATPercentage") = Format(flx_ItemList(flx_ItemList.Row, "VATPerc"), "0.00")

                        Case "Rate".ToUpper
                            ' Rate and AcItemRate are filled from the sale rate only while they
                            ' read 0, so a rate already typed is kept.
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "Rate")) = 0 Then
                                flx_Entry(flx_Entry.Row, "Rate") = Format(Val(flx_ItemList(flx_ItemList.Row, "SaleRate")), "0.00")
                            End If

                        Case "AcItemRate".ToUpper
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "AcItemRate")) = 0 Then
                                flx_Entry(flx_Entry.Row, "AcItemRate") = Format(flx_ItemList(flx_ItemList.Row, "SaleRate"), "0.00")
                            End If


                        Case "cut".ToUpper
                            ' Cut and pack are copied only while the row's ItemCode reads 0.
                            ' ItemCode is written in this same loop, so the result depends on the
                            ' column order.
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then
                                flx_Entry(flx_Entry.Row, "cut") = flx_ItemList(flx_ItemList.Row, "cut")
                            End If

                        Case "per".ToUpper
                            ' Only the first character of the unit is kept, e.g. "P".
                            flx_Entry(flx_Entry.Row, "per") = Mid(flx_ItemList(flx_ItemList.Row, "per"), 1, 1)


                        Case "itcode".ToUpper
                            If BARCODE_ENTRY = True Then
                                txt_GrdEditor.Text = flx_ItemList(flx_ItemList.Row, "code")
                            End If
                            flx_Entry(flx_Entry.Row, "itcode") = flx_ItemList(flx_ItemList.Row, "code")
                        Case "pack".ToUpper
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then
                                flx_Entry(flx_Entry.Row, "pack") = flx_ItemList(flx_ItemList.Row, "pack")
                            End If
                        Case "BATCHNO"
                            If flx_Entry.GetDataDisplay(flx_Entry.Row, "BATCHNO").Trim.Length = 0 Then
                                flx_Entry(flx_Entry.Row, "BATCHNO") = flx_ItemList(flx_ItemList.Row, "BATCHNO")
                            End If
                        Case "HSNCODE"
                            If flx_Entry.GetDataDisplay(flx_Entry.Row, "HSNCODE").Trim.Length = 0 Then
                                flx_Entry(flx_Entry.Row, "HSNCODE") = flx_ItemList(flx_ItemList.Row, "HSNCODE")
                            End If

                        Case "KIND"
                            flx_Entry(flx_Entry.Row, "KIND") = flx_ItemList(flx_ItemList.Row, "KIND")

                        Case "CAL_BILL_AMT"
                            flx_Entry(flx_Entry.Row, "CAL_BILL_AMT") = flx_ItemList(flx_ItemList.Row, "CAL_BILL_AMT")
                        Case "POST"
                            flx_Entry(flx_Entry.Row, "POST") = flx_ItemList(flx_ItemList.Row, "POST")
                        Case "AL_ID"
                            flx_Entry(flx_Entry.Row, "AL_ID") = flx_ItemList(flx_ItemList.Row, "ADDLESS_ID")
                        Case "AL_AC_ID"
                            flx_Entry(flx_Entry.Row, "AL_AC_ID") = flx_ItemList(flx_ItemList.Row, "ADDLESS_AC_ID")
                        Case "AL_DESC"
                            flx_Entry(flx_Entry.Row, "AL_DESC") = flx_ItemList(flx_ItemList.Row, "ADDLESS_DESC")

                    End Select


                Next

                Dim sUomType As String
                ' A "P" unit puts the pack into PCS when that column exists; any other unit puts
                ' it into QTY. Both are copied only while ItemCode reads 0.
                sUomType = Mid(flx_ItemList(flx_ItemList.Row, "per"), 1, 1).ToUpper
                If sUomType = "P" Then ' Packs

                    If FindColumn("PCS") >= 0 Then
                        If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then
                            flx_Entry(flx_Entry.Row, FindColumn("PCS")) = flx_ItemList(flx_ItemList.Row, "pack")
                        End If
                    End If

                Else
                    If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then
                        flx_Entry(flx_Entry.Row, FindColumn("QTY")) = flx_ItemList(flx_ItemList.Row, "pack")
                    End If
                End If

            End With

            ' The whole row turns black when it has an item id and red when it does not.
            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) > 0 Then
                flx_Entry.GetCellRange(flx_Entry.Row, 0, flx_Entry.Row, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Black
            Else
                flx_Entry.GetCellRange(flx_Entry.Row, 0, flx_Entry.Row, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Red
            End If


            ' The item list is hidden and focus goes back to the entry grid.
            ShowItemLister(False)
            flx_Entry.Focus()

        Catch ex As Exception
            Exceptions(ex.Message, "SelectItem")
        End Try
    End Sub

End Class
