' Loads a company's sales invoices into a FlexGrid for a date range, a set of sales menus and,
' optionally, chosen parties, and lets the user fill in transport and LR details row by row. Each
' edited cell is written straight back to billmaster, followed by the matching eway row. One
' MySqlConnection is opened in the constructor and kept in _CONN, and every query, update and
' print uses it. xShow must run before anything else, because it sets the company, year and user
' and then SetCtrls builds the grid and its combo lists. All grid access goes through the column
' indexes in _fcol. An edit flows AfterEdit → UpdateData → UpdateEwayDetails, and finishing the
' remarks cell also prints that row's invoice.
Imports MySql.Data.MySqlClient
Imports GARRETRA
Imports C1.Win.C1FlexGrid

Public Class xtraLREntry

#Region "Private Declarations"
    ''' <summary>
    ''' Grid column indexes, used by every method that reads or writes a cell. Every field is zero
    ''' until SetCtrls assigns it, so a grid access before SetCtrls would land on column 0. The
    ''' assigned order differs from the declared order: haste is column 8, between transport and LR
    ''' number.
    ''' </summary>
    Private Structure fcol
        Public srno As Integer
        Public bdt As Integer
        Public bno As Integer
        Public party As Integer
        Public broker As Integer
        Public netamt As Integer
        Public desti As Integer
        Public trnsp As Integer
        Public lrno As Integer
        Public lrdt As Integer
        Public eway As Integer
        Public recdlr As Integer
        Public caseno As Integer
        Public weight As Integer
        Public freight As Integer
        Public cases As Integer
        Public haste As Integer
        Public remarks As Integer
        Public vhno As Integer
        Public mnutype As Integer
        Public eptid As Integer
        Public id As Integer
    End Structure
    ''' <summary>
    ''' Opened in the constructor and shared by every query, update and print call; CloseMe closes
    ''' and disposes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    Private _COMN As GARRETRA.Common.comfunc
    Private _CTRLBIND As GARRETRA.Common.ControlBindings
    'Global variables
    Private _COID As Integer
    ''' <summary>
    ''' Set by xShow and passed on unchanged to the print dialog and the sales form.
    ''' </summary>
    Private _ACYEAR As String
    ''' <summary>
    ''' Set by xShow. It limits the menu list built in SetCtrls and is passed to the sales form.
    ''' </summary>
    Private _USERID As Integer
    ''' <summary>
    ''' Set by xShow and used only when opening the sales form.
    ''' </summary>
    Private _CONATURE As String
    Private _fcol As fcol
#End Region

#Region "Constructor"

    ''' <summary>
    ''' If the connection cannot be opened, the error is shown and CloseMe disposes the form, so the
    ''' IsDisposed check at the start of xShow then returns without showing anything.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        MyBase.New()
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMN = New GARRETRA.Common.comfunc
        _CTRLBIND = New GARRETRA.Common.ControlBindings
        Try
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Show the form on the screen
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, acyear As String, ByVal userid As Integer, ByVal conature As String)
        ' Guards against a form already disposed by a failed connection in the constructor.
        If Me.IsDisposed Then Return
        Me.MdiParent = parant
        Me.Text = "LR Entry"
        _COID = CompanyID
        _ACYEAR = acyear
        _USERID = userid
        _CONATURE = conature
        ' SetCtrls returns False after any exception, and the form is then closed instead of
        ' shown.
        If SetCtrls() Then
            Me.Show()
            ' Runs after Show so the party column is sized from the grid's actual on-screen width.
            SetColumnWidhth()
        Else
            CloseMe()
        End If
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Builds the filter lists, default dates and the grid layout. Returns True only if every step
    ''' completes; any exception is reported and gives False.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim _res As Boolean
        Try
            ' Open and Print stay disabled until BTN_LOAD_Click sees a successful load.
            Me.BTN_OPEN.Enabled = False
            Me.BTN_PRINT.Enabled = False
            Me.LBL_MSG.Text = " "
            _CTRLBIND.SetMenuCheckedCmbList(Me.CMB_MENU, _CONN, GARRETRA.Common.Enumerations.MENUTYPES.SALESONLY, _USERID, False, False)
            _CTRLBIND.SetAccountCheckedCmbList(Me.CMB_PARTY, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.PURCHASE_SALES, "")
            ' Existing dates are kept; only a missing or invalid value is replaced with today.
            If Not IsDate(Me.TXT_DT_FROM.Value) Then
                Me.TXT_DT_FROM.Value = Now.Date
            End If
            If Not IsDate(Me.TXT_DT_TO.Value) Then
                Me.TXT_DT_TO.Value = Now.Date
            End If
            ' TXT_DATE is the editor for both LR date columns, seeded with today's date text.
            Me.TXT_DATE.Value = Now.Date.ToString("dd/MM/yyyy")
            With _fcol
                .srno = 0
                .bdt = 1
                .bno = 2
                .party = 3
                .broker = 4
                .netamt = 5
                .desti = 6
                .trnsp = 7
                .haste = 8
                .lrno = 9
                .lrdt = 10
                .eway = 11
                .recdlr = 12
                .weight = 13
                .freight = 14
                .caseno = 15
                .cases = 16
                .remarks = 17
                .vhno = 18
                .mnutype = 19
                .eptid = 20
                .id = 21
            End With
            With Me.FLX
                _COMN.SetGridApperance(Me.FLX, SelectionModeEnum.Row, True, False, False, False)
                ' Placeholder rows for an empty form; LoadInvoices resets the count to its result
                ' size plus the header.
                .Rows.Count = 100
                .Rows.Fixed = 1
                ' Matches the 22 indexes 0 to 21 assigned above.
                .Cols.Count = 22
                .Cols.Fixed = 1
                .Cols(_fcol.srno).Caption = "SR.NO"
                .Cols(_fcol.bdt).Caption = "DATE"
                .Cols(_fcol.bno).Caption = "INVOICE"
                .Cols(_fcol.party).Caption = "PARTY"
                .Cols(_fcol.broker).Caption = "BROKER"
                .Cols(_fcol.trnsp).Caption = "TRANSPORT"
                .Cols(_fcol.haste).Caption = "HASTE"
                .Cols(_fcol.eway).Caption = "E-WAY NO"
                .Cols(_fcol.netamt).Caption = "AMOUNT"
                .Cols(_fcol.desti).Caption = "DESTINATION"
                .Cols(_fcol.lrno).Caption = "LR NO"
                .Cols(_fcol.lrdt).Caption = "LR DATE"
                .Cols(_fcol.recdlr).Caption = "RECD. DT"
                .Cols(_fcol.caseno).Caption = "CASE NO"
                .Cols(_fcol.weight).Caption = "WEIGHT"
                .Cols(_fcol.freight).Caption = "FRIEGHT"
                .Cols(_fcol.cases).Caption = "CASES"
                .Cols(_fcol.remarks).Caption = "REMARKS"
                .Cols(_fcol.vhno).Caption = "VHNO"
                .Cols(_fcol.mnutype).Caption = "MNUTYPE"
                .Cols(_fcol.eptid).Caption = "EPTID"
                .Cols(_fcol.id).Caption = "EPTID"

                .Cols(_fcol.srno).Width = 45
                .Cols(_fcol.bdt).Width = 78
                .Cols(_fcol.bno).Width = 80
                .Cols(_fcol.party).Width = 100
                .Cols(_fcol.broker).Width = 130
                .Cols(_fcol.trnsp).Width = 180
                .Cols(_fcol.eway).Width = 100
                .Cols(_fcol.netamt).Width = 80
                .Cols(_fcol.desti).Width = 120
                .Cols(_fcol.lrno).Width = 100
                .Cols(_fcol.lrdt).Width = 90
                .Cols(_fcol.recdlr).Width = 90
                .Cols(_fcol.caseno).Width = 70
                .Cols(_fcol.weight).Width = 60
                .Cols(_fcol.freight).Width = 60
                .Cols(_fcol.cases).Width = 50
                .Cols(_fcol.remarks).Width = 200
                .Cols(_fcol.haste).Width = 130
                .Cols(_fcol.vhno).Width = 10
                .Cols(_fcol.mnutype).Width = 10
                .Cols(_fcol.eptid).Width = 10

                ' Both date columns share one editor control. FLX_AfterEdit validates and
                ' reformats whatever it produces.
                .Cols(_fcol.lrdt).Editor = Me.TXT_DATE
                .Cols(_fcol.recdlr).Editor = Me.TXT_DATE
                ' Typed columns coerce input. UpdateData still reads their display text into
                ' Integer variables.
                .Cols(_fcol.weight).DataType = GetType(Integer)
                .Cols(_fcol.weight).Format = "0"
                .Cols(_fcol.freight).DataType = GetType(Integer)
                .Cols(_fcol.freight).Format = "0"
                .Cols(_fcol.netamt).DataType = GetType(Double)
                .Cols(_fcol.netamt).Format = "0.00"
                ' The hidden columns carry the keys used by UpdateData, PrintCall and
                ' BTN_OPEN_Click. SetColumnWidhth also skips them when totalling widths.
                .Cols(_fcol.vhno).Visible = False
                .Cols(_fcol.mnutype).Visible = False
                .Cols(_fcol.eptid).Visible = False
                .Cols(_fcol.id).Visible = False

                ' The grey background marks the columns that FLX_BeforeEdit refuses to edit.
                .Cols(_fcol.bdt).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcol.bno).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcol.party).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcol.broker).StyleNew.BackColor = Color.WhiteSmoke
                ' In C1FlexGrid a ComboList that starts with "|" is an editable combo, so a
                ' transporter name not in the list can be typed. UpdateData then resolves the name
                ' through GetMasterID.
                .Cols(_fcol.trnsp).StyleNew.ComboList = "|" & GenerateTrasporterList()
                ' GenerateHasteList already begins with " |", so the list offers a blank first
                ' choice to clear the haste.
                .Cols(_fcol.haste).ComboList = "|" & GenerateHasteList()
                .Cols(_fcol.netamt).StyleNew.BackColor = Color.WhiteSmoke
                ' Sets the destination ComboList itself. That list starts with a blank item rather
                ' than "|", so it is a drop-down list and not an editable combo.
                GetDestinationList()
            End With
            _Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)
            _res = True
        Catch ex As Exception
            _res = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _res
    End Function

    ''' <summary>
    ''' Gives the party column whatever width is left after all other visible columns plus 20. With
    ''' the widths from SetCtrls, the others total 1663, so a grid 1900 wide gives party 1900 − 1663
    ''' − 20 = 217. Runs on show and on every resize.
    ''' </summary>
    Private Sub SetColumnWidhth()
        Dim clswidth As Integer = 0
        Try
            With Me.FLX
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not (i = _fcol.party) Then
                            clswidth += .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(_fcol.party).Width = .Width - clswidth - 20
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetColumnWidhth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns transporter names, each followed by "|", in name order; for example "A|B|", which
    ''' SetCtrls prefixes to "|A|B|". On a query error the message is shown and whatever was built
    ''' so far, possibly "", is returned.
    ''' </summary>
    Private Function GenerateTrasporterList() As String
        Dim lst As String = ""
        Dim _SQLQuery As String = ""
        Dim _TableContactAcknowledgement As New DataTable
        Try
            _SQLQuery = "select trnsname from transportermaster order by trnsname;"
            _TableContactAcknowledgement = _COMN.GetData(_SQLQuery, _CONN, False)
            For Each drR As DataRow In _TableContactAcknowledgement.Rows
                lst &= drR("trnsname") & "|"
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateTrasporterList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The table is released in Finally, so it is freed whether or not reading the rows
            ' fails.
            If Not IsNothing(_TableContactAcknowledgement) Then _TableContactAcknowledgement.Dispose()
        End Try
        Return lst
    End Function

    Private Function GenerateHasteList() As String
        Dim lst As String = ""
        Dim _SQLQuery As String = ""
        Dim _TableContactAcknowledgement As New DataTable
        Try
            _SQLQuery = "select hastedesc from hastemaster order by hastedesc;"
            _TableContactAcknowledgement = _COMN.GetData(_SQLQuery, _CONN, False)
            ' The leading blank item lets the user pick an empty haste.
            lst &= " |"
            For Each drR As DataRow In _TableContactAcknowledgement.Rows
                lst &= drR("hastedesc") & "|"
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateHasteList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_TableContactAcknowledgement) Then _TableContactAcknowledgement.Dispose()
        End Try
        Return lst
    End Function

    ''' <summary>
    ''' Builds the destination drop-down from city names. GROUP BY collapses duplicate names into
    ''' one entry, and the list is assigned to the grid here rather than returned.
    ''' </summary>
    Private Sub GetDestinationList()
        Dim _SQLQuery As String = ""
        Dim _res As New DataTable
        Dim lst As String = ""
        Try
            _SQLQuery = "select cityname from citymaster group by cityname order by cityname;"
            _res = _COMN.GetData(_SQLQuery, _CONN, False)
            lst &= " |"
            For Each dr As DataRow In _res.Rows
                lst &= dr("cityname") & "|"
            Next
            Me.FLX.Cols(_fcol.desti).StyleNew.ComboList = lst
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetDestinationList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_res) Then _res.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Called from a failed constructor, a failed xShow and FormClosing. The connection is closed
    ''' in Finally, so it runs even if disposing the form throws. The state check leaves an already
    ''' closed connection alone, so a second call does nothing more to it.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            _CTRLBIND = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                    _CONN.Dispose()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Form Events"

    Private Sub xtraLREntry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Shortcuts: F9 closes, Ctrl+P prints, F6 opens the invoice and F5 loads. Each requires that
    ''' no other modifier is held.
    ''' </summary>
    Private Sub xtraLREntry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (Not e.Control And Not e.Shift And Not e.Alt) And e.KeyCode = Keys.F9 Then Me.BTN_CLOSE.PerformClick()
        If (e.Control And Not e.Shift And Not e.Alt) And e.KeyCode = Keys.P Then Me.BTN_PRINT.PerformClick()
        If (Not e.Control And Not e.Shift And Not e.Alt) And e.KeyCode = Keys.F6 Then Me.BTN_OPEN.PerformClick()
        If (Not e.Control And Not e.Shift And Not e.Alt) And e.KeyCode = Keys.F5 Then Me.BTN_LOAD.PerformClick()
    End Sub

    Private Sub xtraLREntry_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SetColumnWidhth()
    End Sub


    ''' <summary>
    ''' Every completed cell edit saves the whole row at once through UpdateData, then moves the
    ''' cursor on. The database therefore follows the grid cell by cell, with no separate save step.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        With Me.FLX
            Select Case e.Col
                Case _fcol.lrdt, _fcol.recdlr
                    ' A valid date is rewritten as dd/MM/yyyy before saving. An invalid one only
                    ' shows a message, so that row is neither saved nor moved past.
                    If IsDate(.GetDataDisplay(e.Row, e.Col)) Then
                        .Item(e.Row, e.Col) = Date.Parse(.GetDataDisplay(e.Row, e.Col)).ToString("dd/MM/yyyy")
                        UpdateData(e.Row)
                        ' Moves on from the date column, for example from LR date (10) to E-WAY NO
                        ' (11), or from received date (12) to WEIGHT (13).
                        .Col = e.Col + 1
                    Else
                        DevExpress.XtraEditors.XtraMessageBox.Show("Its' not a valid date.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                ' Remarks is the last editable column. Finishing it saves the row, prints that
                ' invoice, then moves to the next row's destination or, when invoice search is on,
                ' back to the invoice number box.
                Case _fcol.remarks
                    UpdateData(e.Row)
                    PrintCall(e.Row)
                    If Not Me.TS_SrchInv.IsOn Then
                        ' On the last row there is no next row, so focus goes to the close button.
                        If Not e.Row = .Rows.Count - 1 Then
                            .Row = e.Row + 1
                            .Col = _fcol.desti
                        Else
                            Me.BTN_CLOSE.Focus()
                        End If
                    Else
                        Me.TXT_INVNO.SelectAll()
                        Me.TXT_INVNO.Focus()
                    End If
                Case Else
                    ' Saves, then steps right; for example TRANSPORT (7) moves to HASTE (8), and
                    ' CASES (16) moves to REMARKS (17).
                    UpdateData(e.Row)
                    .Col = e.Col + 1
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Prints the invoice of row r using the hidden id, menu type and voucher columns. Val turns
    ''' blank text into 0, so an empty row has trid 0 and nothing happens. Cancelling the print
    ''' dialog also skips printing.
    ''' </summary>
    Private Sub PrintCall(ByVal r As Integer)
        Dim trid As Integer = CInt(Val(Me.FLX.GetDataDisplay(r, _fcol.id)))
        Dim mnutype As Integer = CInt(Val(Me.FLX.GetDataDisplay(r, _fcol.mnutype)))
        Dim vhno As Integer = CInt(Val(Me.FLX.GetDataDisplay(r, _fcol.vhno)))
        Dim billno As String = Me.FLX.GetDataDisplay(r, _fcol.bno)
        Dim netamt As Double = Val(Me.FLX.GetDataDisplay(r, _fcol.netamt))
        Try
            If trid > 0 Then
                Me.Cursor = Cursors.WaitCursor
                Using PRINT As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.NORMAL, "")
                    PRINT.ShowMeNow(Me.MdiParent, mnutype, _COID, _ACYEAR, Nothing)
                    If Not PRINT.Cancelled Then
                        Dim pprv As GARRETRA.Printing.frmPreview = New GARRETRA.Printing.frmPreview(_Services.GetDBPrefix)
                        ' Barcode text joins the ids with dashes. For example, trid 120, vhno 45,
                        ' bill "A12", menu type 3 and company 1 give "120-45-A12-3-1".
                        pprv.BarCodeValue = trid.ToString & "-" & vhno.ToString & "-" & billno & "-" & mnutype.ToString & "-" & _COID.ToString
                        pprv.CompanyID = _COID
                        pprv.PrintPreview = PRINT.PrintPreview
                        pprv.TransactionID = trid
                        pprv.NetAmount = netamt
                        pprv.ReportLayout = PRINT.ReportLayOut
                        pprv.Copies = PRINT.Copies
                        pprv.InvoiceCaption = "TAX INVOICE"
                        pprv.PrinterName = PRINT.PrinterName
                        pprv.ChallanNumbers = " "
                        ' The return value of Print is not acted on; both outcomes fall through.
                        If pprv.Print(Me.MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.NORMAL, GARRETRA.Common.Enumerations.PRINTOPTION.PRVW_NORMAL, _CONN, Nothing, "", 0, 0, 0, False, "btrans", False) Then
                        End If
                    End If
                End Using
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrintCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub TXT_DT_FROM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_DT_FROM.KeyDown, TXT_DT_TO.KeyDown
        ' Enter acts as Tab, so the user can move from date to date with Enter.
        If (Not e.Control And Not e.Shift And Not e.Alt) And e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub


    ''' <summary>
    ''' Fills the grid from billmaster and returns True only when at least one invoice was loaded.
    ''' No rows, or an error, gives False; BTN_LOAD_Click then keeps Open and Print disabled.
    ''' </summary>
    Private Function LoadInvoices() As Boolean
        Dim _res As Boolean = False
        Dim _SQLQuery As String = ""
        Dim _table As New DataTable
        Dim _filter As String = ""
        Dim indx As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.BTN_LOAD.Enabled = False
            Me.BTN_OPEN.Enabled = False
            Me.BTN_PRINT.Enabled = False
            Me.LBL_MSG.Text = "Loading..."
            Application.DoEvents()
            _filter = "(billmaster.coid=" & _COID & ") "
            ' Dates are parsed from the text boxes and written as yyyy/MM/dd for MySQL. BETWEEN
            ' includes both end days.
            _filter &= "and (billmaster.billdate between '" & Date.Parse(Me.TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(Me.TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            ' ToIdList keeps only the numeric parts of the checked-list value, so the IN list
            ' holds plain numbers.
            _filter &= "and (billmaster.MenuType in (" & ToIdList(Me.CMB_MENU.EditValue, Me.CMB_MENU.Properties.SeparatorChar) & ")) "
            ' Pending-only keeps bills whose LR number is blank after trimming.
            If Me.CHK_PENDLR.Checked Then _filter &= "and (length(trim(billmaster.lrnumber))=0) "
            ' The party filter is added only when something is checked in the party list;
            ' otherwise all parties are included.
            If CType(Me.CMB_PARTY, DevExpress.XtraEditors.TextEdit).Text.Trim.Length > 0 Then _filter &= "and (billmaster.actrnasid in (" & ToIdList(Me.CMB_PARTY.EditValue, Me.CMB_PARTY.Properties.SeparatorChar) & ")) "
            ' Left joins keep bills without a party, broker, transporter, haste or eway row, and
            ' IFNULL shows a single space for these. Bill numbers are left-padded with zeros to 20
            ' characters when sorting, so within a date "9" sorts before "10".
            _SQLQuery = "select ifnull(accountmaster.acname,space(1)) as party,billmaster.billdate as bdt,billmaster.bill as bno,billmaster.destination as desti," & _
                "ifnull(eway.eway_no,space(1)) as eway_no,ifnull(transportermaster.trnsname,space(1)) as transpo,billmaster.lrnumber as lrno," & _
                "billmaster.lrdate as lrdt,billmaster.lr_recd_dt as lrrecddt,billmaster.caseno as caseno,billmaster.weight as weigt,billmaster.freight " & _
                "as frigt,billmaster.noofcases as cases,billmaster.trnasid as id,billmaster.voucherno as vhno,billmaster.menutype as mnu_type," & _
                "billmaster.eptid,billmaster.NetAmount as netamt,ifnull(brok.acname,space(1)) as broker,ifnull(hastemaster.hastedesc,space(1)) as haste," & _
                "billmaster.remarks,billmaster.destination " & _
                "from billmaster left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) left join accountmaster brok on (brok.trnasid=billmaster.brokercode) " & _
                "left join transportermaster on (transportermaster.trnasid=billmaster.tranportrcode) left join hastemaster on (hastemaster.trnasid=billmaster.hastecode) " & _
                "left join eway on (eway.billid=billmaster.trnasid) where " & _filter & "" & _
                " order by billmaster.billdate,lpad(billmaster.bill,20,'0');"
            _table = _COMN.GetData(_SQLQuery, _CONN, False)
            With Me.FLX
                ' Setting the count to results plus the header drops rows from any earlier load.
                ' With no results, only the header row remains.
                .Rows.Count = _table.Rows.Count + 1
                ' Paired with EndUpdate in Finally, so painting resumes even after an error.
                .BeginUpdate()
                If _table.Rows.Count > 0 Then
                    For Each dRow As DataRow In _table.Rows
                        indx += 1
                        ' The serial number is zero-padded to four digits; for example, 7 becomes
                        ' "0007".
                        .Item(indx, _fcol.srno) = indx.ToString("0000")
                        .Item(indx, _fcol.bdt) = Date.Parse(dRow("BDT")).ToString("dd/MM/yyyy")
                        .Item(indx, _fcol.bno) = dRow("BNO")
                        .Item(indx, _fcol.party) = dRow("PARTY")
                        .Item(indx, _fcol.broker) = dRow("broker")
                        .Item(indx, _fcol.trnsp) = dRow("TRANSPO")
                        .Item(indx, _fcol.haste) = dRow("haste")
                        .Item(indx, _fcol.eway) = dRow("EWAY_NO")
                        .Item(indx, _fcol.netamt) = Val(dRow("netamt"))
                        .Item(indx, _fcol.desti) = dRow("destination")
                        .Item(indx, _fcol.lrno) = dRow("LRNO")
                        .Item(indx, _fcol.lrdt) = Date.Parse(dRow("LRDT")).ToString("dd/MM/yyyy")
                        ' When the stored received date equals the fixed date compared here, the
                        ' LR date is shown in its place. Saving that row later writes the LR date
                        ' into lr_recd_dt.
                        If Date.Parse(dRow("LRRECDDT")) = Date.Parse("26/05/1979") Then
                            .Item(indx, _fcol.recdlr) = Date.Parse(dRow("LRDT")).ToString("dd/MM/yyyy")
                        Else
                            .Item(indx, _fcol.recdlr) = Date.Parse(dRow("LRRECDDT")).ToString("dd/MM/yyyy")
                        End If
                        .Item(indx, _fcol.caseno) = dRow("CASENO")
                        .Item(indx, _fcol.weight) = Val(dRow("WEIGT"))
                        .Item(indx, _fcol.freight) = Val(dRow("FRIGT"))
                        .Item(indx, _fcol.cases) = dRow("CASES")
                        .Item(indx, _fcol.remarks) = dRow("remarks")
                        .Item(indx, _fcol.vhno) = dRow("VHNO")
                        .Item(indx, _fcol.mnutype) = dRow("MNU_TYPE")
                        .Item(indx, _fcol.eptid) = dRow("EPTID")
                        .Item(indx, _fcol.id) = dRow("id")
                    Next
                    ' Places the cursor on the first editable column of the first invoice.
                    .Row = 1
                    .Col = _fcol.trnsp
                    .Focus()
                    _res = True
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End With
        Catch ex As Exception
            _res = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadInvoices]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success, on no data and on errors alike, so Load is always re-enabled and
            ' the wait state cleared.
            If Not IsNothing(_table) Then _table.Dispose()
            Me.FLX.EndUpdate()
            Me.BTN_LOAD.Enabled = True
            Me.LBL_MSG.Text = " "
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
        Return _res
    End Function

    ''' <summary>
    ''' Splits the value on separator and keeps only the parts that parse as Long, joined by commas.
    ''' For example, "3, 7,x" with ',' gives "3,7", and Nothing or "" gives "".
    ''' </summary>
    Private Function ToIdList(ByVal value As Object, ByVal separator As Char) As String
        Dim ids As New List(Of String)
        For Each part As String In Convert.ToString(value).Split(separator)
            Dim n As Long
            If Long.TryParse(part.Trim, n) Then ids.Add(n.ToString)
        Next
        Return String.Join(",", ids)
    End Function

    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        ' Loading requires at least one sales menu, since the menu IN filter is always part of the
        ' query.
        If CType(Me.CMB_MENU, DevExpress.XtraEditors.TextEdit).Text.Trim.Length > 0 Then
            If LoadInvoices() Then
                Me.BTN_OPEN.Enabled = True
                Me.BTN_PRINT.Enabled = True
            Else
                Me.BTN_OPEN.Enabled = False
                Me.BTN_PRINT.Enabled = False
            End If
            Application.DoEvents()
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("Select a sales menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.CMB_MENU.Select()
            Me.CMB_MENU.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Blocks editing of the invoice columns (date, number, party, broker, amount) and sends the
    ''' cursor to TRANSPORT.
    ''' </summary>
    Private Sub FLX_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX.BeforeEdit
        Select Case e.Col
            Case _fcol.party, _fcol.bdt, _fcol.bno, _fcol.broker, _fcol.netamt
                e.Cancel = True
                Me.FLX.Col = _fcol.trnsp
        End Select
    End Sub

    ''' <summary>
    ''' Writes every editable field of row r to its billmaster record, keyed by the hidden id.
    ''' Transporter and haste names are turned into ids with GetMasterID. Dates are parsed back from
    ''' dd/MM/yyyy display text to yyyy/MM/dd. If an LR date is not a date, or weight or freight is
    ''' not a number, the parse or implicit Integer conversion throws; the Catch reports it and
    ''' nothing is written.
    ''' </summary>
    Private Sub UpdateData(ByVal r As Integer)
        Dim _SQLQuery As String = ""
        Dim trnsaid As Integer = CInt(Val(Me.FLX.GetDataDisplay(r, _fcol.id)))
        Dim lr As String = ""
        Dim recdt, lrdt, desti As String
        recdt = "" : lrdt = "" : desti = ""
        Dim cases, casesno As String
        cases = "" : casesno = ""
        Dim freight, weight As Integer
        freight = 0 : weight = 0
        Dim ewayno As String
        Dim remarks As String
        ewayno = "" : remarks = ""
        Dim transporterid As Integer = 0
        Dim hasteid As Integer = 0
        Try
            ' An id of 0 means the row holds no loaded invoice, for example a blank placeholder
            ' row.
            If trnsaid > 0 Then
                Me.Cursor = Cursors.WaitCursor
                transporterid = _COMN.GetMasterID("transportermaster", "trnsname", Me.FLX.GetDataDisplay(r, _fcol.trnsp).Trim, _CONN, True, "")
                hasteid = _COMN.GetMasterID("hastemaster", "hastedesc", Me.FLX.GetDataDisplay(r, _fcol.haste).Trim, _CONN, True, "")
                lr = Me.FLX.GetDataDisplay(r, _fcol.lrno).Trim.ToUpper
                lrdt = Date.Parse(Me.FLX.GetDataDisplay(r, _fcol.lrdt)).ToString("yyyy/MM/dd")
                casesno = Me.FLX.GetDataDisplay(r, _fcol.caseno)
                cases = Me.FLX.GetDataDisplay(r, _fcol.cases)
                weight = Me.FLX.GetDataDisplay(r, _fcol.weight)
                freight = Me.FLX.GetDataDisplay(r, _fcol.freight)
                ewayno = Me.FLX.GetDataDisplay(r, _fcol.eway).Trim
                recdt = Date.Parse(Me.FLX.GetDataDisplay(r, _fcol.recdlr)).ToString("yyyy/MM/dd")
                remarks = Me.FLX.GetDataDisplay(r, _fcol.remarks).Trim
                desti = Me.FLX.GetDataDisplay(r, _fcol.desti).Trim.ToUpper
                ' Text values go through MySqlHelper.EscapeString. Ids, numbers and the
                ' reformatted dates are concatenated as they are. The trailing commit runs in the
                ' same batch.
                _SQLQuery = "update billmaster set tranportrcode=" & transporterid &
                    ",hastecode=" & hasteid &
                    ",lrnumber='" & MySqlHelper.EscapeString(lr) &
                    "',lrdate='" & lrdt &
                    "',caseno='" & MySqlHelper.EscapeString(casesno) &
                    "',remarks='" & MySqlHelper.EscapeString(remarks) &
                    "',destination='" & MySqlHelper.EscapeString(desti) &
                    "',noofcases='" & MySqlHelper.EscapeString(cases) &
                    "',weight='" & weight &
                    "',freight='" & freight &
                    "',lr_recd_dt='" & recdt &
                    "' where (trnasid=" & trnsaid & "); commit;"
                ' The eway number is saved only after the billmaster update reports success.
                If _COMN.ExecuteQry(_SQLQuery, _CONN) Then UpdateEwayDetails(trnsaid, ewayno)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid selection of Invoice.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Stores the eway number for a bill. It updates the existing eway row if one exists for
    ''' billid, otherwise inserts one. A blank number is stored as it is.
    ''' </summary>
    Private Sub UpdateEwayDetails(ByVal billid As Integer, ByVal ewayno As String)
        Dim _SQLQuery As String = ""
        Dim _table As New DataTable
        Try
            _SQLQuery = "select * from eway where (billid=" & billid & ");"
            _table = _COMN.GetData(_SQLQuery, _CONN, False)
            If _table.Rows.Count > 0 Then
                _SQLQuery = "update eway set eway_no='" & MySqlHelper.EscapeString(ewayno) & "' where (billid=" & billid & "); commit;"
            Else
                _SQLQuery = "insert into eway (billid,eway_no) values (" & billid & ",'" & MySqlHelper.EscapeString(ewayno) & "'); commit;"
            End If
            _COMN.ExecuteQry(_SQLQuery, _CONN)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateEwayDetails]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_table) Then _table.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the current row's sales invoice for editing in the sales form, using its hidden
    ''' voucher number, menu type and eptid. Val turns blank cells into 0.
    ''' </summary>
    Private Sub BTN_OPEN_Click(sender As Object, e As EventArgs) Handles BTN_OPEN.Click
        Dim i As Integer = 0
        Dim vno As Integer = 0
        Dim mtype As Integer = 0
        Dim eptid As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            vno = CInt(Val(Me.FLX.GetDataDisplay(Me.FLX.Row, _fcol.vhno)))
            mtype = CInt(Val(Me.FLX.GetDataDisplay(Me.FLX.Row, _fcol.mnutype)))
            eptid = CInt(Val(Me.FLX.GetDataDisplay(Me.FLX.Row, _fcol.eptid)))
            Dim EDITSLS As New salesfrm(Me.MdiParent, Me._Services.GetConnectedDatabaseName, _COID, _ACYEAR, _USERID, eptid, i, _CONATURE, False)
            EDITSLS.EditMeNow(mtype, vno, True, True, "", False, "0")
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[BTN_OPEN_Click]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Prints the grid's current row; PrintCall ignores a row without an invoice id.
    ''' </summary>
    Private Sub BTN_PRINT_Click(sender As Object, e As EventArgs) Handles BTN_PRINT.Click
        PrintCall(Me.FLX.Row)
    End Sub

    ''' <summary>
    ''' Finds the first row whose bill number matches the typed text after trimming and upper-casing
    ''' both. The search starts at row 1, so r = 0 can only mean no match.
    ''' </summary>
    Private Sub SearchInvoice()
        Dim bnum As String = Me.TXT_INVNO.Text.Trim.ToUpper
        Dim r As Integer = 0
        Try
            With Me.FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, _fcol.bno).Trim.ToUpper = bnum Then
                        r = i
                        Exit For
                    End If
                Next
                If r = 0 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Invoice not found!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.TXT_INVNO.SelectAll()
                    Me.TXT_INVNO.Focus()
                Else
                    .Focus()
                    ' Moving to the matched row at TRANSPORT lets the user start filling in LR
                    ' details straight away.
                    .Row = r
                    .Col = _fcol.trnsp
                End If

            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SearchInvoice]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub TXT_INVNO_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_INVNO.KeyDown
        ' Enter in the invoice number box runs the search. AfterEdit returns focus here after
        ' remarks when invoice search is on.
        If (Not e.Control And Not e.Shift And Not e.Alt) And e.KeyCode = Keys.Enter Then
            SearchInvoice()
        End If
    End Sub

#End Region


End Class
