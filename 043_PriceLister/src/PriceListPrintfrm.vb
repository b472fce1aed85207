' Lets the user pick an account from a drop-down grid, load that account's item prices into a
' second grid and export the result to an Excel file that the shell then opens. ShowMeNow must run
' first: it stores the company id, builds the price grid's columns and fills the account lister
' through RefreshData, and shows the dialog only if that fill succeeds. Typing in the selection
' box moves the lister; SelectAccount puts the chosen account's key in the box's Tag, which
' ValidateSel checks before the Load button fetches prices. The Services fetcher is opened in the
' constructor and disposed when the form closes. Failures are shown through Exceptions and not
' passed to callers.
Option Strict On
Option Explicit On
Option Infer Off

Public Class PriceListPrintfrm
    ''' <summary>
    ''' Shows where a failure arose and its message. Every handler that calls it carries on
    ''' afterwards, so errors never reach the caller.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbNewLine & _
                      "Please contact the Software Vendor to inform about this exception." & vbNewLine & _
                      "Sorry for the inconvenience." & vbNewLine & vbNewLine _
                      & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & _
                      ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' Filled by RefreshData from the company header query; when that query returns several rows,
    ''' the last row's values remain.
    ''' </summary>
    Private coInfo As companyInfo

    Private FirstTimeLoad As Boolean = True

    ''' <summary>
    ''' Source of every data query on this form; it is disposed in the FormClosed handler.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Stays 0 until ShowMeNow sets it; it scopes the lister, header and price queries to one
    ''' company.
    ''' </summary>
    Dim iCompanyid As Integer
    Dim bckColor As Color

    ''' <summary>
    ''' Opens the fetcher on the given database. Nothing is loaded here; loading waits for
    ''' ShowMeNow.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        iCompanyid = 0
        Services = New RaldaDor.Services.Fetch(databaseName)
        bckColor = Color.Wheat
    End Sub

    ''' <summary>
    ''' The company id must be set before RefreshData runs, because every query uses it. The price
    ''' grid is built before any data arrives. ShowDialog blocks until the form closes; if loading
    ''' fails, the form is closed without being shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parentfrm As Form, ByVal mCompanyid As Integer)
        Me.Text = "Print Price List"
        iCompanyid = mCompanyid
        InitializeGrd()
        Call ShowProcess(False)
        If RefreshData() = True Then
            Me.ShowDialog(parentfrm)
        Else
            Me.Close()
        End If
    End Sub

#Region "Data Operations"
    ''' <summary>
    ''' One field per column read from the company header row: CoName, Address1, Address2, CoPAN,
    ''' CoTAN, CoPerson, CoPhone and CoAYear.
    ''' </summary>
    Private Structure companyInfo
        Dim CompanyName As String
        Dim Address1 As String
        Dim Address2 As String
        Dim PAN As String
        Dim TAN As String
        Dim Person As String
        Dim Phone As String
        Dim AYear As String
    End Structure

#End Region

#Region "Form Settings"
    ''' <summary>
    ''' Releases the fetcher, then the form itself, once the window has closed.
    ''' </summary>
    Private Sub PriceListerfrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Services.Dispose()
        MyBase.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub PriceListerfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+Q closes the form. Both operands are Boolean here, so And acts as a logical and.
        If e.Control And e.KeyCode = Keys.Q Then
            Me.Close()
        End If
    End Sub
#End Region

    Private Sub PriceListerfrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Function RefreshData() As Boolean
        ' The result comes only from SetAccountLister. If the header query then throws, the
        ' message is shown but a True result stands.
        RefreshData = False
        Try
            Cursor = Cursors.WaitCursor
            RefreshData = SetAccountLister(Services.GetACLister_AgentC(True, iCompanyid, Nothing))
            'Load Header
            Dim R As DataRow
            ' The id is passed as a string. A DBNull in any column makes CStr throw, which lands
            ' in the Catch.
            For Each R In Services.GetCompanyForRepHeader(CStr(iCompanyid)).Rows
                coInfo.CompanyName = CStr(R.Item("CoName"))
                coInfo.Address1 = CStr(R.Item("Address1"))
                coInfo.Address2 = CStr(R.Item("Address2"))
                coInfo.PAN = CStr(R.Item("CoPAN"))
                coInfo.TAN = CStr(R.Item("CoTAN"))
                coInfo.Person = CStr(R.Item("CoPerson"))
                coInfo.Phone = CStr(R.Item("CoPhone"))
                coInfo.AYear = CStr(R.Item("CoAYear"))
            Next
        Catch ex As Exception
            Call Exceptions(ex.Message, "RefreshData")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Binds the account table to the lister, sizes three columns by screen width, hides the key
    ''' and detail columns, and then sizes the panel to fit the visible columns. Widths of 1000 to
    ''' 1023 fall into the Else branch, which uses the same widths as 1024 to 1099. If only Account,
    ''' Codes and GroupAddress stayed visible at 900 px, the panel would be 190+60+174+22 = 446 px
    ''' wide.
    ''' </summary>
    Private Function SetAccountLister(ByVal dtbleAccounts As DataTable) As Boolean
        SetAccountLister = False
        Dim sWidth As Integer = My.Computer.Screen.Bounds.Width
        Dim clearWidth As Integer
        Try
            With flx_AccList
                .DataSource = dtbleAccounts
                ' Redraw stays off while many columns change, so the grid does not repaint after
                ' each change.
                .Redraw = False
                .Rows.Fixed = 1
                .Cols.Fixed = 0
                If sWidth >= 800 And sWidth < 1000 Then
                    .Cols("Account").Width = 190
                    .Cols("Codes").Width = 60
                    .Cols("GroupAddress").Width = 174
                ElseIf sWidth >= 1024 And sWidth < 1100 Then
                    .Cols("Account").Width = 250
                    .Cols("Codes").Width = 60
                    .Cols("GroupAddress").Width = 270
                Else
                    .Cols("Account").Width = 250
                    .Cols("Codes").Width = 60
                    .Cols("GroupAddress").Width = 270
                End If

                ' Hidden columns stay in the bound table. SelectAccount still reads TrnasID and
                ' GroupAddress from them.
                .Cols("TrnasID").Visible = False
                .Cols("coid_agncy").Visible = False
                .Cols("GrpID").Visible = False
                .Cols("brokerName").Visible = False
                .Cols("transporter").Visible = False
                .Cols("Dhara").Visible = False
                .Cols("Term").Visible = False
                .Cols("items").Visible = False
                .Cols("City").Visible = False
                .Cols("State").Visible = False
                .Cols("PartyGroup").Visible = False
                .Redraw = True
                Dim K As Integer
                For K = 0 To .Cols.Count - 1
                    If .Cols(K).Visible Then
                        clearWidth += .Cols(K).Width
                    End If
                Next
                pnl_acLst.Width = clearWidth + 22
                ' The lister never takes focus. All navigation goes through txt_Selection's
                ' KeyDown, which moves the current row.
                .Enabled = False
            End With
            SetAccountLister = True
        Catch ex As Exception
            Exceptions(ex.Message, "SetAccountLister")
        End Try
    End Function

#Region "Form Design"

    ''' <summary>
    ''' Resets the bar to 0 through iMaxVal and shows or hides the progress panel. DoEvents lets the
    ''' panel paint before the caller's long work starts.
    ''' </summary>
    Private Sub ShowProcess(ByVal mShow As Boolean, Optional ByVal iMaxVal As Integer = 0, Optional ByVal sProText As String = "")
        proBar.Value = 0
        proBar.Minimum = 0
        proBar.Maximum = iMaxVal
        pnl_Process.Visible = mShow
        lbl_Process.Text = sProText
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds one fixed header row and five named columns. LoadAccounts writes cells by these
    ''' names, so renaming a column here breaks it. Price and Discount % are typed as Double and
    ''' shown with three decimals.
    ''' </summary>
    Private Sub InitializeGrd()
        With flx_Entry
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Count = 5
            .Cols.Fixed = 0
            .Rows.MinSize = 22
            .Cols(0).Name = "SrNo"
            .Cols(1).Name = "Particulr"
            .Cols(2).Name = "Descriptn"
            .Cols(3).Name = "Price"
            .Cols(4).Name = "DisPer"
            .Item(0, "SrNo") = "Sr.No"
            .Item(0, "Particulr") = "Item/Quality"
            .Item(0, "Descriptn") = "Description"
            .Item(0, "Price") = "Price"
            .Item(0, "DisPer") = "Discount %"

            .Cols("SrNo").Width = 40
            .Cols("Particulr").Width = 220
            .Cols("Descriptn").Width = 298
            .Cols("Price").Width = 78
            .Cols("DisPer").Width = 78
            .Cols("Price").DataType = GetType(Double)
            .Cols("DisPer").DataType = GetType(Double)
            .Cols("Price").Format = "0.000"
            .Cols("DisPer").Format = "0.000"
        End With
        FirstTimeLoad = False
    End Sub

#End Region


#Region "Button Events"

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ' The button keeps the font it is given (under Mono it paints with it), so it is not disposed.
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Dim newFont As New Font("tahoma", CSng(8.0), FontStyle.Bold)
        Try
            btn.ForeColor = Color.Red
            btn.Font = newFont
        Catch ex As Exception
            Call Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        End Try
    End Sub

    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Dim newFont As New Font("tahoma", CSng(8.0), FontStyle.Regular)
        Try
            btn.ForeColor = Color.Black
            btn.Font = newFont
        Catch ex As Exception
            Call Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        End Try
    End Sub

    ''' <summary>
    ''' Handles focus for the Close, Load and Print buttons: a focused button turns red and bold,
    ''' and the Leave handler restores it.
    ''' </summary>
    Private Sub btn_Save_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
btn_Close.Enter, btn_Load.Enter, _
        btn_Print.Enter
        ChangeBtnColorOnEnter(CType(sender, Button))
    End Sub

    Private Sub btn_Save_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        btn_Close.Leave, btn_Load.Leave, btn_Print.Leave
        ChangeBtnColorOnLeave(CType(sender, Button))
    End Sub

#End Region

#Region "Account Selection/Load"
    Private Sub txt_Selection_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Selection.Enter
        ' The lister grid sits in pnl_acLst, so its Visible is False while the panel is hidden;
        ' that makes this test show the panel only when it is not already shown.
        If Not flx_AccList.Visible Then ShowAccountLister(True)
    End Sub

    Private Sub ShowAccountLister(ByVal mShow As Boolean)
        Try
            If mShow Then
                ' The panel is half the price grid's height and drops 3 px below the selection
                ' box, indented 4 px.
                pnl_acLst.Height = CInt(Me.flx_Entry.Height / 2)
                pnl_acLst.Top = txt_Selection.Top + txt_Selection.Height + 3
                pnl_acLst.Left = txt_Selection.Left + 4
                pnl_acLst.Visible = mShow
                pnl_acLst.BringToFront()
            Else
                pnl_acLst.Visible = mShow
                pnl_acLst.SendToBack()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowAccountLister")
        End Try
    End Sub

    Private Sub txt_Selection_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Selection.KeyDown
        ' Up and Down keep the current row between 1 and the last row, because row 0 is the fixed
        ' header. Handled stops the text box caret from moving. Enter picks the current account
        ' when there is text or the lister is showing; with empty text and a hidden lister, it
        ' only opens the lister.
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                If flx_AccList.Row > 1 Then flx_AccList.Row -= 1
            Case Keys.Down
                e.Handled = True
                If flx_AccList.Row < flx_AccList.Rows.Count - 1 Then flx_AccList.Row += 1
            Case Keys.Enter
                If flx_AccList.Row > 0 Then
                    If txt_Selection.Text.Trim.Length > 0 Or flx_AccList.Visible Then
                        SelectAccount()
                    ElseIf txt_Selection.Text.Trim.Length = 0 Or Not flx_AccList.Visible Then
                        e.Handled = True
                        ShowAccountLister(True)
                    Else
                        e.Handled = True
                    End If
                End If
            ' PageDown and PageUp jump the lister's current column to the last or the first
            ' column.
            Case Keys.PageDown
                e.Handled = True
                flx_AccList.Col = flx_AccList.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True
                flx_AccList.Col = 0
            Case Keys.Escape
                ShowAccountLister(False)
        End Select
    End Sub

    Private Sub SelectAccount()
        ' The row is captured first because setting the text below fires TextChanged, which can
        ' move the lister's current row. The text is set before Tag because TextChanged resets Tag
        ' to 0. The Tab moves focus on, and the Leave handler then hides the lister.
        Dim iRow As Integer = flx_AccList.Row
        Try
            txt_Selection.Text = CStr(flx_AccList.Item(iRow, "Account"))
            txt_Selection.Tag = flx_AccList.Item(iRow, "TrnasID")
            gpbox_filters.Tag = flx_AccList.Item(iRow, "GroupAddress").ToString.Trim
            ShowAccountLister(False)
            SendKeys.Send("{TAB}")
        Catch ex As Exception
            Exceptions(ex.Message, "SelectCustomers")
        End Try
    End Sub

    Private Sub txt_Selection_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Selection.Leave
        ShowAccountLister(False)
    End Sub

    Private Sub txt_Selection_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Selection.TextChanged
        ' Any change of the text drops the picked account's key; SelectAccount sets it again
        ' after setting the text.
        txt_Selection.Tag = 0
        ' Each typed change searches column 0 from row 1, without case or full match and with
        ' wrap. If nothing matches, the last character is removed, which fires this handler again
        ' with the shorter text. For example, if "Ab" matches but "Abx" does not, the box falls
        ' back to "Ab". A single unmatched character empties the box, and the search stops.
        If txt_Selection.Text.Trim.Length > 0 Then
            If Not flx_AccList.Visible Then ShowAccountLister(True)
            flx_AccList.Row = flx_AccList.FindRow(txt_Selection.Text, 1, 0, False, False, True)
            If flx_AccList.Row < 0 Then
                txt_Selection.Text = Microsoft.VisualBasic.Mid(txt_Selection.Text, 1, txt_Selection.Text.Length - 1)
                txt_Selection.SelectionStart = txt_Selection.Text.Length
            End If
        End If
    End Sub

    ''' <summary>
    ''' When mLoad is True, only a non-empty text and a non-zero key are needed. When it is False,
    ''' at least one price row below the header is also required. Each failure shows a message,
    ''' focuses the box and returns False.
    ''' </summary>
    Private Function ValidateSel(Optional ByVal mLoad As Boolean = True) As Boolean
        ValidateSel = False
        Try
            If txt_Selection.Text.Trim.Length = 0 Then
                MessageBox.Show("Invalid Account reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_Selection.Focus()
                Exit Function
            End If

            ' Tag is filled only by SelectAccount and is set to 0 by each change of the text, so
            ' typed text alone, or text changed after a pick, gives 0.
            If Val(txt_Selection.Tag) = 0 Then
                MessageBox.Show("Selection mismatch. Account key is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_Selection.Focus()
                Exit Function
            End If
            If Not mLoad Then
                ValidateSel = False
                If flx_Entry.Rows.Count <= 1 Then
                    MessageBox.Show("There is nothing to Print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txt_Selection.Focus()
                    Exit Function
                End If
                ValidateSel = True
            Else
                Return True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ValidateSel")
        End Try
    End Function

    Private Sub btn_Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Load.Click
        ' The filters and Print button are disabled during the load because LoadAccounts runs
        ' DoEvents, which would otherwise let them be clicked again mid-load. The key fetched is
        ' the one SelectAccount stored in Tag.
        If ValidateSel() Then
            gpbox_filters.Enabled = False
            btn_Print.Enabled = False
            LoadAccounts(Services.GetAccountPriceLists(CInt(txt_Selection.Tag), iCompanyid, Nothing))
            gpbox_filters.Enabled = True
            btn_Print.Enabled = True
        End If
    End Sub

    Private Sub LoadAccounts(ByVal dtble As DataTable)
        Try
            Dim iRow As Integer
            ' The bar's maximum is the row count. With zero rows the loop never runs, so the
            ' percentage below never divides by zero.
            ShowProcess(True, dtble.Rows.Count, "Loading Price Lists..")
            With flx_Entry
                .Redraw = False
                ' Setting the count to 1 drops any rows from a previous load and keeps the header.
                .Rows.Count = 1
                Dim R As DataRow
                For Each R In dtble.Rows
                    iRow = .Rows.Add.Index
                    ' The serial number is the grid row index, so row 7 shows "0007".
                    .Item(iRow, "SrNo") = Format(iRow, "0000")
                    .Item(iRow, "Particulr") = R.Item("ItemName")
                    .Item(iRow, "Descriptn") = R.Item("ItemDesc").ToString.Trim
                    .Item(iRow, "Price") = R.Item("Rates")
                    .Item(iRow, "DisPer") = R.Item("dis_perc")
                    proBar.Value += 1
                    ' For example, with 4 rows, after the third row the label shows 3 / 4 × 100 =
                    ' 75 %.
                    lbl_Process.Text = "Loading Accounts... " & Format(proBar.Value / proBar.Maximum * 100, "0") & " %"
                    Application.DoEvents()
                Next
                .Redraw = True
                .Focus()
                btn_Print.Focus()
            End With
            btn_Print.Enabled = True
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAccounts")
        Finally
            ' The progress panel is hidden even when loading fails partway.
            ShowProcess(False)
        End Try
    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        ' Saves the grid, header row included, as ItemPriceList.xls in the application folder,
        ' then opens it with the program the shell links to that file type. Dispose frees only
        ' this Process object; the opened program keeps running.
        If WriteData() = True Then
            flx_Entry.SaveExcel(My.Application.Info.DirectoryPath & "\ItemPriceList.xls", "Item Price List", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim myprocess As New Process()
            myprocess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\ItemPriceList.xls"
            myprocess.StartInfo.Verb = "Open"
            myprocess.StartInfo.CreateNoWindow = False
            myprocess.Start()
            myprocess.Dispose()

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns True unless its block throws, and resets the cursor to the default in every case.
    ''' </summary>
    Private Function WriteData() As Boolean
        WriteData = True
        Try

        Catch ex As Exception
            Exceptions(ex.Message, "WriteData")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function


End Class
