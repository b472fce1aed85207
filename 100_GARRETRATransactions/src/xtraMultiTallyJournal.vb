' Records a balanced multi-line journal voucher typed into a FlexGrid and writes it as one journal
' master row, one detail line per grid row, and a garretra record for every line except the one
' with the largest amount; it can also reload, delete or print a saved slip. The caller constructs
' the form, which opens the MySQL connection that every query and save then shares. The caller
' must then call xShow, which stores company, user, year and menu context before SetCrls builds
' the grid and ClearCtrls numbers a new slip from that context. Grid edit events move the user
' through each row, look up accounts, keep one amount per row, refresh the totals and append
' offsetting rows until debits equal credits. Saving checks the totals, generates slip and voucher
' numbers unless a loaded slip is being edited, and hands the master id back through TXT_VHNO.Tag
' for printing. _EDITMODE is set by LoadJournal and cleared by ClearCtrls, and it decides whether
' those numbers are reused or regenerated.
Imports C1.Win.C1FlexGrid

Imports DevExpress.XtraEditors

Imports MySql.Data.MySqlClient

Imports GARRETRA.Common.Enumerations

Imports RaldaDor.Services

''' <summary>
''' The form keeps its database connection open from construction until CloseMe runs, and CloseMe
''' runs on every close path through FormClosing.
''' </summary>
Public Class xtraMultiTallyJournal

#Region "Local Variables & Setters ..."
    ''' <summary>
    ''' Opened once in the constructor and passed to every lister, loader, saver and query below, so
    ''' nothing else opens its own connection.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Services As Fetch
    Private _COMN As GARRETRA.Common.comfunc
    Private _DataSave As Common.DataSaver

    ''' <summary>
    ''' _COID and _MenuType filter every select and delete and are stamped on every saved record;
    ''' together with _Acyear and _Userid they are all set in xShow.
    ''' </summary>
    Private _COID As Int32
    Private _Acyear As String
    Private _Userid As Integer
    Private _MenuType As Int32
    Private _Validate As GARRETRA.Validators.verify
    Private _MANAGEACLISTER As GARRETRA.Listers.manageAccountLister

    ''' <summary>
    ''' Slip reference passed to xShow; when the form is opened from a ledger it is copied into
    ''' TXT_SLIPNO before LoadJournal reads it.
    ''' </summary>
    Private _SLIPNO As String
    ''' <summary>
    ''' When True, a successful save or delete closes the form instead of clearing it for a new
    ''' entry.
    ''' </summary>
    Private _LOADED_FRM_LEDGR As Boolean
    ''' <summary>
    ''' True only after LoadJournal fills the grid from saved rows. In that state SaveJournal reuses
    ''' the loaded voucher number and id, and GenerateSlip returns without renumbering.
    ''' </summary>
    Private _EDITMODE As Boolean

    ''' <summary>
    ''' Holds column indices, not data. The declaration order does not match the grid order: SetCrls
    ''' assigns 0 to srno, 1 to account, 2 to chqno, 3 to drcr, 4 to dramt, 5 to cramt, 6 to rmk and
    ''' 7 to 11 to the hidden columns.
    ''' </summary>
    Private Structure fCol
        Dim srno As Integer
        Dim drcr As Integer
        Dim account As Integer
        Dim chqno As Integer
        Dim dramt As Integer
        Dim cramt As Integer
        Dim rmk As Integer
        Dim acid As Integer
        Dim mac As Integer
        Dim vhid As Integer
        Dim rowid As Integer
        Dim vhno As Integer
    End Structure
    ''' <summary>
    ''' Every index reads 0 until SetCrls fills it, so grid code that runs before SetCrls would
    ''' address column 0.
    ''' </summary>
    Private fcols As fCol
#End Region


    ''' <summary>
    ''' Builds the helper objects and opens the shared connection. If opening fails, the error is
    ''' shown and CloseMe disposes the form at once.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New Fetch(databaseName)
        _COMN = New Common.comfunc
        _DataSave = New Common.DataSaver

        _Validate = New GARRETRA.Validators.verify
        _MANAGEACLISTER = New GARRETRA.Listers.manageAccountLister

        _SLIPNO = ""
        _LOADED_FRM_LEDGR = False
        _EDITMODE = False

        ' DefaultFont is a shared property of AppearanceObject, so the 10-point font applies to
        ' DevExpress appearances in general, not only on this form.
        DevExpress.Utils.AppearanceObject.DefaultFont = New System.Drawing.Font(Me.Font.FontFamily, 10.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Try
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' The context fields are assigned before SetCrls because SetCrls calls ClearCtrls, which calls
    ''' GenerateSlip, and that query filters on _COID and _MenuType. In the ledger path the journal
    ''' is loaded before Show, so the form first appears already filled.
    ''' </summary>
    Public Sub xShow(ByVal parent As System.Windows.Forms.Form, ByVal coid As Int32, ByVal userid As Integer, ByVal acyear As String, ByVal menuType As Int32, Optional ByVal LoadFromLedger As Boolean = False, Optional ByVal SlipNo As String = "")
        Me.MdiParent = parent
        Me.Text = "Multiple Journal"


        _COID = coid
        _Userid = userid
        _Acyear = acyear
        _MenuType = menuType

        _SLIPNO = SlipNo
        _LOADED_FRM_LEDGR = LoadFromLedger

        ' If the grid cannot be built, the form is disposed without ever being shown.
        If SetCrls() Then
            If _LOADED_FRM_LEDGR Then
                TXT_SLIPNO.Text = _SLIPNO
                LoadJournal()
                Me.Show()

                ' Column sizing is repeated after Show so the remark column fills the grid at its
                ' displayed width.
                SetColWidth()
            Else
                Me.Show()
                SetColWidth()
            End If
        Else
            CloseMe()
        End If


    End Sub

    ''' <summary>
    ''' Drops the helper references and disposes the form. Errors in those steps are swallowed, and
    ''' the Finally still closes the shared connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Try
                _Services = Nothing
                _COMN = Nothing
                _DataSave = Nothing

                _Validate = Nothing
                _MANAGEACLISTER = Nothing
                Me.Dispose(True)
                GC.SuppressFinalize(Me)
            Catch ex As Exception

            End Try
        Finally
            ' The state check closes the connection only while it is open, so calling CloseMe
            ' again, from the constructor, xShow or FormClosing, leaves it as it is.
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the function-name return value: it stays False unless every step succeeds, and a False
    ''' result makes xShow close the form.
    ''' </summary>
    Private Function SetCrls() As Boolean
        SetCrls = False
        Try

            BTN_CLOSE.Text = "Close [F9]"
            ' Written as dd/MM/yyyy, the same shape LoadJournal writes back. GenerateSlip and
            ' SaveJournal read this text with Date.Parse.
            TXTDATE.Text = Now.Date.ToString("dd/MM/yyyy")

            ' Any rows this call seeds are dropped when the grid is cut back to its header row
            ' below. The first entry row comes from InsertNewRow at the end of this method.
            ClearCtrls()

            ' These indices fix the on-screen order SRNO, ACCOUNT HEAD, CHEQUE, DR/CR, DEBIT,
            ' CREDIT, REMARK, followed by five hidden columns. Every index must stay below the 12
            ' columns set on the grid.
            With fcols
                .srno = 0
                .account = 1
                .chqno = 2
                .drcr = 3
                .dramt = 4
                .cramt = 5
                .rmk = 6
                .acid = 7
                .mac = 8
                .vhid = 9
                .rowid = 10
                .vhno = 11
            End With

            ' One fixed header row, which InsertNewRow's checks and every loop skip by starting at
            ' row 1, and one fixed column holding the serial number.
            With FLXENTRY
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 12
                .Cols.Fixed = 1

                .Cols(fcols.srno).Caption = "SRNO"
                .Cols(fcols.account).Caption = "ACCOUNT HEAD"
                .Cols(fcols.chqno).Caption = "CHEQUE"
                .Cols(fcols.drcr).Caption = "DR/CR"
                .Cols(fcols.dramt).Caption = "DEBIT"
                .Cols(fcols.cramt).Caption = "CREDIT"
                .Cols(fcols.rmk).Caption = "REMARK"
                .Cols(fcols.acid).Caption = "ACID"
                .Cols(fcols.mac).Caption = "MAINAC"
                .Cols(fcols.vhid).Caption = "VHID"
                .Cols(fcols.rowid).Caption = "ROWID"
                .Cols(fcols.vhno).Caption = "VHNO"

                .Cols(fcols.srno).Width = 45
                .Cols(fcols.drcr).Width = 50
                .Cols(fcols.account).Width = 300

                .Cols(fcols.chqno).Width = 110
                .Cols(fcols.dramt).Width = 110
                .Cols(fcols.cramt).Width = 110
                .Cols(fcols.rmk).Width = 100

                .Cols(fcols.acid).Width = 60
                .Cols(fcols.mac).Width = 60
                .Cols(fcols.vhid).Width = 60
                .Cols(fcols.rowid).Width = 60
                .Cols(fcols.vhno).Width = 60

                ' The hidden columns carry the values the logic runs on: acid is the chosen
                ' account id, rowid groups the lines that must balance, mac is 1 on the seeded
                ' first row and 0 on added rows, and vhno receives the voucher number on save.
                .Cols(fcols.acid).Visible = False
                .Cols(fcols.mac).Visible = False
                .Cols(fcols.vhid).Visible = False
                .Cols(fcols.rowid).Visible = False
                .Cols(fcols.vhno).Visible = False

                ' Restricts the DR/CR editor to two choices. AfterEdit, BeforeEdit, InsertNewRow
                ' and SaveJournal all compare against exactly "DR", and treat any other value as
                ' credit.
                .Cols(fcols.drcr).StyleNew.ComboList = "DR|CR"

                .Cols(fcols.drcr).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Cols(fcols.dramt).StyleNew.TextAlign = TextAlignEnum.RightCenter
                ' Amounts are held as Double and shown with three decimals, matching the "0.000"
                ' text CalculateTotal writes to the total boxes.
                .Cols(fcols.dramt).StyleNew.DataType = GetType(Double)
                .Cols(fcols.dramt).StyleNew.Format = "0.000"
                .Cols(fcols.cramt).StyleNew.TextAlign = TextAlignEnum.RightCenter
                .Cols(fcols.cramt).StyleNew.DataType = GetType(Double)
                .Cols(fcols.cramt).StyleNew.Format = "0.000"
                .Cols(fcols.rmk).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(fcols.mac).StyleNew.DataType = GetType(Integer)
                .Cols(fcols.mac).StyleNew.Format = "0"
                .Cols(fcols.vhid).StyleNew.DataType = GetType(Integer)
                .Cols(fcols.vhid).StyleNew.Format = "0"
                .Cols(fcols.rowid).StyleNew.DataType = GetType(Integer)
                .Cols(fcols.rowid).StyleNew.Format = "0"
                .Cols(fcols.vhno).StyleNew.DataType = GetType(Integer)
                .Cols(fcols.vhno).StyleNew.Format = "0"

                .Cols(fcols.chqno).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End With

            _Services.SetFlexGridAppearance(Me, New System.Drawing.Color, 0, TextAlignEnum.CenterCenter, False)

            SetColWidth()
            ' Seeds row 1 with DR, zero amounts, mac 1 and rowid 1. Every later row copies this
            ' rowid from the row above.
            InsertNewRow()
            SetCrls = True

        Catch ex As Exception
            XtraMessageBox.Show("[SetCrls]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            SetCrls = False
        End Try
    End Function

    ''' <summary>
    ''' Gives the remark column whatever width is left and lines the total boxes up under the amount
    ''' columns. With visible widths 45+300+110+50+110+110 = 725 and a grid 1000 wide, the remark
    ''' column gets 1000-725-20 = 255.
    ''' </summary>
    Private Sub SetColWidth()
        Try
            Dim Width As Integer = 0
            With FLXENTRY
                For iCol As Integer = 0 To .Cols.Count - 1
                    ' Hidden columns are skipped, so their 60-pixel widths do not reduce the
                    ' remark column.
                    If .Cols(iCol).Visible = True Then
                        If iCol <> fcols.rmk Then
                            Width += .Cols(iCol).Width
                        End If
                    End If
                Next

                .Cols(fcols.rmk).Width = FLXENTRY.Width - Width - 20

                ' Col.Left and Width place TXT_DRMT and TXT_CRMT directly beneath the DEBIT and
                ' CREDIT columns, so the totals appear as a footer row.
                TXT_DRMT.Left = .Cols(fcols.dramt).Left
                TXT_DRMT.Width = .Cols(fcols.dramt).Width

                TXT_CRMT.Left = .Cols(fcols.cramt).Left
                TXT_CRMT.Width = .Cols(fcols.cramt).Width
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColWidth]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Routes every close path (button, F9, or close after a ledger save or delete) through
    ''' CloseMe, so the connection is closed each time.
    ''' </summary>
    Private Sub xtraMultiJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub TXTDATE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTDATE.Enter
        ' Sends Home to the focused date box so the caret starts at the first character of the
        ' date.
        SendKeys.Send("{HOME}")
    End Sub

    ''' <summary>
    ''' The button's role depends on its caption. LoadJournal sets "Cancel [F9]", and then the
    ''' button abandons the loaded slip for a new entry; ClearCtrls sets the caption back to "Close
    ''' [F9]". The comparison needs the caption text to match exactly.
    ''' </summary>
    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        If BTN_CLOSE.Text = "Cancel [F9]" Then
            ClearCtrls()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Drives keyboard entry across a row. Account text is resolved to an id, DR/CR decides which
    ''' amount cell is used, amounts refresh the totals, and finishing the remark either adds an
    ''' offsetting row or moves to Save once the rows balance.
    ''' </summary>
    Private Sub FLXENTRY_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLXENTRY.AfterEdit
        Select Case e.Col
            Case fcols.account
                ' A new lister is built for each account edit on the shared connection. It
                ' receives the text typed into the cell, and only the first returned row is used.
                Dim ACLISTER As New GARRETRA.Listers.acLister(_CONN)
                Dim dtDtls As New DataTable
                Try
                    With FLXENTRY
                        dtDtls = ACLISTER.xShow(Me, .GetDataDisplay(e.Row, e.Col), ACCOUNTTYPES.All, 0, _COID, False, 0, "")
                        If Not IsNothing(dtDtls) Then
                            If dtDtls.Rows.Count > 0 Then
                                ' PARTY fills the visible cell and P_ID the hidden acid. If the
                                ' lister returns no rows, the typed text stays and acid keeps its
                                ' old value; a new row then still has no acid, and InsertNewRow
                                ' rejects it as not valid.
                                .Item(e.Row, e.Col) = dtDtls.Rows(0).Item("PARTY")
                                .Item(e.Row, fcols.acid) = Val(dtDtls.Rows(0).Item("P_ID"))
                                .Col = e.Col + 1
                            End If
                        End If
                    End With
                Catch ex As Exception
                    XtraMessageBox.Show("[Set Account]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    ' The Finally disposes the lookup table even when setting the cell fails.
                    If Not IsNothing(dtDtls) Then
                        dtDtls.Dispose()
                    End If
                    ACLISTER = Nothing
                End Try
            Case fcols.chqno
                FLXENTRY.Col = e.Col + 1
            Case fcols.drcr
                ' DR sends the cursor to the debit cell and zeroes credit; anything else goes to
                ' credit and zeroes debit. Together with BeforeEdit this keeps at most one
                ' non-zero amount per row, which SaveJournal relies on when it adds the two
                ' amounts.
                If FLXENTRY.GetDataDisplay(e.Row, fcols.drcr) = "DR" Then
                    FLXENTRY.Col = fcols.dramt
                    FLXENTRY.Item(e.Row, fcols.cramt) = 0
                Else
                    FLXENTRY.Col = fcols.cramt
                    FLXENTRY.Item(e.Row, fcols.dramt) = 0
                End If
            Case fcols.dramt, fcols.cramt
                If CheckAmountAcceptable(e.Row) = False Then
                    ' The message takes the column header from row 0, so "DEBIT" becomes "Invalid
                    ' Debit Amount." through ProperCase. The rejected cell is reset to 0 and stays
                    ' current.
                    XtraMessageBox.Show("Invalid " & StrConv(FLXENTRY.Item(0, e.Col), VbStrConv.ProperCase) & " Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    FLXENTRY.Item(e.Row, e.Col) = 0
                    FLXENTRY.Col = e.Col
                Else
                    FLXENTRY.Col = fcols.rmk
                End If

                ' Totals are recalculated after every amount edit, whether it was accepted or not.
                CalculateTotal()
            Case fcols.rmk
                ' The balance check covers only the rows that share this row's rowid. While they
                ' are unbalanced, InsertNewRow checks every row and appends an offset line.
                If IsEntryTallied(e.Row) = False Then
                    InsertNewRow()
                Else
                    BTN_SAVE.Focus()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Has two modes. With only the header row it seeds row 1. Otherwise it first checks every
    ''' existing row and stops at the first bad one with the cursor on the bad cell, and only then
    ''' may it append a balancing row.
    ''' </summary>
    Private Sub InsertNewRow()
        Dim RowID As Integer = 0
        Try
            With FLXENTRY
                If .Rows.Count <= 1 Then
                    .Row = .Rows.Add.Index

                    .Item(.Row, fcols.srno) = 1.ToString("000")
                    .Item(.Row, fcols.drcr) = "DR"
                    .Item(.Row, fcols.dramt) = 0
                    .Item(.Row, fcols.cramt) = 0

                    .Item(.Row, fcols.mac) = 1
                    .Item(.Row, fcols.vhid) = 0
                    .Item(.Row, fcols.vhno) = 0
                    .Item(.Row, fcols.rmk) = " "
                    ' The seed row's rowid equals its index, 1. Because added rows copy rowid from
                    ' the row above, a grid built by typing has one shared rowid throughout.
                    .Item(.Row, fcols.rowid) = .Row
                    .Col = fcols.account
                Else
                    ' Checks run row by row in this order: account text present, acid non-zero,
                    ' then a positive amount on the side chosen in DR/CR. A DR row with debit 0
                    ' fails even if its credit cell held a value.
                    For iRow As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(iRow, fcols.account).Trim.Length = 0 Then
                            XtraMessageBox.Show("Account should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            .Row = iRow
                            .Col = fcols.account
                            Exit Sub
                        End If
                        If Val(.GetDataDisplay(iRow, fcols.acid)) = 0 Then
                            XtraMessageBox.Show("Selected Account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            .Row = iRow
                            .Col = fcols.account
                            Exit Sub
                        End If

                        If .GetDataDisplay(iRow, fcols.drcr) = "DR" Then
                            If Val(.GetDataDisplay(iRow, fcols.dramt)) <= 0 Then
                                XtraMessageBox.Show("Invalid Debit Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                .Row = iRow
                                .Col = fcols.dramt
                                Exit Sub
                            End If
                        Else
                            If Val(.GetDataDisplay(iRow, fcols.cramt)) <= 0 Then
                                XtraMessageBox.Show("Invalid Credit Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                .Row = iRow
                                .Col = fcols.cramt
                                Exit Sub
                            End If
                        End If
                    Next

                    ' A row is added only while the entry is unbalanced. It inherits the rowid and
                    ' remark of the row above, gets mac 0, and takes the side that offsets the
                    ' balance.
                    If IsEntryTallied(.Row) = False Then
                        ' Before this line .Row is the current row; afterwards it points to the
                        ' new row, so .Row - 1 below reads the row directly above it.
                        .Row = .Rows.Add.Index

                        .Item(.Row, fcols.rowid) = .Item(.Row - 1, fcols.rowid)

                        .Item(.Row, fcols.dramt) = 0
                        .Item(.Row, fcols.cramt) = 0
                        .Item(.Row, fcols.mac) = 0
                        .Item(.Row, fcols.vhid) = 0
                        .Item(.Row, fcols.vhno) = 0
                        .Item(.Row, fcols.rmk) = .Item(.Row - 1, fcols.rmk)

                        ' GetRowBalance is total debit minus total credit, and the new row's zeros
                        ' do not change it. With DR 500 and CR 200 the balance is 300, so the new
                        ' row becomes CR 300. With DR 100 and CR 250 it is -150, so the new row
                        ' becomes DR 150.
                        If GetRowBalance(.Row) > 0 Then
                            .Item(.Row, fcols.drcr) = "CR"
                            .Item(.Row, fcols.cramt) = Math.Abs(GetRowBalance(.Row))
                        Else
                            .Item(.Row, fcols.drcr) = "DR"
                            .Item(.Row, fcols.dramt) = Math.Abs(GetRowBalance(.Row))
                        End If
                    End If

                    ' The serial number is the row index padded to three digits, so row 7 shows
                    ' "007". If no row was added, the current row gets its own index again.
                    .Item(.Row, fcols.srno) = .Row.ToString("000")
                    .Col = fcols.account
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[InsertNewRow]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function GetMainAccountRowIndex(ByVal iRowID As Integer) As Integer
        Dim iRow As Integer = 0
        Dim iCount As Integer = 0
        Try
            With FLXENTRY
                For iCount = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(iCount, fcols.rowid)) = iRowID Then
                        If Val(.GetDataDisplay(iCount, fcols.mac)) <> 0 Then
                            iRow = iCount
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetMainAccountRowIndex]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return iRow
    End Function

    Private Sub ChangeRowSettingValues(ByVal iRow As Integer)
        Dim iCount As Integer = 0
        Dim MainACDRCR As String = "DR"
        Dim RowID As Integer = FLXENTRY.Item(iRow, fcols.rowid)
        Dim MainACRow As Integer = 0

        Try
            With FLXENTRY
                MainACRow = GetMainAccountRowIndex(RowID)
                MainACDRCR = .GetDataDisplay(MainACRow, fcols.drcr)

                For iCount = 1 To .Rows.Count - 1
                    If iCount <> MainACRow Then
                        If Val(.GetDataDisplay(iCount, fcols.rowid)) = RowID Then
                            .Item(iCount, fcols.drcr) = IIf(MainACDRCR = "DR", "CR", "DR")
                            'Swapping Values to maintain Proper DR/CR&Cr/DR

                            If MainACDRCR = "DR" Then
                                .Item(iCount, fcols.cramt) = .Item(iCount, fcols.dramt)
                                .Item(iCount, fcols.dramt) = 0
                            Else
                                .Item(iCount, fcols.dramt) = .Item(iCount, fcols.cramt)
                                .Item(iCount, fcols.cramt) = 0
                            End If
                        End If
                    Else
                        If MainACDRCR = "DR" Then
                            .Item(iCount, fcols.dramt) = .Item(iCount, fcols.cramt)
                            .Item(iCount, fcols.cramt) = 0
                        Else
                            .Item(iCount, fcols.cramt) = .Item(iCount, fcols.dramt)
                            .Item(iCount, fcols.dramt) = 0
                        End If
                    End If

                Next
            End With

            CalculateTotal()

        Catch ex As Exception
            XtraMessageBox.Show("[ChangeRowSettingValues]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds up debit and credit for every row whose rowid equals iRow's and returns True only when
    ''' the difference is exactly zero. For example, DR 500 against CR 300 and CR 200 gives 500-500
    ''' = 0, which is tallied. If an exception occurs the result stays False.
    ''' </summary>
    Private Function IsEntryTallied(ByVal iRow As Integer) As Boolean
        IsEntryTallied = False
        Dim DebitAmount As Double = 0.0
        Dim CreditAmount As Double = 0.0
        Dim RowID As Integer = FLXENTRY.Item(iRow, fcols.rowid)

        Try
            With FLXENTRY
                For iCount As Integer = 1 To .Rows.Count - 1
                    If .Item(iCount, fcols.rowid) = RowID Then
                        DebitAmount += .Item(iCount, fcols.dramt)
                        CreditAmount += .Item(iCount, fcols.cramt)
                    End If
                Next

                If DebitAmount - CreditAmount = 0 Then
                    IsEntryTallied = True
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsEntryTallied]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Only rows with a non-zero acid count. An offset row that InsertNewRow just added has no
    ''' account yet, so DR 500 against an unassigned CR 500 shows 500.000 and 0.000 in red.
    ''' ValidateEntries reads these boxes, so a line affects the save check only once its account is
    ''' chosen.
    ''' </summary>
    Private Sub CalculateTotal()
        Dim TotalDR As Double = 0.0
        Dim TotalCR As Double = 0.0

        Try
            With FLXENTRY
                For iCount As Integer = 1 To .Rows.Count - 1
                    If .Item(iCount, fcols.acid) <> 0 Then
                        TotalDR += Me.FLXENTRY.Item(iCount, fcols.dramt)
                        TotalCR += Me.FLXENTRY.Item(iCount, fcols.cramt)
                    End If
                Next

                TXT_DRMT.Text = TotalDR.ToString("0.000")
                TXT_CRMT.Text = TotalCR.ToString("0.000")

                ' Red marks unequal totals and black marks equal ones; the boxes are recoloured on
                ' every call.
                If TotalDR - TotalCR <> 0 Then
                    TXT_DRMT.Properties.Appearance.ForeColor = Color.Red
                    TXT_CRMT.Properties.Appearance.ForeColor = Color.Red
                Else
                    TXT_DRMT.Properties.Appearance.ForeColor = Color.Black
                    TXT_CRMT.Properties.Appearance.ForeColor = Color.Black
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateTotal]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sums debit and credit over every data row of the grid and returns debit minus credit; a
    ''' positive result means debits are ahead. InsertNewRow uses the sign to pick the side of the
    ''' offset row.
    ''' </summary>
    Private Function GetRowBalance(ByVal iRow As Integer) As Double
        GetRowBalance = 0.0
        Dim RowID As Integer = Me.FLXENTRY.Item(iRow, fcols.rowid)
        Dim DebitAmount As Double = 0.0
        Dim CreditAmount As Double = 0.0

        Try
            With FLXENTRY
                For iCount As Integer = 1 To .Rows.Count - 1
                    DebitAmount += Me.FLXENTRY.Item(iCount, fcols.dramt)
                    CreditAmount += Me.FLXENTRY.Item(iCount, fcols.cramt)
                Next
            End With

            GetRowBalance = DebitAmount - CreditAmount
        Catch ex As Exception
            XtraMessageBox.Show("[GetRowBalance]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function CheckAmountAcceptable(ByVal iRow As Integer) As Boolean
        CheckAmountAcceptable = False
        Dim DramtB4 As Double = 0.0 'For Debit Cash
        Dim CramtB4 As Double = 0.0 'For Credit Cash
        Dim MsgText As String = ""

        Try
            CheckAmountAcceptable = True

        Catch ex As Exception
            XtraMessageBox.Show("[CheckAmountAcceptable]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Acts on the current data row only, so the header row is refused. It asks first, with No as
    ''' the default button, and recalculates the totals after removing the row. The remaining serial
    ''' numbers are left unchanged.
    ''' </summary>
    Private Sub DeleteRow()
        Try
            With FLXENTRY
                If .Row < 1 Then Exit Sub
                If XtraMessageBox.Show("Are you sure you want to delete this row?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    .Rows.Remove(.Row)
                    CalculateTotal()
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[DeleteRow]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks editing of the amount cell on the side not chosen in DR/CR: DR rows accept only debit
    ''' and CR rows only credit.
    ''' </summary>
    Private Sub FLXENTRY_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLXENTRY.BeforeEdit
        Select Case e.Col
            Case fcols.dramt
                If FLXENTRY.GetDataDisplay(e.Row, fcols.drcr) = "CR" Then
                    e.Cancel = True
                End If
            Case fcols.cramt
                If FLXENTRY.GetDataDisplay(e.Row, fcols.drcr) = "DR" Then
                    e.Cancel = True
                End If
        End Select
    End Sub

    Private Sub FLXENTRY_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FLXENTRY.KeyDown
        ' Only Shift+Delete with no Ctrl or Alt deletes a grid row.
        If e.Control = False And e.Shift = True And e.Alt = False Then
            If e.KeyCode = Keys.Delete Then
                DeleteRow()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs three checks in order and stops at the first failure: the transaction date through
    ''' _Validate, then both totals non-zero, then totals equal. The totals are the "0.000" strings
    ''' CalculateTotal wrote, so Val("1250.000") gives 1250.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        ValidateEntries = False

        Try
            If _Validate.ValidateTrasactionDate(TXTDATE.Text, _COID, _CONN, _MenuType, True, False, True) = False Then
                TXTDATE.Select()
                TXTDATE.Focus()
                Exit Function
            End If

            If Val(TXT_DRMT.Text) = 0 Or Val(TXT_CRMT.Text) = 0 Then
                XtraMessageBox.Show("Invalid amount of Debit or Credit.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            If Val(TXT_DRMT.Text) - Val(TXT_CRMT.Text) <> 0 Then
                XtraMessageBox.Show("Invalid amount of Debit or Credit.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                FLXENTRY.Select()
                ' On unequal totals the cursor moves to the account cell of the last row, where an
                ' offset line usually still needs its account.
                FLXENTRY.Row = FLXENTRY.Rows.Count - 1
                FLXENTRY.Col = fcols.account
                Exit Function
            End If

            ValidateEntries = True
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateEntries]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub BTN_PRINT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PRINT.Click
        ' TXT_VHNO.Tag holds the saved master id. After ClearCtrls it is 0, and PrintCall then
        ' returns without printing.
        PrintCall(Val(TXT_VHNO.Tag))
    End Sub

    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        If ValidateEntries() = False Then Exit Sub

        ' TXT_VHNO.Tag is passed to a ByRef parameter, so Visual Basic copies the new master id
        ' back into the Tag when SaveJournal returns. PrintCall below then prints the record just
        ' written.
        If SaveJournal(TXT_VHNO.Tag) Then
            ' When the form was opened from a ledger, a save ends the session. Otherwise the
            ' voucher is printed and the form resets for the next entry.
            If _LOADED_FRM_LEDGR Then
                XtraMessageBox.Show("Multiple Journals have been updated successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            Else
                PrintCall(Val(TXT_VHNO.Tag))
                ClearCtrls()
            End If
        End If

    End Sub

    ''' <summary>
    ''' First picks the main line, the first row with the largest amount, then writes the master.
    ''' For each grid row it writes a detail line and, for every row except the main one, a garretra
    ''' record. The first failed write stops the loop and returns False.
    ''' </summary>
    Private Function SaveJournal(ByRef TRNID As Integer) As Boolean
        SaveJournal = False

        Dim vhno As Integer = 0
        Dim DR_CR As String = "DR"
        Dim aRow As Integer = 0
        Dim MAC As Integer = 0
        Dim Amount As Double = 0.0
        Dim Remarks As String = ""
        Dim slipNo As Integer = 0
        Dim DBTID As Integer = 0

        Dim CHQNO As String = ""

        Dim MainRowIndex As Integer = 0
        ' Evaluated when declared, before the Try. MainRowIndex comes back as the grid row of the
        ' main line, and MainAcID as that row's account id.
        Dim MainAcID As Integer = GetFirstAcID(MainRowIndex)
        Dim GarretraCount As Integer = 0

        Try
            ' Disabled so a second click cannot start another save while this one runs; the
            ' Finally enables it again.
            BTN_SAVE.Enabled = False
            FLXENTRY.Focus()

            Me.Refresh()

            ' An edited slip keeps the voucher number and id LoadJournal put in TXT_VHNO. A new
            ' entry numbers itself first, because GenerateSlip fills those same boxes.
            If _EDITMODE Then
                slipNo = Val(TXT_VHNO.Tag)
                vhno = Val(TXT_VHNO.Text)
            Else
                GenerateSlip()
                slipNo = Val(TXT_VHNO.Tag)
                vhno = Val(TXT_VHNO.Text)
            End If

            With FLXENTRY
                ' The master saver receives the slip id, voucher number, slip text, menu, company,
                ' parsed date, user, the slip sequence from TXT_SLIPNO.Tag and the upper-cased
                ' remark. A result above 0 is used as the new master id.
                aRow = _DataSave.SaveJournalMaster(slipNo, vhno, TXT_SLIPNO.Text, _MenuType, _COID, Date.Parse(TXTDATE.Text), _Userid, CInt(TXT_SLIPNO.Tag), "", _CONN, 0, 0, TXT_REMARK.Text.ToUpper.Trim)

                If aRow > 0 Then
                    TRNID = aRow
                    For iCount As Integer = 1 To .Rows.Count - 1
                        ' DBTID rises 1, 2, 3 in step with iCount, so comparing it with
                        ' MainRowIndex identifies the main line.
                        DBTID = DBTID + 1

                        ' MAC here holds the row's account id from acid, not the hidden mac
                        ' column.
                        MAC = .Item(iCount, fcols.acid)
                        ' Adding the two amounts gives the line amount because one of them is
                        ' always zero for a row.
                        Amount = .Item(iCount, fcols.dramt) + .Item(iCount, fcols.cramt)
                        Remarks = .GetDataDisplay(iCount, fcols.rmk).ToUpper.Trim
                        .Item(iCount, fcols.vhno) = vhno
                        DR_CR = .Item(iCount, fcols.drcr)

                        ' The detail call passes the account pair as (main, row) for the main
                        ' line, where both values are the same id, and as (row, main) for the
                        ' others. DR is passed as "1" and CR as "0", which LoadJournal reads back
                        ' through DEBIT. For rows A DR 1000, B CR 600 and C CR 400, row 1 is main
                        ' and row 2 is saved with B, A, "0" and 600.
                        CHQNO = .GetDataDisplay(iCount, fcols.chqno)
                        'SAVE Trn_Detl
                        If (_DataSave.SaveJournaltransactions(aRow, Remarks, IIf(DBTID = MainRowIndex, MainAcID, MAC), IIf(DBTID = MainRowIndex, MAC, MainAcID), IIf(DR_CR = "DR", "1", "0"), Amount, 0, 0, 0, 0, 0, Remarks, _CONN, 0, 0, DBTID, "", 0, IIf(iCount = 1, True, False), CHQNO)) Then
                            'all good so far...
                            If DBTID <> MainRowIndex Then
                                ' With three rows and row 1 as the main line, rows 2 and 3 receive
                                ' counts 1 and 2.
                                GarretraCount = GarretraCount + 1

                                ' Only non-main lines get a garretra record. GarretraCount = 1
                                ' marks the first one written in this save.
                                If (_DataSave.SaveGARRETRA(aRow, IIf(DR_CR = "DR", False, True), _MenuType, vhno, "", _
                                       CHQNO, MainAcID, MAC, 0, 0, _
                                       0, Amount, _COID, Date.Parse(TXTDATE.Text), _
                                       0, 0, Remarks, Remarks, _Userid, _Acyear, TXT_SLIPNO.Text, _
                                       "1", _CONN, IIf(GarretraCount = 1, True, False), True, "", 2, TXT_REMARK.Text.Trim.ToUpper, 0, False)) Then
                                    'all good so far...

                                    SaveJournal = True
                                Else
                                    ' A failed garretra write stops the remaining rows and the
                                    ' method returns False.
                                    SaveJournal = False
                                    Exit For
                                End If
                            Else
                                ' The main line writes no garretra record, so its successful
                                ' detail write alone counts as success.
                                SaveJournal = True
                            End If
                        Else
                            SaveJournal = False
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            ' On an exception, 0 is written back to the caller's id and the result is False.
            TRNID = 0
            SaveJournal = False
            XtraMessageBox.Show("[SaveJournal]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            BTN_SAVE.Enabled = True
            Me.Refresh()
        End Try
    End Function

    ''' <summary>
    ''' Returns the account id of the first row whose debit plus credit equals the largest such sum,
    ''' and sets MainAcRow to that row. For amounts 600, 1000 and 400 it picks row 2. With no data
    ''' rows, Max on an empty sequence throws; the error is shown and the method returns 0.
    ''' </summary>
    Private Function GetFirstAcID(ByRef MainAcRow As Integer) As Integer
        GetFirstAcID = 0
        Dim arrList As New ArrayList
        Dim MaxValue As Double = 0.0
        Dim RowAmount As Double = 0.0

        Try
            With Me.FLXENTRY
                '' Find Maximum 
                For iCount As Integer = 1 To .Rows.Count - 1
                    MaxValue = Val(.GetDataDisplay(iCount, fcols.dramt)) + Val(.GetDataDisplay(iCount, fcols.cramt))
                    arrList.Add(MaxValue)
                Next

                '' Max value among all amount column
                '' Assign it to MaxValue variable
                MaxValue = CDbl(arrList.ToArray.Distinct.Max())

                '' go thorough all row
                For iCount As Integer = 1 To .Rows.Count - 1
                    RowAmount = Val(.GetDataDisplay(iCount, fcols.dramt)) + Val(.GetDataDisplay(iCount, fcols.cramt))

                    '' If max value is equal to row amount
                    '' this is the first transaction
                    If MaxValue = RowAmount Then
                        MainAcRow = iCount
                        ' On a tie the topmost row with the maximum amount is chosen, because the
                        ' loop returns at the first match.
                        Return CInt(.Item(iCount, fcols.acid))
                    End If
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[SaveJournal]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            arrList = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Fills the grid with one row per saved detail line of the slip in TXT_SLIPNO for this menu
    ''' and company, ordered by SrNo, and switches the form into edit mode. When nothing is found, a
    ''' message is shown and the grid keeps its current contents.
    ''' </summary>
    Private Function LoadJournal()
        LoadJournal = False
        Dim dt As New DataTable
        Dim strQuery As String = ""
        Dim slipNo As String = TXT_SLIPNO.Text
        Dim iRow As Integer = 0

        Try
            ' BOOK shows the account name followed by its code in brackets, or a single space when
            ' the left join finds no account. The slip text goes through MySqlHelper.EscapeString,
            ' while menu type and company are integers.
            strQuery = "select IFNULL(CONCAT(BOOK.AcName, ' [',BOOK.accode,']'),SPACE(1))AS BOOK," & _
                "journaltrn.*,journaltrn_trans.*, journaltrn.TrnasID AS VHID,journaltrn.VoucherNo AS VHNO " & _
                "from journaltrn left join journaltrn_trans on (journaltrn.TrnasID=journaltrn_trans.MasterTransID) " & _
                "left join accountmaster BOOK on (journaltrn_trans.MainAcID=BOOK.TrnasID) " & _
                "where (journaltrn.mnuType=" & _MenuType & ") and (journaltrn.CompanyID=" & _COID & ") " & _
                "and (journaltrn.SlipNo='" & MySqlHelper.EscapeString(slipNo) & "') order by SrNo;"

            dt = _Services.ExecuteQuery(strQuery, _CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                With FLXENTRY
                    .BeginUpdate()
                    ' Cuts the grid back to its header row before refilling it; BeginUpdate holds
                    ' off repainting until EndUpdate in the Finally.
                    .Rows.Count = 1
                    For Each dr As DataRow In dt.Rows
                        iRow = .Rows.Add.Index
                        .Item(iRow, fcols.srno) = iRow.ToString("000")
                        .Item(iRow, fcols.account) = dr.Item("BOOK")
                        .Item(iRow, fcols.acid) = dr.Item("MainAcID")
                        ' The drcr value from MACDC is overwritten just below by the DEBIT test: 1
                        ' means a DR row with the amount in the debit cell, and anything else
                        ' means CR. This mirrors the "1"/"0" that SaveJournal writes.
                        .Item(iRow, fcols.drcr) = dr.Item("MACDC")
                        .Item(iRow, fcols.chqno) = dr.Item("CHQNO")

                        If Val(dr.Item("DEBIT")) = 1 Then
                            .Item(iRow, fcols.drcr) = "DR"
                            .Item(iRow, fcols.dramt) = dr.Item("AMOUNT")
                            .Item(iRow, fcols.cramt) = 0
                        Else
                            .Item(iRow, fcols.drcr) = "CR"
                            .Item(iRow, fcols.cramt) = dr.Item("AMOUNT")
                            .Item(iRow, fcols.dramt) = 0
                        End If

                        .Item(iRow, fcols.rmk) = dr.Item("Remarks")
                        .Item(iRow, fcols.mac) = dr.Item("MAC")
                        .Item(iRow, fcols.vhid) = 0
                        .Item(iRow, fcols.vhno) = 0
                        .Item(iRow, fcols.rowid) = dr.Item("ROWID")

                        ' Every detail row rewrites these header fields, so the values from the
                        ' last row remain. TXT_VHNO.Tag receives the master id that save and print
                        ' use, and TXT_SLIPNO.Tag receives the slip sequence.
                        TXT_VHNO.Text = dr.Item("VHNO")
                        TXT_VHNO.Tag = Val(dr.Item("VHID"))
                        TXT_SLIPNO.Tag = dr.Item("SLIP")
                        ' The stored date is rewritten as dd/MM/yyyy, the format the date box uses
                        ' everywhere else.
                        TXTDATE.Text = Date.Parse(dr.Item("TRANSDATE")).ToString("dd/MM/yyyy")
                        TXT_REMARK.Text = dr.Item("RMK")

                        LoadJournal = True
                    Next
                End With

                ' Only a filled grid turns on edit mode. Totals are recalculated, delete is
                ' enabled, and the close button becomes a cancel.
                If LoadJournal = True Then
                    _EDITMODE = True

                    CalculateTotal()

                    BTN_DEL.Enabled = True
                    BTN_CLOSE.Text = "Cancel [F9]"

                    TXT_REMARK.Select()
                    TXT_REMARK.Focus()
                End If
            Else
                XtraMessageBox.Show("There is no data of Reference " & slipNo & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            LoadJournal = False
            XtraMessageBox.Show("[LoadJournal]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' EndUpdate runs in the Finally so the grid repaints even after an error.
            FLXENTRY.EndUpdate()
            dt.Dispose()
        End Try
    End Function

    Private Function GetTotalEntries() As Integer
        Dim RowCount As Integer = 0
        Try
            With FLXENTRY
                For iCount As Integer = 1 To .Rows.Count - 1
                    If (.Item(iCount, fcols.mac) = 1) Then
                        If .Item(iCount, fcols.acid) <> 0 Then
                            RowCount = RowCount + 1
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalEntries]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return RowCount
    End Function

    ''' <summary>
    ''' Numbers a new entry only. It asks for the next date-based sequence for this menu and
    ''' company, then builds the slip text from "JV", the day and month as four digits, and the
    ''' sequence padded to two digits, so sequence 4 becomes "04" and 123 stays "123".
    ''' </summary>
    Private Sub GenerateSlip()
        Dim slipNo As Integer = 0

        If _EDITMODE Then Exit Sub

        Try
            slipNo = _COMN.GenerateDateBasedSlip("journaltrn", "slip", "TransDate", TXTDATE.Text, "mnuType=" & _MenuType & " and CompanyID=" & _COID, _CONN)
            TXT_SLIPNO.Tag = slipNo
            TXT_SLIPNO.Text = "JV" & Date.Parse(TXTDATE.Text).ToString("ddMM") & slipNo.ToString("00")

            ' The next voucher number is stored as text in TXT_VHNO, and SaveJournal reads it with
            ' Val.
            TXT_VHNO.Text = _Services.GetMaxNo("journaltrn", "VoucherNo", "CompanyID=" & _COID & " and mnuType=" & _MenuType, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateSlip]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form to a blank new entry: cancel caption removed, edit mode off, delete
    ''' disabled, both tags 0 (so print does nothing), a fresh slip number, one seeded grid row and
    ''' focus on the date.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            BTN_CLOSE.Text = "Close [F9]"
            ' Must be cleared before GenerateSlip below, because GenerateSlip returns without
            ' numbering while edit mode is on.
            _EDITMODE = False
            TXT_REMARK.Text = ""

            BTN_DEL.Enabled = False
            TXT_SLIPNO.Tag = 0
            TXT_VHNO.Tag = 0

            GenerateSlip()

            FLXENTRY.Rows.Count = 1
            InsertNewRow()

            TXTDATE.Select()
            TXTDATE.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[ClearCtrls]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' F9 alone triggers the close/cancel button; Ctrl+S, Ctrl+Delete and Ctrl+P trigger save,
    ''' delete and print through PerformClick, so the same handlers run as for a mouse click.
    ''' </summary>
    Private Sub xtraMultiJournal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            Select Case e.KeyCode
                Case Keys.F9        'Close
                    BTN_CLOSE.PerformClick()
            End Select
        End If

        If e.Control = True And e.Shift = False And e.Alt = False Then
            Select Case e.KeyCode
                Case Keys.S         'Save
                    BTN_SAVE.PerformClick()
                Case Keys.Delete    'Del
                    BTN_DEL.PerformClick()
                Case Keys.P         'Print
                    BTN_PRINT.PerformClick()
            End Select
        End If
    End Sub

    Private Sub TXTDATE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTDATE.KeyPress
        ' Asc of the Enter character is 13, the same value as Keys.Enter, so Enter in the date box
        ' moves to the remark with its text selected.
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_REMARK.SelectAll()
            TXT_REMARK.Focus()
        End If
    End Sub

    Private Function IsAccountSeleted(ByVal acid As Integer) As Boolean
        IsAccountSeleted = True
        Try
            With FLXENTRY
                For iRow As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(iRow, fcols.acid)) = acid Then
                        XtraMessageBox.Show("Account already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Function
                    End If
                Next
            End With
            IsAccountSeleted = False
        Catch ex As Exception
            XtraMessageBox.Show("[IsAccountSeleted]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub TXTDATE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTDATE.Leave
        ' Leaving the date box renumbers the slip for the date now entered; in edit mode
        ' GenerateSlip leaves the numbers alone.
        GenerateSlip()
    End Sub

    Private Sub TXT_REF_NO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_SLIPNO.KeyDown
        If e.Alt = False And e.Shift = False And e.Control = False Then
            If e.KeyCode = Keys.Enter Then
                ' Enter in the slip box loads that slip for editing, replacing whatever is in the
                ' grid.
                LoadJournal()
            End If
        End If
    End Sub

    Private Sub BRN_DEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DEL.Click
        ' The delete button is enabled only after LoadJournal has found the slip. After a
        ' successful delete, a ledger-opened form closes and any other form resets to a new entry.
        If DeleteSlip() Then
            XtraMessageBox.Show("Journal slip has been deleted successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If _LOADED_FRM_LEDGR Then
                Me.Close()
            Else
                ClearCtrls()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each master id, deletes in this order: garretra, then journaltrn_trans, then journaltrn.
    ''' Each step runs only if the one before it succeeded. The result is that of the last master
    ''' processed, and it is False when the reference has no rows.
    ''' </summary>
    Private Function DeleteSlip() As Boolean
        DeleteSlip = False
        Dim SlipNo As String = TXT_SLIPNO.Text
        Dim Query As String = ""
        Dim dt As New DataTable

        Try
            If XtraMessageBox.Show("Are you sure you want to delete this Multiple Journal Slip?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                BTN_DEL.Enabled = False
                Me.Refresh()

                ' Grouping by TrnasID returns each master id of the slip once, even though the
                ' join repeats it for every detail line.
                Query = "select journaltrn.TrnasID as id from journaltrn left join journaltrn_trans on " & _
                    "(journaltrn.TrnasID=journaltrn_trans.MasterTransID) where (journaltrn.mnuType=" & _MenuType & ") and " & _
                    "(journaltrn.CompanyID=" & _COID & ") and (journaltrn.SlipNo='" & MySqlHelper.EscapeString(SlipNo) & "') " & _
                    "group by journaltrn.TrnasID ORDER BY journaltrn.TrnasID;"

                dt = _Services.ExecuteQuery(Query, _CONN).Tables(0)

                For Each dr As DataRow In dt.Rows
                    '' First Delete from GARRETRA Table
                    Query = "delete from garretra where (BillID=" & dr("id") & ") and (MenuType=" & _MenuType & ") and " & _
                        "(CompanyID=" & _COID & ") and (Slips='" & MySqlHelper.EscapeString(SlipNo) & "'); commit;"

                    ' Garretra rows are matched on the master id together with menu, company and
                    ' slip text; each statement sends its own commit.
                    If _Services.ExecuteQuery(Query, True, _CONN) Then
                        '' then delete from journaltrn_trans
                        Query = "delete from journaltrn_trans where (MasterTransID=" & dr("id") & "); commit;"
                        If _Services.ExecuteQuery(Query, True, _CONN) Then
                            ''Then delete from journaltrn
                            Query = "delete from journaltrn where (TrnasID=" & dr("id") & ") and (mnuType=" & _MenuType & ") " & _
                                "and (CompanyID=" & _COID & ") and (SlipNo='" & MySqlHelper.EscapeString(SlipNo) & "'); commit;"

                            DeleteSlip = _Services.ExecuteQuery(Query, True, _CONN)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            DeleteSlip = False
            XtraMessageBox.Show("[DeleteSlip]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Prints the journal with the given master id; an id of 0 returns at once. The print dialog
    ''' supplies preview mode, layout, copies and printer. If it is cancelled nothing is printed,
    ''' and the wait cursor is reset in the Finally on every path.
    ''' </summary>
    Private Sub PrintCall(ByVal pbillid As Integer)
        Dim dt As New DataTable

        Dim retval As Boolean = False
        Dim iPara As Integer = 0
        Dim qry As String = ""
        Try
            If pbillid = 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            Using printDialog As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.MULTIJOURNAL, "")
                printDialog.ShowMeNow(Me.MdiParent, _MenuType, _COID, _Acyear, Nothing)
                If printDialog.Cancelled = False Then
                    Dim objPreview As New Printing.frmPreview(_Services.GetDBPrefix)
                    objPreview.CompanyID = _COID
                    objPreview.PrintPreview = printDialog.PrintPreview
                    objPreview.TransactionID = pbillid
                    objPreview.NetAmount = 0
                    objPreview.ReportLayout = printDialog.ReportLayOut
                    objPreview.Copies = printDialog.Copies
                    objPreview.PrinterName = printDialog.PrinterName

                    ' Prints under the MULTIJOURNAL model as a duplicate, on the shared
                    ' connection.
                    If objPreview.Print(MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.MULTIJOURNAL, PRINTOPTION.Duplicate, _CONN, Nothing, "", 0, 0, 0, False, "btrans", False) Then

                    End If
                End If
                Me.Cursor = Cursors.Default
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            dt.Dispose()
        End Try
    End Sub

End Class
