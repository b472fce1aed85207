' Provides a yarn production entry form. Each voucher is a set of grid rows, and each row holds a
' party, a danier item, a shade, a shade number, a chease value, a net weight and a machine. The
' constructor opens one MySQL connection that every query, lister and printer in the form shares,
' and xShow must run after it to lay out the grid, number a new voucher and fill the drop-down
' lists. Rows are typed into FLX, with lookups that store hidden ids beside the shown names. Save
' replaces every row of the voucher inside a transaction, Enter in the voucher box reloads a saved
' voucher, and Preview renders it on the second tab page.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Public Class xtraProduction
    ''' <summary>
    ''' The one connection opened in the constructor; each query below passes it explicitly, and
    ''' CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    Private _COMMN As comfunc
    Private _DATASAVE As DataSaver
    Private _COMPANYID As Integer
    Private _USERID As Integer
    Private _Printer As GARRETRA.Printer.Printer
    Private _MNUTYPE As Integer
    ''' <summary>
    ''' Holds the grid column index of each field, so that code addresses cells by name; every field
    ''' is 0 until Settings assigns the positions.
    ''' </summary>
    Private Structure FCOL
        Public srno, party, danier, shade, shadeno, chease, netwt, machine, partyid As Integer
        Public danierid, colorid, transid As Integer
    End Structure
    Private _FCOL As FCOL

    ''' <summary>
    ''' If the connection cannot open, CloseMe disposes the form here, and xShow then returns at
    ''' once through its IsDisposed check.
    ''' </summary>
    Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        _MNUTYPE = 88888
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMMN = New comfunc
        _DATASAVE = New DataSaver
        _CONN = New MySqlConnection(_Services.GetConnectionString())
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Call CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: Settings must come first because it assigns the column indexes and column
    ''' count that the other helpers use. SetColWidth runs after Show so that it measures the grid
    ''' at its displayed width. If Settings fails, the form closes without loading anything.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer)
        If Me.IsDisposed Then Exit Sub
        Me.MdiParent = parant
        Me.Text = "Production Entry (Yarn)"
        _COMPANYID = CompanyID
        _USERID = UserID

        BTN_DELETE.Enabled = False
        If Settings() Then
            Call GenerateVoucher()
            Call InsertNewRow()
            Call LoadDanier()
            Call LoadColour()
            Call LoadMachines()
            Me.Show()
            Call SetColWidth()
            TXT_VOUCHER.Focus()
            TXT_VOUCHER.Select()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the whole layout was applied; an exception shows a message and
    ''' returns False, and xShow then closes the form.
    ''' </summary>
    Private Function Settings() As Boolean
        Settings = False
        Try
            ' The date box starts at today's date.
            TXT_DT.Value = Now.Date.ToString("dd/MM/yyyy")
            TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            ' With tab headers hidden, the user can switch pages only through Preview (to page 1)
            ' and Back (to page 0).
            TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

            With _FCOL
                .srno = 0
                .party = 1
                .danier = 2
                .shade = 3
                .shadeno = 4
                .chease = 5
                .netwt = 6
                .machine = 7
                .partyid = 8
                .danierid = 9
                .colorid = 10
                .transid = 11
            End With

            With FLX
                ' Starts with the header row only, and makes SR NO the single fixed column;
                ' InsertNewRow adds the first data row.
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Fixed = 1 : .Cols.Count = 12
                .Cols(_FCOL.srno).Caption = "SR NO"
                .Cols(_FCOL.party).Caption = "PARTY"
                .Cols(_FCOL.danier).Caption = "DANIER"
                .Cols(_FCOL.shade).Caption = "SHADE"
                .Cols(_FCOL.shadeno).Caption = "SHADE NO"
                .Cols(_FCOL.chease).Caption = "CHEASE"
                .Cols(_FCOL.netwt).Caption = "NET WEIGHT"
                .Cols(_FCOL.machine).Caption = "MACHINE"
                .Cols(_FCOL.partyid).Caption = "PARTYID"
                .Cols(_FCOL.danierid).Caption = "ITEMID"
                .Cols(_FCOL.colorid).Caption = "COLORID"
                .Cols(_FCOL.transid).Caption = "TRANSID"

                .Cols(_FCOL.chease).DataType = GetType(Double)
                .Cols(_FCOL.chease).Format = "0.000"
                .Cols(_FCOL.netwt).DataType = GetType(Double)
                .Cols(_FCOL.netwt).Format = "0.000"

                .Cols(_FCOL.srno).Width = 45
                ' PARTY starts at width 0 because SetColWidth later gives it all the width left
                ' over.
                .Cols(_FCOL.party).Width = 0
                .Cols(_FCOL.danier).Width = 200
                .Cols(_FCOL.shade).Width = 110
                .Cols(_FCOL.shadeno).Width = 100
                .Cols(_FCOL.chease).Width = 80
                .Cols(_FCOL.netwt).Width = 100
                .Cols(_FCOL.machine).Width = 120

                ' The four id columns are hidden; they hold the keys that Save writes and that
                ' ValidateEntry checks.
                .Cols(_FCOL.partyid).Visible = False
                .Cols(_FCOL.danierid).Visible = False
                .Cols(_FCOL.colorid).Visible = False
                .Cols(_FCOL.transid).Visible = False

                .Cols(_FCOL.shadeno).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End With

            Settings = True
        Catch ex As Exception
            Settings = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[Settings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Makes PARTY fill the remaining width: grid width minus every other visible column, minus 20.
    ''' With the default widths 45+200+110+100+80+100+120 = 755 and a grid 1000 wide, PARTY becomes
    ''' 225. Hidden columns are not counted.
    ''' </summary>
    Private Sub SetColWidth()
        Dim OtherCells As Integer = 0
        Try
            With FLX
                For iCols As Integer = 0 To .Cols.Count - 1
                    If .Cols(iCols).Visible Then
                        If Not iCols = _FCOL.party Then OtherCells = OtherCells + .Cols(iCols).Width
                    End If
                Next

                .Cols(_FCOL.party).Width = (.Width - OtherCells) - 20

            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetColWidth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the value from GetMaxNo for yarnproduction.VOUCHER within this company as the voucher
    ''' number; on an error the box keeps its previous text.
    ''' </summary>
    Private Sub GenerateVoucher()
        Dim _MxVoucher As Integer = 0
        Try
            _MxVoucher = _Services.GetMaxNo("yarnproduction", "VOUCHER", _
                                            "COMPANYID=" & _COMPANYID & "", _
                                            _CONN)
            TXT_VOUCHER.Text = _MxVoucher
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateVoucher]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs both from the constructor when the connection fails and from FormClosing. The
    ''' connection is closed in Finally, so it is closed even if disposing throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing : _Printer = Nothing : _COMMN = Nothing : _DATASAVE = Nothing
            Me.Dispose(True) : GC.SuppressFinalize(Me)
        Catch ex As Exception '5 TerminationException: An object is being garbage collected.
        Finally
            If Not IsNothing(_CONN) Then If Not _CONN.State = ConnectionState.Closed Then _CONN.Close()
        End Try
    End Sub

    Private Sub xtraProduction_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each shortcut fires only with its exact modifiers: F9 and Escape with none; S, P, W and
    ''' Delete with Control alone.
    ''' </summary>
    Private Sub xtraProduction_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.P Then BTN_PRINT.PerformClick()
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.W Then BTN_PREVIEW.PerformClick()
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Delete Then BTN_DELETE.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then BTN_BACK.PerformClick()

    End Sub

    ''' <summary>
    ''' Page 1 is the preview page; Back returns to the entry page and does nothing when that page
    ''' is already shown.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        If TAB_CTRL.SelectedTabPageIndex = 1 Then
            TAB_CTRL.SelectedTabPageIndex = 0
            BTN_PREVIEW.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs only from the entry page. It prints the voucher in the box with the layout selected in
    ''' CMB_LAYOUT, and after a successful preview it stores that layout as the default for this
    ''' form type and company before showing page 1.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, Common.Enumerations.PRINTMODEL.YARN_PROD_REPORT, 0, 0, _COMPANYID)
            _Printer.ReportEmailBody = " "
            _Printer.ReportEmailSubject = "Production Report"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamTitle = ""
            _Printer.ReportParamPeriod = ""
            _Printer.ReportParamSelectedCompanies = _COMPANYID
            _Printer.ReportParamWhere = " where (yarnproduction.`VOUCHER`=" & Val(TXT_VOUCHER.Text) & ") "
            If _Printer.ReportPrint(Me.MdiParent, Common.Enumerations.PrintMethod.Preview, GARRETRA_PREVIEW, True, 1) Then
                Call _COMMN.SetDefaultPrintFormat(_MNUTYPE, _COMPANYID, CMB_LAYOUT.Text, _CONN, "", -1)
                TAB_CTRL.SelectedTabPageIndex = 1
                GARRETRA_PREVIEW.Select() : GARRETRA_PREVIEW.Focus()
            End If
            _Printer = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Enter in the date box moves focus into the grid.
    ''' </summary>
    Private Sub TXT_DT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            FLX.Select() : FLX.Focus()
        End If
    End Sub

    Private Sub xtraProduction_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Call SetColWidth()
    End Sub

    ''' <summary>
    ''' Adds a row and puts the cursor in its PARTY cell. When only the header exists, the first row
    ''' is added with no check. Otherwise the current row must pass ValidateEntry. The new row then
    ''' copies party, party id and machine from the row above, so consecutive entries for the same
    ''' party need no re-entry. When validation fails, no row is added and the cursor stays on the
    ''' current row. New rows start with net weight 0.000 and transid 0. SR NO is always renumbered
    ''' at the end.
    ''' </summary>
    Private Sub InsertNewRow()
        Dim NewRow As Integer = 0
        Try
            With FLX
                If .Rows.Count = 1 Then
                    NewRow = .Rows.Add.Index
                    .Item(NewRow, _FCOL.netwt) = "0.000"
                    .Item(NewRow, _FCOL.transid) = "0"
                Else
                    NewRow = .Row
                    If ValidateEntry(.Row) Then
                        NewRow = .Rows.Add.Index
                        .Item(NewRow, _FCOL.party) = .GetDataDisplay(NewRow - 1, _FCOL.party)
                        .Item(NewRow, _FCOL.partyid) = .GetDataDisplay(NewRow - 1, _FCOL.partyid)
                        .Item(NewRow, _FCOL.machine) = .GetDataDisplay(NewRow - 1, _FCOL.machine)
                        .Item(NewRow, _FCOL.netwt) = "0.000"
                        .Item(NewRow, _FCOL.transid) = "0"
                    End If
                End If
                .Row = NewRow
                .Col = _FCOL.party
                .Focus()
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[InsertNewRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Call GenerateSrNo()
        End Try
    End Sub

    ''' <summary>
    ''' A row is valid when party id, danier id and net weight are all above zero; Val turns empty
    ''' or non-numeric text into 0, so blank cells fail. Returns False on an exception.
    ''' </summary>
    Private Function ValidateEntry(ByVal iRow As Integer) As Boolean
        ValidateEntry = False
        Try
            With FLX
                If Val(.GetDataDisplay(iRow, _FCOL.partyid)) > 0 And Val(.GetDataDisplay(iRow, _FCOL.danierid)) > 0 And Val(.GetDataDisplay(iRow, _FCOL.netwt)) > 0 Then
                    ValidateEntry = True
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("Invalid entries, please check Party,Danier and Net Weight !", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateEntry]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub LoadMachines()
        Dim sqlStr As String = "select MACHINE from yarnproduction group by MACHINE order by MACHINE;"
        Dim TBLE As New DataTable, dstr As String = "|"
        Try
            FLX.Cols(_FCOL.machine).StyleNew.ComboList = "MACHINE 01|MACHINE 02|MACHINE 03|MACHINE 04|MACHINE 05|MACHINE 06|MACHINE 07|MACHINE 08|MACHINE 09|MACHINE 10"
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadMachines]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            TBLE.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The list starts with a "|". In C1FlexGrid a leading pipe makes the combo editable, so a
    ''' danier can be typed as well as picked. Blank entries are included too.
    ''' </summary>
    Private Sub LoadDanier()
        Dim sqlStr As String = "select ITEMNAME from itemmaster group by ITEMNAME order by ITEMNAME;"
        Dim TBLE As New DataTable, dstr As String = "|"
        Try
            FLX.Cols(_FCOL.danier).StyleNew.ComboList = ""
            TBLE = _Services.ExecuteQuery(sqlStr, _CONN).Tables(0)
            For Each r As DataRow In TBLE.Rows
                dstr = dstr & r("ITEMNAME").ToString & "|"
            Next
            FLX.Cols(_FCOL.danier).StyleNew.ComboList = dstr
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadDanier]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            TBLE.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the danier list, this one has no leading "|", so the shade can only be picked from
    ''' the list.
    ''' </summary>
    Private Sub LoadColour()
        Dim sqlStr As String = "select color from colormst group by color order by color;"
        Dim TBLE As New DataTable, dstr As String = ""
        Try
            FLX.Cols(_FCOL.shade).StyleNew.ComboList = ""
            TBLE = _Services.ExecuteQuery(sqlStr, _CONN).Tables(0)
            For Each r As DataRow In TBLE.Rows
                dstr = dstr & r("color").ToString & "|"
            Next
            FLX.Cols(_FCOL.shade).StyleNew.ComboList = dstr
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadColour]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            TBLE.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' After an edit, moves the cursor one column right. For danier and shade it first stores the
    ''' looked-up id in the matching hidden column. A net weight of zero or less keeps the cursor in
    ''' place with a warning. After the machine cell, the last row calls InsertNewRow, which
    ''' validates it; any other row moves to the next row's PARTY cell.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX.AfterEdit
        With FLX
            Select Case e.Col
                Case _FCOL.danier
                    .Item(e.Row, _FCOL.danierid) = GetDanierID(.GetDataDisplay(e.Row, e.Col))
                    .Col = e.Col + 1
                Case _FCOL.shade
                    .Item(e.Row, _FCOL.colorid) = GetColourID(.GetDataDisplay(e.Row, e.Col))
                    .Col = e.Col + 1
                Case _FCOL.shadeno
                    .Col = e.Col + 1
                Case _FCOL.chease
                    .Col = e.Col + 1
                Case _FCOL.netwt
                    If Val(.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("Net Weight is not valid. ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        .Col = e.Col + 1
                    End If
                Case _FCOL.machine
                    If e.Row = .Rows.Count - 1 Then
                        Call InsertNewRow()
                    Else
                        .Row = e.Row + 1
                        .Col = _FCOL.party
                    End If
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Only the PARTY column reacts. A letter key opens the account lister seeded with that letter.
    ''' Enter or Space opens it seeded with the cell's current text. A chosen account fills the row
    ''' and moves to DANIER. The key is marked handled so it is not typed into the cell.
    ''' </summary>
    Private Sub flx_KeyPress(sender As Object, e As KeyPressEventArgs) Handles FLX.KeyPress
        Dim _lis As GARRETRA.Listers.acLister = Nothing

        Try
            With FLX
                Select Case .Col

                    Case _FCOL.party
                        _lis = New GARRETRA.Listers.acLister(_CONN)

                        ' The character is upper-cased first, so "a" and "A" both fall in 65 to
                        ' 90.
                        Select Case Asc(e.KeyChar.ToString.ToUpper)
                            Case 65 To 90 ' ASCII A to Z key press
                                e.Handled = True
                                Dim oTBL As DataTable
                                oTBL = _lis.xShow(Me.MdiParent, e.KeyChar, Common.Enumerations.ACCOUNTTYPES.NONE, 0, _COMPANYID, True, 0, "")
                                If Not IsNothing(oTBL) Then
                                    Call SetPartyData(.Row, oTBL)
                                    .Col = _FCOL.danier
                                End If
                                _lis.Dispose()
                            Case Keys.Enter, Keys.Space '32 to 13 ASCII for Enter and Space key pres
                                e.Handled = True 'fill the complete list on same text
                                Dim oTBL As DataTable
                                oTBL = _lis.xShow(Me.MdiParent, FLX.GetDataDisplay(.Row, .Col), Common.Enumerations.ACCOUNTTYPES.NONE, 0, _COMPANYID, True, 0, "")
                                If Not IsNothing(oTBL) Then
                                    Call SetPartyData(.Row, oTBL)
                                    .Col = _FCOL.danier
                                End If
                                _lis.Dispose()
                        End Select

                End Select
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Activate Lister]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_lis) Then _lis.Dispose()
            ' Renumbers SR NO after every key press in the grid.
            Call GenerateSrNo()
        End Try
    End Sub

    ''' <summary>
    ''' Only the first row of the lister result is used, taking the shown name from PARTY and the id
    ''' from P_ID.
    ''' </summary>
    Private Sub SetPartyData(ByVal mrow As Integer, ByVal dTBle As DataTable)
        Try
            With FLX
                .Item(mrow, _FCOL.party) = dTBle.Rows(0).Item("PARTY")
                .Item(mrow, _FCOL.partyid) = dTBle.Rows(0).Item("P_ID")
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetPartyData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes 1-based, three-digit row numbers, so row 7 shows "007". It runs after each row
    ''' change, keeping the numbering consecutive.
    ''' </summary>
    Private Sub GenerateSrNo()
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    .Item(i, _FCOL.srno) = i.ToString("000")
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateSrNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The name is escaped before it goes into the condition, and Nothing is treated as an empty
    ''' string. The result becomes the row's item id; on an exception it stays 0, and ValidateEntry
    ''' then rejects the row.
    ''' </summary>
    Private Function GetDanierID(ByVal pDanier As String) As Integer
        GetDanierID = 0
        Dim StrSql As String = ""
        Try
            GetDanierID = _Services.EntryExist("itemmaster", "ITEMNAME='" & MySqlHelper.EscapeString(If(pDanier, "")) & "'", _CONN, False)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetDanierID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetDanierID, against colormst.color. A failed lookup leaves 0, which Save
    ''' still writes as the colour id because shade is not required.
    ''' </summary>
    Private Function GetColourID(ByVal pShade As String) As Integer
        GetColourID = 0
        Dim StrSql As String = ""
        Try
            GetColourID = _Services.EntryExist("colormst", "color='" & MySqlHelper.EscapeString(If(pShade, "")) & "'", _CONN, False)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetColourID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        Dim _IsDataSave As Boolean = True
        ' The delete and the row saves run in one transaction, committed only when every row
        ' saved; leaving the Using without the commit rolls it back, also on an exception.
        Using trn As MySqlTransaction = _CONN.BeginTransaction
        With FLX
            ' Replaces rather than updates: every stored row of this voucher and company is
            ' deleted, and then the grid rows are inserted again.
            If _Services.ExecuteQuery("delete from yarnproduction where (VOUCHER=" & Val(TXT_VOUCHER.Text) & ") and (COMPANYID=" & _COMPANYID & ");", True, _CONN) Then
                For i As Integer = 1 To .Rows.Count - 1
                    ' Rows that fail the same three checks as ValidateEntry, such as a trailing
                    ' blank row, are skipped without a message.
                    If Val(.GetDataDisplay(i, _FCOL.partyid)) > 0 And Val(.GetDataDisplay(i, _FCOL.danierid)) > 0 And Val(.GetDataDisplay(i, _FCOL.netwt)) > 0 Then
                        ' SR NO is read back from its "000" display text, so "007" is saved as 7.
                        ' The loop stops at the first row that SaveProductionMaster rejects. Rows
                        ' already written are rolled back, and the success prompt is skipped.
                        If Not _DATASAVE.SaveProductionMaster(Val(.GetDataDisplay(i, _FCOL.transid)), DateTime.Parse(TXT_DT.Text), Val(TXT_VOUCHER.Text), Val(.GetDataDisplay(i, _FCOL.srno)), .GetDataDisplay(i, _FCOL.shadeno), Val(.GetDataDisplay(i, _FCOL.netwt)), .GetDataDisplay(i, _FCOL.machine), Val(.GetDataDisplay(i, _FCOL.partyid)), Val(.GetDataDisplay(i, _FCOL.danierid)), Val(.GetDataDisplay(i, _FCOL.colorid)), _COMPANYID, Val(.GetDataDisplay(i, _FCOL.chease)), _CONN) Then
                            _IsDataSave = False
                            Exit For
                        End If
                    End If
                Next
                If _IsDataSave Then
                    ' On Yes, the form starts a new voucher with a fresh number and one blank row;
                    ' on No, it closes.
                    trn.Commit()
                    If DevExpress.XtraEditors.XtraMessageBox.Show("Data have been saved successfully. Do you have more entries?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        BTN_DELETE.Enabled = False
                        Call GenerateVoucher() : .Rows.Count = 1 : Call InsertNewRow()
                        TXT_DT.Focus()
                    Else
                        Me.Close()
                    End If
                End If
            End If
        End With
        End Using
    End Sub

    ''' <summary>
    ''' Fills the grid from the stored rows of the typed voucher for this company. Left joins with
    ''' SPACE(1) fallbacks keep a row even when its party, item or colour record is missing, showing
    ''' a blank name. The party is shown as "name [code]". Rows come back in TRNASID order and SR NO
    ''' is renumbered from 1 in that order. The stored TRNASID goes into the hidden transid column,
    ''' and Save passes it back.
    ''' </summary>
    Private Sub LoadVoucher()
        Dim sqlStr As String = ""
        Dim TBLE As New DataTable
        Dim iSno As Integer = 0
        Try
            sqlStr = "SELECT `yarnproduction`.TRNASID,`yarnproduction`.EDATE,`yarnproduction`.VOUCHER, `yarnproduction`.SRNO,IFNULL(`colormst`.color,SPACE(1)) AS SHADE,`yarnproduction`.SHADENO,`yarnproduction`.NETWT,`yarnproduction`.MACHINE,`yarnproduction`.PARTYID,`yarnproduction`.DANIERID,yarnproduction.CHEASE, `yarnproduction`.COLORID,IFNULL(`itemmaster`.ITEMNAME,SPACE(1)) AS DANIER,ifnull(CONCAT(`accountmaster`.AcName,' [' ,accountmaster.accode,']'),SPACE(1)) AS PARTY FROM `yarnproduction` LEFT JOIN `accountmaster` ON (`yarnproduction`.PARTYID = `accountmaster`.TrnasID) LEFT JOIN `itemmaster` ON (`yarnproduction`.DANIERID = `itemmaster`.TRNASID) LEFT JOIN `colormst` ON (`yarnproduction`.COLORID = `colormst`.TrnasID) WHERE (yarnproduction.COMPANYID=" & _COMPANYID & ") and (`yarnproduction`.VOUCHER = " & Val(TXT_VOUCHER.Text) & ") ORDER BY yarnproduction.`TRNASID`;"
            TBLE = _Services.ExecuteQuery(sqlStr, _CONN).Tables(0)
            If TBLE.Rows.Count > 0 Then
                With FLX
                    ' The grid is resized to the header plus the loaded rows, which replaces any
                    ' rows being edited. If nothing is found while a loaded voucher is shown, the
                    ' grid is reset to one blank row and Delete is disabled.
                    .Rows.Count = TBLE.Rows.Count + 1 : .BeginUpdate()
                    For Each r As DataRow In TBLE.Rows
                        iSno = iSno + 1
                        .Item(iSno, _FCOL.srno) = iSno.ToString("000")
                        .Item(iSno, _FCOL.party) = r.Item("PARTY")
                        .Item(iSno, _FCOL.danier) = r.Item("DANIER")
                        .Item(iSno, _FCOL.shade) = r.Item("SHADE")
                        .Item(iSno, _FCOL.shadeno) = r.Item("SHADENO") : .Item(iSno, _FCOL.chease) = Val(r.Item("CHEASE")).ToString("0.000")
                        .Item(iSno, _FCOL.netwt) = Val(r.Item("NETWT")).ToString("0.000") : .Item(iSno, _FCOL.machine) = r.Item("MACHINE")
                        .Item(iSno, _FCOL.partyid) = Val(r.Item("PARTYID")) : .Item(iSno, _FCOL.danierid) = Val(r.Item("DANIERID"))
                        .Item(iSno, _FCOL.colorid) = Val(r.Item("COLORID")) : .Item(iSno, _FCOL.transid) = Val(r.Item("TRNASID"))
                    Next
                    ' Delete is enabled only while a stored voucher is loaded.
                    BTN_DELETE.Enabled = True : .EndUpdate()
                End With
            ElseIf BTN_DELETE.Enabled Then
                BTN_DELETE.Enabled = False : FLX.Rows.Count = 1 : Call InsertNewRow()
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadVoucher]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            TBLE.Dispose()
        End Try

    End Sub

    Private Sub TXT_VOUCHER_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_VOUCHER.KeyDown

    End Sub

    ''' <summary>
    ''' The confirm box defaults to No. After the delete, the form moves to a new voucher number
    ''' with one blank row.
    ''' </summary>
    Private Sub BTN_DELETE_Click(sender As Object, e As EventArgs) Handles BTN_DELETE.Click
        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete this voucher?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If _Services.ExecuteQuery("delete from yarnproduction where (VOUCHER=" & Val(TXT_VOUCHER.Text) & ") and (COMPANYID=" & _COMPANYID & "); commit;", True, _CONN) Then Call GenerateVoucher() : FLX.Rows.Count = 1 : Call InsertNewRow() : TXT_DT.Focus()
        End If
    End Sub

    Private Sub TXT_VOUCHER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_VOUCHER.KeyPress
        ' Enter in the voucher box loads that voucher and then moves focus to the date.
        If Asc(e.KeyChar) = Keys.Return Then Call LoadVoucher() : TXT_DT.Focus()
    End Sub

    Private Sub BTN_PRINT_Click(sender As Object, e As EventArgs) Handles BTN_PRINT.Click

    End Sub

End Class
