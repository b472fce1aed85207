' Lets the user load pending challans for a date range and a set of supplier, customer, city,
' area, company and rate filters into a grid, tick rows, and then either rewrite their commission
' at a new percentage or export the rows ticked for Excel to a workbook. xShow must be called
' after the constructor: it stores the company and user ids, runs SetCtrl to build the grids and
' fill the filter lists, and only then shows the form. BTN_LOAD builds a WHERE clause in
' LoadPendingChallan and passes it to a stored procedure; SetGrid copies the result into FLX_ENTRY
' and keeps record ids in hidden columns. Saving walks the ticked rows and calls
' UpdatePaymentVoucher and then UpdateChallan for each one. Every query shares the one MySQL
' connection opened in the constructor and closed by CloseMe.
#Region "Option Statements"
Option Explicit On
#End Region

#Region "Imports Directives"
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
#End Region


Public Class xtraChgeCommRate

#Region "Variable Declaration"

    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and kept open for the form's lifetime; every query and the
    ''' stored procedure call reuse it, and CloseMe is the only place that closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _COMNFNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    ''' <summary>
    ''' Set by xShow before SetCtrl runs, so the company lookups in SetCtrl and the service tax
    ''' check in UpdateChallan depend on xShow being called first.
    ''' </summary>
    Private _COMPNAYID As Integer
    Private _USERID As Integer
    Private _Verifier As GARRETRA.Validators.verify
    Private _READER As GARRETRA.Core.ConfigReader

    ''' <summary>
    ''' Holds the FLX_ENTRY column index for each logical column. The field order here does not
    ''' match the index order: SetCtrl puts onamt at 8 and rate at 9. Every grid read and write goes
    ''' through these values, so a new column needs an index here, an assignment in SetCtrl and a
    ''' larger Cols.Count.
    ''' </summary>
    Private Structure flxCol    'coloumn colnos for flxentry or payment grid
        Friend srno As Integer
        Friend sel As Integer
        Friend selxl As Integer
        Friend com As Integer
        Friend chlndt As Integer
        Friend chlnno As Integer
        Friend supp As Integer
        Friend cust As Integer
        Friend rate As Integer
        Friend onamt As Integer
        Friend amt As Integer
        Friend bills As Integer
        Friend recdid As Integer
        Friend chnid As Integer
        Friend coid As Integer
        Friend ctranid As Integer
        Friend supid As Integer
        Friend doc_by As Integer
    End Structure
    Private _flxCol As flxCol

#End Region

#Region "Constructor & Destructor"

    ''' <summary>
    ''' The connection is opened here rather than per query. If opening fails, the error is shown
    ''' and CloseMe disposes the form, so the caller must not go on to use the instance.
    ''' </summary>
    Public Sub New(ByVal database As String)
        ' Calling The constructor
        InitializeComponent()
        _COMNFNC = New GARRETRA.Common.comfunc
        _Verifier = New GARRETRA.Validators.verify
        _Services = New RaldaDor.Services.Fetch(database)
        _READER = New GARRETRA.Core.ConfigReader
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _CONN = New MySqlConnection(_Services.GetConnectionString)   'initiate the connector to bu used to connect to the mysql server.
        Try
            _CONN.Open()    'Open the connection.
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            CloseMe()
        End Try
    End Sub

#End Region

#Region "User Defined Function"
    ''' <summary>
    ''' Needs to be called once, straight after construction. If SetCtrl fails, the form is disposed
    ''' without ever being shown.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer)
        Me.MdiParent = parant
        Me.Text = "Change Commission Rate"
        _COMPNAYID = CompanyID
        _USERID = UserID
        If SetCtrl() Then
            Me.Show()
            ' Runs after Show and sizes the supplier and customer columns from the grid's width at
            ' that moment.
            SetColWidth()
            TXT_DATE_FROM.Select()
            TXT_DATE_FROM.Focus()
        Else
            Me.CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns False if any step throws, for example a failing lookup query; xShow then closes the
    ''' form. The column indexes are assigned before the grid is laid out, because every Cols(...)
    ''' call below reads them.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        'This Properties is to set the Properties of the form to its initial status on FormLoad
        Dim Return_Value As Boolean = False
        Try
            CMB_COMM_WPAY.SelectedIndex = 0
            CMB_MOD.SelectedIndex = 4
            BTN_SAVE.Enabled = False
            BTN_XL.Enabled = False

            ' The start date comes from the company's period start and the end date is today.
            ' LoadPendingChallan later parses both back from the controls' text.
            TXT_DATE_FROM.Value = _Verifier.GetCompanyPediodStart(_COMPNAYID, _CONN, 0, "")
            TXT_DATE_TO.Value = Now.ToString("dd/MM/yyyy")

            _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, Common.Enumerations.ACCOUNTTYPES.SUPPLIER, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, Common.Enumerations.ACCOUNTTYPES.CUSTOMER, "")
            _CTRLBNDING.SetAreaCheckedComboList(CMB_AREA, _CONN)
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _COMPNAYID, _CONN, _USERID, "", False, True, "")

            With _flxCol
                .srno = 0
                .sel = 1
                .selxl = 2
                .com = 3
                .chlndt = 4
                .chlnno = 5
                .supp = 6
                .cust = 7
                .onamt = 8
                .rate = 9
                .amt = 10
                .bills = 11
                .recdid = 12
                .chnid = 13
                .coid = 14
                .ctranid = 15
                .supid = 16
                .doc_by = 17
            End With

            'initiate the entry grid
            With FLX_ENTRY
                ' A single fixed row holds the captions, so data rows start at 1. Every loop over
                ' the grid starts at 1 for this reason, and SetGrid sizes the grid as data rows
                ' plus one.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 18
                .Cols.Fixed = 1
                .Cols(_flxCol.srno).Caption = "SrNo"
                .Cols(_flxCol.sel).Caption = "SEL"
                .Cols(_flxCol.selxl).Caption = "XL"
                .Cols(_flxCol.com).Caption = "COM"
                .Cols(_flxCol.chlndt).Caption = "Date"
                .Cols(_flxCol.chlnno).Caption = "Challan"
                .Cols(_flxCol.supp).Caption = "Supplier"
                .Cols(_flxCol.cust).Caption = "Customer"
                .Cols(_flxCol.rate).Caption = "Rate"
                .Cols(_flxCol.onamt).Caption = "On Amt"
                .Cols(_flxCol.amt).Caption = "Amount"
                .Cols(_flxCol.bills).Caption = "Bills"
                .Cols(_flxCol.recdid).Caption = "recdid"
                .Cols(_flxCol.chnid).Caption = "chnid"
                .Cols(_flxCol.coid).Caption = "coid"
                .Cols(_flxCol.ctranid).Caption = "ctranid"
                .Cols(_flxCol.supid).Caption = "supid"
                .Cols(_flxCol.doc_by).Caption = "Balance"

                .Cols(_flxCol.srno).Width = 45
                .Cols(_flxCol.sel).Width = 40
                .Cols(_flxCol.selxl).Width = 40
                .Cols(_flxCol.com).Width = 40
                .Cols(_flxCol.chlndt).Width = 80
                .Cols(_flxCol.chlnno).Width = 60
                .Cols(_flxCol.cust).Width = 250
                .Cols(_flxCol.rate).Width = 80
                .Cols(_flxCol.onamt).Width = 100
                .Cols(_flxCol.amt).Width = 90
                .Cols(_flxCol.bills).Width = 100
                .Cols(_flxCol.recdid).Width = 50
                .Cols(_flxCol.chnid).Width = 50
                .Cols(_flxCol.coid).Width = 50
                .Cols(_flxCol.ctranid).Width = 50
                .Cols(_flxCol.doc_by).Width = 100

                ' The hidden columns carry the record, challan, company, ctrans and supplier ids
                ' that SaveData reads back per row. They stay out of view and out of the Excel
                ' export but must still be filled.
                .Cols(_flxCol.recdid).Visible = False
                .Cols(_flxCol.chnid).Visible = False
                .Cols(_flxCol.coid).Visible = False
                .Cols(_flxCol.ctranid).Visible = False
                .Cols(_flxCol.supid).Visible = False
                .Cols(_flxCol.chlnno).Visible = False

                ' Only the sel and selxl columns are Boolean, which gives them check boxes.
                ' BeforeEdit keeps every other column from being edited.
                .Cols(_flxCol.sel).DataType = GetType(Boolean)
                .Cols(_flxCol.selxl).DataType = GetType(Boolean)
                .Cols(_flxCol.bills).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            End With

            ' The totals grid copies the column count, widths and visibility of FLX_ENTRY so its
            ' sums line up under the matching columns. It must run after the entry widths above
            ' are set; SetColWidth later updates both grids together.
            With FLX_TOTAL
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = FLX_ENTRY.Cols.Count
                .Cols.Fixed = FLX_ENTRY.Cols.Fixed
                For I As Integer = 0 To .Cols.Count - 1
                    .Cols(I).Width = FLX_ENTRY.Cols(I).Width
                    .Cols(I).Visible = FLX_ENTRY.Cols(I).Visible
                Next
            End With

            _Services.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)

            Return_Value = True
        Catch ex As Exception
            Return_Value = False
            XtraMessageBox.Show("[SetCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return Return_Value
    End Function

    ''' <summary>
    ''' Splits the space left after all other visible columns between supplier and customer.
    ''' Example: visible widths other than those two add up to 45+40+40+40+80+80+100+90+100+100 =
    ''' 715, and CInt(357.5) gives 358. On a 1200 wide grid, each of the two columns becomes 600 -
    ''' 358 - 10 = 232, so the columns fill 1179 in all.
    ''' </summary>
    Private Sub SetColWidth()
        'This Function Sets the supplier and customer column widths to fill the grid
        Dim wdth As Integer = 0
        Try
            With FLX_ENTRY
                For I As Integer = 0 To .Cols.Count - 1
                    If .Cols(I).Visible = True Then
                        If I <> _flxCol.supp And I <> _flxCol.cust Then
                            wdth = wdth + .Cols(I).Width
                        End If
                    End If
                Next
                wdth = CInt(wdth / 2)
                .Cols(_flxCol.supp).Width = CInt((.Width / 2) - wdth - 10)
                .Cols(_flxCol.cust).Width = CInt((.Width / 2) - wdth - 10)

                FLX_TOTAL.Cols(_flxCol.supp).Width = CInt((.Width / 2) - wdth - 10)
                FLX_TOTAL.Cols(_flxCol.cust).Width = CInt((.Width / 2) - wdth - 10)
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

#End Region

#Region "Private Sub"

    ''' <summary>
    ''' Reached from the constructor's failure path, from xShow when SetCtrl fails, and from
    ''' FormClosing. The helpers are released and the form is disposed. The Finally block still
    ''' closes the shared connection if Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _READER = Nothing
            _Services = Nothing
            _Verifier = Nothing
            _COMNFNC = Nothing
            _CTRLBNDING = Nothing
            'here we explicitly suppress finalization on this instance of class ie This
            '.Dispose call  will explicitly  dispos yuor unmanaged resource which a you as a programmer know and hadles it
            'GC not required to call finalized internally disposing them in proper way.  GC will internally if required just detsroy the instance 
            ' of the object.  it do not have to worry abot disposing instantce as you have handled.   
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            'this logic is also hadled in disopse event it self no need 
        Finally
            ' Checks for Nothing and for a non-closed state so that repeated calls, or a
            ' connection that never opened, do not fail here.
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then   'this will close the connction only required if the connection reqmain opend throughtout the form for the operation and required to be closed on form closure 
                    _CONN.Close()
                End If
            End If
        End Try

    End Sub

    Private Sub xtraDDR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' PerformClick does nothing while a button is disabled, so F9, Ctrl+S, F5 and F3 follow the
    ''' same enable rules as the buttons themselves.
    ''' </summary>
    Private Sub xtraDDR_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then BTN_LOAD.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F3 Then BTN_XL.PerformClick()
    End Sub

    Private Sub TXT_DATE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DATE_FROM.KeyPress, TXT_DATE_TO.KeyPress
        ' Turns Enter into Tab so the user can move from the date fields to the next control with
        ' Enter.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' After a tick in either check column, the matching button is re-enabled only if some row is
    ''' still ticked in that column. The cursor then steps down one row in the same column so the
    ''' user can tick rows in sequence.
    ''' </summary>
    Private Sub FLX_ENTRY_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.AfterEdit
        If e.Col = _flxCol.sel Then
            BTN_SAVE.Enabled = IsAnyItemSelected(False)
            If FLX_ENTRY.Row <> (FLX_ENTRY.Rows.Count - 1) Then
                FLX_ENTRY.Row = e.Row + 1
                FLX_ENTRY.Col = _flxCol.sel
            End If
        ElseIf e.Col = _flxCol.selxl Then
            BTN_XL.Enabled = IsAnyItemSelected(True)
            If FLX_ENTRY.Row <> (FLX_ENTRY.Rows.Count - 1) Then
                FLX_ENTRY.Row = e.Row + 1
                FLX_ENTRY.Col = _flxCol.selxl
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every column except the two check columns is read-only. The edit is cancelled and the cursor
    ''' is put back on the sel column.
    ''' </summary>
    Private Sub FLX_ENTRY_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.BeforeEdit
        If e.Col <> _flxCol.sel AndAlso e.Col <> _flxCol.selxl Then
            e.Cancel = True
            FLX_ENTRY.Col = _flxCol.sel
        End If
    End Sub

    ''' <summary>
    ''' A negative rate is rejected. A rate of 0 is allowed and makes SaveData run in its delete
    ''' mode. The confirmation defaults to No.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If Val(TXT_RATE.Text) < 0 Then
            XtraMessageBox.Show("Invalid rate of commission.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TXT_RATE.SelectAll()
            TXT_RATE.Focus()
            Exit Sub
        Else
            If XtraMessageBox.Show("Are you sure you want to change the commission rate?", My.Application.Info.Title & " - Confirm Rate Change", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If SaveData() = True Then
                    ' Resetting the rate to 0 means that a further save without a new rate runs
                    ' SaveData in delete mode. The grid is not reloaded here, so rows keep their
                    ' old displayed values.
                    TXT_RATE.Text = "0"
                    TXT_DATE_FROM.Focus()
                    XtraMessageBox.Show("Commission rates have been updated successfully. ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans the data rows of either the sel or the selxl column and stops at the first checked
    ''' cell. It returns False for an empty grid or on error.
    ''' </summary>
    Private Function IsAnyItemSelected(ByVal CheckXLColumn As Boolean) As Boolean
        Dim Return_Value As Boolean = False
        Dim flxColno As Integer = CInt(IIf(CheckXLColumn = True, _flxCol.selxl, _flxCol.sel))
        Try
            With FLX_ENTRY
                For row As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(row, flxColno) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        Return_Value = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsAnyItemSelected]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return Return_Value
    End Function

    ''' <summary>
    ''' Processes each row ticked in sel in grid order. Rows whose voucher update returns -1 are
    ''' painted red and skipped, but the loop goes on. If UpdateChallan fails, it returns False at
    ''' once and later rows are left untouched. The statements for earlier rows have already
    ''' committed, so they keep their changes. The Finally block re-enables Save, Load and Close on
    ''' every path.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim Return_Value As Boolean = False

        Dim recdtransid As String = ""
        Dim cTransid As String = ""
        Dim billid As Integer = 0
        Dim bromamt As Double = 0

        Dim challnid As Integer = 0
        ' A rate of 0 selects delete mode: the voucher's commission is still set to 0, and then
        ' the challan's billmaster and ctrans rows are deleted instead of repriced.
        Dim DeleteMode As Boolean = IIf(Val(TXT_RATE.Text) = 0, True, False)
        Try
            PBAR.EditValue = 0
            BTN_LOAD.Enabled = False
            BTN_SAVE.Enabled = False
            BTN_CLOSE.Enabled = False
            Me.Refresh()
            Me.Cursor = Cursors.WaitCursor

            With FLX_ENTRY
                ' The progress maximum is the count of rows ticked in sel, matching the rows this
                ' loop visits.
                PBAR.Properties.Maximum = GetSelItems()
                For row As Integer = 1 To .Rows.Count - 1
                    ' Treats the check state value 1 as ticked, the same test GetSelItems uses.
                    If .GetCellCheck(row, _flxCol.sel) = 1 Then
                        challnid = CInt(Val(.GetDataDisplay(row, _flxCol.chnid)))
                        cTransid = .GetDataDisplay(row, _flxCol.ctranid)

                        billid = CInt(Val(.GetDataDisplay(row, _flxCol.recdid)))
                        ' Returns the new commission amount computed from the voucher's stored
                        ' amount, or -1 when the voucher row is missing, its amount is not above
                        ' 0, the update fails or an exception occurs.
                        bromamt = UpdatePaymentVoucher(billid, Val(TXT_RATE.Text))

                        If bromamt <> -1 Then
                            ' On success the row's text is set back to black, which clears any red
                            ' left over from an earlier failed attempt.
                            .GetCellRange(row, 1, row, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                            ' The amount from the voucher step feeds the challan's ctrans line.
                            ' The supplier id decides whether service tax is taken out of that
                            ' amount.
                            If UpdateChallan(challnid, cTransid, bromamt, Val(TXT_RATE.Text), CInt(Val(.GetDataDisplay(row, _flxCol.supid))), DeleteMode) = True Then
                                Return_Value = True
                            Else
                                Return_Value = False
                                Return False
                            End If
                        Else
                            .GetCellRange(row, 1, row, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                        End If
                        PBAR.EditValue += 1
                        ' DoEvents lets the progress bar repaint during the long loop. The buttons
                        ' are already disabled, so the user cannot start another save or load
                        ' meanwhile.
                        Application.DoEvents()

                    End If
                Next
                ' Reached only when the loop finishes without an UpdateChallan failure. Rows
                ' marked red still count as a successful save.
                Return_Value = True
            End With

        Catch ex As Exception
            Return_Value = False
            XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            PBAR.EditValue = 0
            BTN_LOAD.Enabled = True
            BTN_SAVE.Enabled = True
            BTN_CLOSE.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try


        Return Return_Value
    End Function

    ''' <summary>
    ''' Reads BrokAmt for the voucher and stores the new percentage and the amount derived from it.
    ''' Example: BrokAmt 1234 at 1.5 percent gives 18.51, and Math.Round makes it 19. At 0 percent
    ''' the result is 0, not -1, so the caller still goes on to the challan step.
    ''' </summary>
    Private Function UpdatePaymentVoucher(ByVal payvhid As Integer, ByVal NewPercentage As Double) As Double
        Dim Return_Value As Double = -1.0

        Dim stQry As String = ""
        Dim returnTBL As DataTable = New DataTable
        Try
            stQry = "select BrokAmt from recdtrn_ag " & _
                    "where (TrnasID=" & payvhid & ");"
            returnTBL = _Services.ExecuteQuery(stQry, _CONN).Tables(0)
            If returnTBL.Rows.Count > 0 Then
                ' Vouchers with no positive BrokAmt are left unchanged and keep the -1 return, so
                ' the caller marks them red.
                If Val(returnTBL.Rows(0).Item("BrokAmt")) > 0 Then
                    Return_Value = Math.Round((Val(returnTBL.Rows(0).Item("BrokAmt")) * NewPercentage) / 100)

                    stQry = "update recdtrn_ag set BrokPer=" & NewPercentage & ",brok=" & Return_Value & " " & _
                            "where (TrnasID=" & payvhid & "); commit;"
                    ' The boolean overload of ExecuteQuery reports whether the update ran. A False
                    ' result turns the already computed amount back into -1.
                    If _Services.ExecuteQuery(stQry, True, _CONN) = False Then Return_Value = -1
                End If
            End If

        Catch ex As Exception
            Return_Value = -1.0
            XtraMessageBox.Show("[UpdatePaymentVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            returnTBL.Dispose()
        End Try
        Return Return_Value
    End Function

    ''' <summary>
    ''' Returns True only when its last statement succeeds. Outside delete mode, that means the
    ''' ctrans line was updated and the challan had at least one ctrans row to sum.
    ''' </summary>
    Private Function UpdateChallan(ByVal chalnid As Integer, ByVal ctransid As String, ByVal bromAmt As Double, ByVal NewPercentage As Double, ByVal supid As Integer, ByVal DeleteMode As Boolean) As Boolean
        Dim Return_Value As Boolean = False

        Dim stQry As String = ""
        Dim returnTBL As DataTable = New DataTable
        Dim newprice As Double = 0
        ' Read before the Try, so a failure here is caught by SaveData's handler rather than this
        ' method's handler.
        Dim SrvTxRt = CDbl(_READER.GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.ST_RATE, _CONN, 0))
        Try
            ' Delete mode removes the challan's billmaster row and every ctrans row tied to it
            ' through billtransid, in one batch.
            If DeleteMode = True Then
                stQry = "delete from billmaster where (TrnasID=" & chalnid & "); commit;" & _
                        "delete from ctrans where (billtransid=" & chalnid & "); commit;"
                Return_Value = _Services.ExecuteQuery(stQry, True, _CONN)
            Else
                If _COMNFNC.IsServiceTaxEnabledInCompany(_COMPNAYID, _CONN) Then
                    If _COMNFNC.IsIncludePartyInServiceTax(supid, _CONN) Then
                        ' For suppliers included in service tax, the tax is taken out of the
                        ' amount. Example: with a 18 percent rate, 118 becomes 118 / 118 * 100 =
                        ' 100.00, rounded to two places.
                        bromAmt = Math.Round(((bromAmt / (SrvTxRt + 100)) * 100), 2)
                    End If
                End If

                ' Rate, amount and acitemrate all become the same value, keyed by the ctrans id
                ' read from the hidden grid column. The id is a string here, so it is escaped and
                ' quoted.
                stQry = "update ctrans set rate=" & bromAmt & ",amount=" & bromAmt & ",acitemrate=" & bromAmt & " " & _
                        "where (trnasid='" & MySqlHelper.EscapeString(ctransid) & "');commit;"
                If _Services.ExecuteQuery(stQry, True, _CONN) = True Then

                    ' Re-totals every ctrans line of the challan so billmaster's net, actual net
                    ' and gross amounts match the changed line plus any untouched lines.
                    stQry = "select sum(amount) as amt from ctrans " & _
                            "where (billtransid=" & chalnid & ") group by billtransid;"
                    returnTBL = _Services.ExecuteQuery(stQry, _CONN).Tables(0)
                    If returnTBL.Rows.Count > 0 Then
                        newprice = Val(returnTBL.Rows(0).Item("amt"))

                        stQry = "update billmaster set netamount=" & newprice & ",actualnetamount=" & newprice & ",gamt=" & newprice & " " & _
                                "where (trnasid=" & chalnid & ");commit;"
                        Return_Value = _Services.ExecuteQuery(stQry, True, _CONN)
                    End If
                End If

            End If
        Catch ex As Exception
            Return_Value = False
            XtraMessageBox.Show("[UpdateChallan]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            returnTBL.Dispose()
        End Try
        Return Return_Value
    End Function

    ''' <summary>
    ''' Counts the rows ticked in sel. It is used only to size the progress bar in SaveData.
    ''' </summary>
    Private Function GetSelItems() As Integer
        Dim Return_Value As Integer = 0
        Try
            With FLX_ENTRY
                For row As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(row, _flxCol.sel) = 1 Then Return_Value = Return_Value + 1
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetSelItems]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return Return_Value
    End Function

    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        Me.Cursor = Cursors.WaitCursor
        BTN_LOAD.Enabled = False
        Me.Refresh()

        ' LoadPendingChallan returns an empty table on error, so SetGrid shows its no data message
        ' and focus goes back to the start date.
        If SetGrid(LoadPendingChallan()) Then
            FLX_ENTRY.Focus()
        Else
            TXT_DATE_FROM.Select()
        End If

        Me.Cursor = Cursors.Default
        BTN_LOAD.Enabled = True
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Builds a WHERE clause from the filter controls and passes it to the REP_CHALN_PENDING stored
    ''' procedure. Each multi-select combo adds an IN list from its EditValue only when it has text.
    ''' On any exception the error is shown and the table, possibly empty, is still returned.
    ''' </summary>
    Private Function LoadPendingChallan() As DataTable
        Dim Return_Value As DataTable = New DataTable("CHALNREP")
        Dim filter As String = " where "
        Try
            ' Clearing Select All raises its CheckedChanged handler, which unticks the rows of the
            ' old grid and updates the Save button before the reload.
            CHK_SEL_ALL.Checked = False

            ' The date text is parsed with the current culture and rewritten as yyyy/MM/dd for the
            ' BillDate range. Both ends are included.
            filter = filter & "(billmaster.BillDate between '" & Date.Parse(TXT_DATE_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DATE_TO.Text).ToString("yyyy/MM/dd") & "') "

            ' Only bills whose MenuType falls in 2200 to 2299, both ends included, are loaded.
            filter = filter & " and (billmaster.MenuType between 2200 and 2299) "

            If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                If CHK_SUPP_GROUP.Checked Then
                    filter = filter & " and (SUPP.TrnasID in (" & _COMNFNC.GetGroupAccounts(CMB_SUPPLIER.EditValue, _CONN) & ")) "
                Else
                    filter = filter & " and (SUPP.TrnasID in (" & CMB_SUPPLIER.EditValue & ")) "
                End If
            End If
            ' Any choice other than NONE filters on COM_MODE by the combo's index position, so the
            ' list order must match the stored mode values.
            If CMB_MOD.Text.ToUpper <> "NONE" Then
                filter = filter & " and (SUPP.COM_MODE=" & CMB_MOD.SelectedIndex & ") "
            End If
            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then filter = filter & " and (SUPP.CityCode in (" & CMB_SUPP_CITY.EditValue & ")) "

            If CMB_AREA.Text.Trim.Length > 0 Then filter = filter & " and (SUPP.AreaCode in (" & CMB_AREA.EditValue & ")) "

            ' The existing rate box also takes codes: a positive value matches that BrokPer, -999
            ' matches BrokPer 0, -1 matches any BrokPer above 0, 0 matches BrokPer -1, and any
            ' other negative matches BrokPer -1000.
            If Val(TXT_EXITED_RATE.Text) > 0 Then
                filter = filter & " and (recdtrn_ag.BrokPer=" & Val(TXT_EXITED_RATE.Text) & ") "
            ElseIf Val(TXT_EXITED_RATE.Text) = -999 Then
                filter = filter & " and (recdtrn_ag.BrokPer=" & 0 & ") "
            ElseIf Val(TXT_EXITED_RATE.Text) = -1 Then
                filter = filter & " and (recdtrn_ag.BrokPer>" & 0 & ") "
            ElseIf Val(TXT_EXITED_RATE.Text) = 0 Then
                filter = filter & " and (recdtrn_ag.BrokPer=" & -1 & ") "
            ElseIf Val(TXT_EXITED_RATE.Text) < 0 And Not Val(TXT_EXITED_RATE.Text) = -999 Then
                filter = filter & " and (recdtrn_ag.BrokPer=" & -1000 & ") "
            End If
            If CMB_COMPANY.Text.Trim.Length > 0 Then filter = filter & " and (billmaster.CoID in (" & CMB_COMPANY.EditValue & ")) "

            If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                If CHK_CUST_GROUP.Checked Then
                    filter = filter & " and (CUST.TrnasID in (" & _COMNFNC.GetGroupAccounts(CMB_CUSTOMER.EditValue, _CONN) & ")) "

                Else
                    filter = filter & " and (CUST.TrnasID in (" & CMB_CUSTOMER.EditValue & ")) "
                End If
            End If

            ' Index 0 adds no COMM filter, 1 keeps suppliers with COMM '1', and 2 keeps those with
            ' '0'.
            Select Case CMB_COMM_WPAY.SelectedIndex
                Case 1 : filter = filter & " and (SUPP.COMM='1') "
                Case 2 : filter = filter & " and (SUPP.COMM='0') "
            End Select

            ' Index 0 keeps suppliers with an empty doc_by and 1 keeps those marked BALANCE. Any
            ' other index adds no filter.
            Select Case CMB_BALANCE.SelectedIndex
                Case 0 : filter = filter & " and (SUPP.doc_by='') "
                Case 1 : filter = filter & " and (SUPP.doc_by='BALANCE') "
            End Select
            Using vCMD As MySqlDataAdapter = New MySqlDataAdapter("REP_CHALN_PENDING", _CONN)
                vCMD.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                vCMD.SelectCommand.CommandType = CommandType.StoredProcedure
                vCMD.SelectCommand.Parameters.AddWithValue("ST_WHERE", filter)
                vCMD.SelectCommand.Parameters.AddWithValue("ST_PERIOD", " ")
                vCMD.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", " ")
                ' Only challans with no sale amount are returned. The period and title parameters
                ' are sent as single spaces.
                vCMD.SelectCommand.Parameters.AddWithValue("ST_HAVING", " HAVING (SALE_AMT=0) ")
                vCMD.Fill(Return_Value)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[LoadPendingChallan]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return Return_Value
    End Function

    ''' <summary>
    ''' Rebuilds FLX_ENTRY from the table and leaves every row unticked, so Save and XL need fresh
    ''' ticks after each load. The totals grid receives the sums of the payment and challan amounts,
    ''' which are 0.00 when the table is empty.
    ''' </summary>
    Private Function SetGrid(ByVal pdTBle As DataTable) As Boolean
        Dim Return_Value As Boolean = False
        Dim rowinc As Integer = 0
        Dim tAmt As Double = 0
        Dim tBromAmt As Double = 0
        Try
            PBAR.EditValue = 0
            With FLX_ENTRY
                ' Sizing the grid first also clears old rows. An empty result leaves only the
                ' header row.
                .Rows.Count = pdTBle.Rows.Count + 1
                If pdTBle.Rows.Count > 0 Then
                    PBAR.Properties.Maximum = pdTBle.Rows.Count
                    .BeginUpdate()
                    For Each row As DataRow In pdTBle.Rows
                        rowinc = rowinc + 1

                        .Item(rowinc, _flxCol.srno) = rowinc.ToString("000")
                        .Item(rowinc, _flxCol.sel) = False
                        .Item(rowinc, _flxCol.selxl) = False

                        .Item(rowinc, _flxCol.com) = row("COM_SHRT")
                        .Item(rowinc, _flxCol.chlndt) = Date.Parse(row("CHLN_DATE")).ToString("dd/MM/yyyy")
                        .Item(rowinc, _flxCol.chlnno) = row("CHLN_NO")
                        .Item(rowinc, _flxCol.supp) = row("SUPPLIER") & " [" & row("SUPP_ADD_JOINED") & "]"
                        .Item(rowinc, _flxCol.cust) = row("CUSTOMER") & " [" & row("CUST_CITY") & "]"
                        .Item(rowinc, _flxCol.coid) = row("BROK_COM_ID")

                        ' The hidden challan, voucher, ctrans and supplier ids written here are
                        ' what SaveData reads back with GetDataDisplay.
                        .Item(rowinc, _flxCol.chnid) = row("CHLAN_ID")
                        .Item(rowinc, _flxCol.recdid) = row("RECD_ID")
                        .Item(rowinc, _flxCol.ctranid) = row("CTRAN_TRN_ID")

                        .Item(rowinc, _flxCol.onamt) = Val(row("PAYMENT_AMT")).ToString("0.00")
                        .Item(rowinc, _flxCol.rate) = Val(row("BROK_RATE")).ToString("0.00")
                        .Item(rowinc, _flxCol.amt) = Val(row("CHLN_AMT")).ToString("0.00")
                        .Item(rowinc, _flxCol.bills) = row("SEL_BILLS").ToString.Trim

                        .Item(rowinc, _flxCol.supid) = Val(row("BOOKID"))
                        ' The column captioned Balance holds DOCMNT_BY, the field the balance
                        ' combo filters on.
                        .Item(rowinc, _flxCol.doc_by) = row("DOCMNT_BY")

                        tAmt = tAmt + Val(row("PAYMENT_AMT"))
                        tBromAmt = tBromAmt + Val(row("CHLN_AMT"))
                        PBAR.EditValue += 1
                        Application.DoEvents()
                    Next
                    Return_Value = True
                Else
                    XtraMessageBox.Show("There are no data ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                FLX_TOTAL.Item(0, _flxCol.onamt) = tAmt.ToString("0.00")
                FLX_TOTAL.Item(0, _flxCol.amt) = tBromAmt.ToString("0.00")
            End With
        Catch ex As Exception
            Return_Value = False
            XtraMessageBox.Show("[SetGrid]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            ' EndUpdate runs in Finally so the grid resumes drawing even when filling fails
            ' partway through.
            FLX_ENTRY.EndUpdate()
            PBAR.EditValue = 0
        End Try
        Return Return_Value
    End Function

    ''' <summary>
    ''' Selecting all affects only the save column. The XL column keeps its own ticks.
    ''' </summary>
    Private Sub CHK_SEL_ALL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SEL_ALL.CheckedChanged
        SelectAllItems(CHK_SEL_ALL.Checked)
        BTN_SAVE.Enabled = IsAnyItemSelected(False)
    End Sub

    Private Sub SelectAllItems(ByVal pSelectAll As Boolean)
        Try
            With FLX_ENTRY
                For row As Integer = 1 To .Rows.Count - 1
                    If pSelectAll Then
                        .SetCellCheck(row, _flxCol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Else
                        .SetCellCheck(row, _flxCol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAllItems]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub BTN_XL_Click(sender As Object, e As EventArgs) Handles BTN_XL.Click
        GenerateXL()
    End Sub

    ''' <summary>
    ''' Writes a header row and then one row per grid row ticked in XL, to a fixed file name in the
    ''' temp folder. The file is overwritten each time and opened with the program Windows
    ''' associates with it.
    ''' </summary>
    Private Function GenerateXL() As Boolean
        Dim Return_Value As Boolean = False

        Dim _XL As C1.C1Excel.C1XLBook = Nothing
        Dim _Sheet As C1.C1Excel.XLSheet
        Dim RowIncr As Integer = 0
        Dim ColIncr As Integer = 0
        Dim TXTSTYLE As C1.C1Excel.XLStyle

        Dim NUMSTYLE As C1.C1Excel.XLStyle

        Dim FONTSTYLEBLD As C1.C1Excel.XLStyle

        Try
            _XL = New C1.C1Excel.C1XLBook

            _Sheet = _XL.Sheets(0)

            FONTSTYLEBLD = New C1.C1Excel.XLStyle(_XL)
            TXTSTYLE = New C1.C1Excel.XLStyle(_XL)
            NUMSTYLE = New C1.C1Excel.XLStyle(_XL)


            FONTSTYLEBLD.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)
            TXTSTYLE.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Regular)
            NUMSTYLE.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Regular)
            NUMSTYLE.Format = "0.00"
            NUMSTYLE.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Right

            With FLX_ENTRY
                For i As Integer = 0 To .Rows.Count - 1   'Data Rows
                    ColIncr = 0
                    ' Row 0 is the caption row and is always written, in bold and upper case. The
                    ' same column cases are used for data rows, so the header and data cells line
                    ' up.
                    If i = 0 Then
                        For j As Integer = 0 To .Cols.Count - 1  'Header
                            If .Cols(j).Visible = True Then
                                Select Case j
                                    ' The check columns, serial number and rate are left out. With
                                    ' the hidden columns also skipped, the export has eight
                                    ' columns: COM, Date, Supplier, Customer, On Amt, Amount,
                                    ' Bills and Balance.
                                    Case (_flxCol.sel), (_flxCol.selxl), (_flxCol.srno), (_flxCol.rate)

                                    Case (_flxCol.supp), (_flxCol.cust)

                                        If i = 0 Then
                                            _Sheet(RowIncr, ColIncr).SetValue(.GetDataDisplay(i, j).ToUpper, FONTSTYLEBLD)
                                        Else
                                            _Sheet(RowIncr, ColIncr).SetValue(.GetDataDisplay(i, j), TXTSTYLE)
                                        End If
                                        _Sheet.Columns(ColIncr).Width = 4000
                                        ColIncr = ColIncr + 1

                                    ' Amounts are written as numbers converted with Val, using the
                                    ' two-decimal right-aligned style, so they stay numeric in the
                                    ' sheet.
                                    Case (_flxCol.onamt), (_flxCol.amt)

                                        If i = 0 Then
                                            _Sheet(RowIncr, ColIncr).SetValue(.GetDataDisplay(i, j).ToUpper, FONTSTYLEBLD)
                                        Else
                                            _Sheet(RowIncr, ColIncr).SetValue(Val(.GetDataDisplay(i, j)), NUMSTYLE)
                                        End If
                                        _Sheet.Columns(ColIncr).Width = 1500
                                        ColIncr = ColIncr + 1

                                    Case Else

                                        If i = 0 Then
                                            _Sheet(RowIncr, ColIncr).SetValue(.GetDataDisplay(i, j).ToUpper, FONTSTYLEBLD)
                                        Else
                                            _Sheet(RowIncr, ColIncr).SetValue(.GetDataDisplay(i, j).ToUpper, TXTSTYLE)
                                        End If
                                        _Sheet.Columns(ColIncr).Width = 1200
                                        ColIncr = ColIncr + 1
                                End Select
                            End If
                        Next
                        RowIncr = RowIncr + 1
                    Else
                        ' Rows not ticked in XL are skipped and do not advance RowIncr, so
                        ' exported rows are packed with no gaps.
                        If .GetCellCheck(i, _flxCol.selxl) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            For j As Integer = 0 To .Cols.Count - 1  'Data
                                If .Cols(j).Visible = True Then
                                    Select Case j
                                        Case (_flxCol.sel), (_flxCol.selxl), (_flxCol.srno), (_flxCol.rate)

                                        Case (_flxCol.supp), (_flxCol.cust)

                                            If i = 0 Then
                                                _Sheet(RowIncr, ColIncr).SetValue(.GetDataDisplay(i, j).ToUpper, FONTSTYLEBLD)
                                            Else
                                                _Sheet(RowIncr, ColIncr).SetValue(.GetDataDisplay(i, j), TXTSTYLE)
                                            End If
                                            _Sheet.Columns(ColIncr).Width = 4000
                                            ColIncr = ColIncr + 1

                                        Case (_flxCol.onamt), (_flxCol.amt)

                                            If i = 0 Then
                                                _Sheet(RowIncr, ColIncr).SetValue(.GetDataDisplay(i, j).ToUpper, FONTSTYLEBLD)
                                            Else
                                                _Sheet(RowIncr, ColIncr).SetValue(Val(.GetDataDisplay(i, j)), NUMSTYLE)
                                            End If
                                            _Sheet.Columns(ColIncr).Width = 1500
                                            ColIncr = ColIncr + 1

                                        Case Else

                                            If i = 0 Then
                                                _Sheet(RowIncr, ColIncr).SetValue(.GetDataDisplay(i, j).ToUpper, FONTSTYLEBLD)
                                            Else
                                                _Sheet(RowIncr, ColIncr).SetValue(.GetDataDisplay(i, j).ToUpper, TXTSTYLE)
                                            End If
                                            _Sheet.Columns(ColIncr).Width = 1200
                                            ColIncr = ColIncr + 1

                                    End Select
                                End If
                            Next
                            RowIncr = RowIncr + 1
                        End If
                    End If
                Next
            End With

            _XL.Save(IO.Path.Combine(IO.Path.GetTempPath(), "jdoe.xls"))
            Process.Start(IO.Path.Combine(IO.Path.GetTempPath(), "jdoe.xls"))
        Catch ex As Exception
            Return_Value = False
            XtraMessageBox.Show("[GenerateXL]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally

            If Not IsNothing(_XL) Then _XL.Dispose()
            FONTSTYLEBLD = Nothing
            TXTSTYLE = Nothing
            _Sheet = Nothing
            NUMSTYLE = Nothing
        End Try
        Return Return_Value
    End Function

#End Region


End Class
