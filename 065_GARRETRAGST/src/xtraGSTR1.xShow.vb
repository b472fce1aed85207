' Sets up a GSTR-1 GST return form inside an MDI parent. The constructor resolves the template and
' report paths, builds the helper objects and opens a MySQL connection from the Fetch service's
' connection string. xShow then stores the company and accounting year and runs SetCtrls before
' showing the form. SetCtrls prepares the combos, disables the action buttons and lays out a
' 13-column grid that sets bill-level tax amounts beside HSN-level amounts. SetColumnWidth
' stretches the menu column into the remaining space, and keyboard shortcuts map to buttons
' according to the active tab page. CloseMe and the FormClosing handler both drop the helper
' references and dispose the connection.
Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Validators
Imports GARRETRA.Common
Imports RaldaDor.Services
Imports GARRETRA.Printer
Imports DevExpress.Spreadsheet
Imports DevExpress.SpreadsheetSource
Imports DevExpress.XtraSpreadsheet
Imports C1.Win.C1FlexGrid

Partial Public Class xtraGSTR1
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Full path of the xlsx workbook template, fixed under the application's Reports folder by the
    ''' constructor.
    ''' </summary>
    Private GSTR1Template As String = ""
    ''' <summary>
    ''' Accounting year handed in by xShow and kept for the rest of the form's work.
    ''' </summary>
    Private _acyear As String = ""

    ''' <summary>
    ''' If opening the connection fails, the error is shown and CloseMe disposes the form inside the
    ''' constructor, so the caller receives an already disposed instance.
    ''' </summary>
    Public Sub New(database As String)

        ' This call is required by the designer.
        InitializeComponent()

        GSTR1Template = My.Application.Info.DirectoryPath & "\Reports\gstr1_tmplte\gstr1_tmplte.xlsx"

        ' SetCtrls creates this folder if it does not exist yet.
        _ReportPath = My.Application.Info.DirectoryPath & "\Reports\GSTR1SUM"
        _Services = New Fetch(database)
        _COMON = New comfunc
        _CTRLBIND = New ControlBindings
        _VALIDATOR = New verify
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()

        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Call CloseMe()
        End Try

    End Sub
    ''' <summary>
    ''' MdiParent, company and year are assigned before SetCtrls, which passes _CompanyID to
    ''' SetCompanyCmbList. SetColumnWidth runs only after Show, using the grid's width at that
    ''' point. If SetCtrls fails, the form is disposed without ever being shown.
    ''' </summary>
    Public Sub xShow(ByVal parent As Form, CompanyID As Integer, acyear As String)

        MdiParent = parent
        Me.Text = "GST Return - GSTR-1 [v2.1]"
        _CompanyID = CompanyID
        _acyear = acyear
        If SetCtrls() = True Then
            Show()
            Call SetColumnWidth()
        Else
            CloseMe()
        End If

    End Sub


    ''' <summary>
    ''' Disposes the form directly instead of calling Close. Any exception from the release steps is
    ''' swallowed, and the Finally block still disposes the connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMON = Nothing
            _CTRLBIND = Nothing
            _VALIDATOR = Nothing

            xlStyleNormal = Nothing
            xlStyleDouble = Nothing
            xlStyleDate = Nothing


            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then _CONN.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Every close path, whether the button or the window itself, releases the references and the connection here; the form is disposed once the close completes.
    ''' </summary>
    Private Sub xtraGSTR1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        _Services = Nothing
        _COMON = Nothing
        _CTRLBIND = Nothing
        _VALIDATOR = Nothing

        xlStyleNormal = Nothing
        xlStyleDouble = Nothing
        xlStyleDate = Nothing

        If Not IsNothing(_CONN) Then _CONN.Dispose()

    End Sub

    ''' <summary>
    ''' Returns True only when every step completes. Any exception shows a message tagged SetCtrls
    ''' and leaves the result False, which makes xShow dispose the form.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        SetCtrls = False
        Try
            If System.IO.Directory.Exists(_ReportPath) = False Then
                System.IO.Directory.CreateDirectory(_ReportPath)
            End If

            Me.PBAR_CTRL.EditValue = 0

            Me.TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            Me.TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False


            Me.CMB_HSNSUM.SelectedIndex = 1

            _CTRLBIND.SetMonthNameCheckedCombo(Me.CMB_MONTHS, False, False)
            _CTRLBIND.SetCompanyCmbList(Me.CMB_COMPANY, _CONN, _CompanyID, "")

            ' The lock, export and summary buttons all start disabled.
            Me.BTN_LOCK_DATA.Enabled = False
            Me.BTN_EXP_GSTR1.Enabled = False
            Me.BTN_SUMARY.Enabled = False

            TXT_MSG.Text = " "
            ' Maps each column role to its grid index from 0 to 12, matching Cols.Count = 13.
            ' Column 0, the serial number, is the single fixed column.
            With _fcols
                .srno = 0
                .vhno = 1
                .bno = 2
                .menu = 3
                .btaxamt = 4
                .bigst = 5
                .bcgst = 6
                .bsgst = 7
                .brtaxamt = 8
                .brigst = 9
                .brcgst = 10
                .brsgst = 11
                .diff = 12
            End With



            With Me.FLX
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 13
                .Cols.Fixed = 1
                ' The header row is taller and word-wrapped, so two-line captions such as "HSN
                ' TAXABLE AMT" fit.
                .Rows(0).Height = 45
                .Rows(0).StyleNew.WordWrap = True
                .Cols(_fcols.srno).Caption = "SR NO"
                .Cols(_fcols.vhno).Caption = "VOUCHER"
                .Cols(_fcols.bno).Caption = "BILL"
                .Cols(_fcols.menu).Caption = "MENU"
                .Cols(_fcols.btaxamt).Caption = "BILL TAXABLE AMT"
                .Cols(_fcols.bigst).Caption = "BILL IGST"
                .Cols(_fcols.bcgst).Caption = "BILL CGST"
                .Cols(_fcols.bsgst).Caption = "BILL SGST"
                .Cols(_fcols.brtaxamt).Caption = "HSN TAXABLE AMT"
                .Cols(_fcols.brigst).Caption = "HSN IGST"
                .Cols(_fcols.brcgst).Caption = "HSN CGST"
                .Cols(_fcols.brsgst).Caption = "HSN SGST"
                .Cols(_fcols.diff).Caption = "(-)"
                .Cols(_fcols.srno).Width = 45
                .Cols(_fcols.vhno).Width = 80
                .Cols(_fcols.bno).Width = 80
                ' This width is overwritten by SetColumnWidth once the form is shown.
                .Cols(_fcols.menu).Width = 10
                .Cols(_fcols.btaxamt).Width = 80
                .Cols(_fcols.bigst).Width = 80
                .Cols(_fcols.bcgst).Width = 80
                .Cols(_fcols.bsgst).Width = 80
                .Cols(_fcols.brtaxamt).Width = 80
                .Cols(_fcols.brigst).Width = 80
                .Cols(_fcols.brcgst).Width = 80
                .Cols(_fcols.brsgst).Width = 80
                .Cols(_fcols.diff).Width = 80
                ' Only the difference column is typed Double and formatted to two decimals.
                .Cols(_fcols.diff).DataType = GetType(System.Double)
                .Cols(_fcols.diff).Format = "0.00"


                .Cols(_fcols.bno).StyleNew.TextAlign = TextAlignEnum.LeftCenter

            End With
            _Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)

            SetCtrls = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Function

    ''' <summary>
    ''' Sums the widths of all visible columns except menu, then gives menu the rest less 20.
    ''' Example: 45 + 11 × 80 = 925 for the other twelve columns, so a 1200-wide grid yields 1200 −
    ''' 925 − 20 = 255. Hidden columns are left out of the sum.
    ''' </summary>
    Private Sub SetColumnWidth()
        Dim twidth As Integer = 0
        Try
            With FLX
                For col As Integer = 0 To .Cols.Count - 1
                    If .Cols(col).Visible = True Then
                        If col <> _fcols.menu Then
                            twidth = twidth + .Cols(col).Width
                        End If
                    End If
                Next

                .Cols(_fcols.menu).Width = .Width - twidth - 20

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColumnWidth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub


    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shortcuts apply only when no other modifier is held. On the first tab page, F5 runs summary,
    ''' F6 runs export, F9 closes and Ctrl+L locks. On the second page, Escape goes back.
    ''' </summary>
    Private Sub xtraGSTR1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If Me.TAB_CTRL.SelectedTabPageIndex = 0 Then
            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F5 Then
                Me.BTN_SUMARY.PerformClick()
            End If
            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F9 Then
                Me.BTN_CLOSE.PerformClick()
            End If
            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F6 Then
                Me.BTN_EXP_GSTR1.PerformClick()
            End If
            If e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.L Then
                Me.BTN_LOCK_DATA.PerformClick()
            End If
        End If

        If Me.TAB_CTRL.SelectedTabPageIndex = 1 Then
            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Escape Then
                Me.BTN_BACK.PerformClick()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Returns "For MONTH Of " followed by the months combo's text, which is empty when nothing is
    ''' checked. On an exception it returns an empty string after showing the error.
    ''' </summary>
    Private Function GetPeriod() As String
        GetPeriod = ""
        Try
            GetPeriod = "For MONTH Of " & Me.CMB_MONTHS.Text

        Catch ex As Exception
            GetPeriod = ""
            XtraMessageBox.Show("[GetPeriod]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Function

    ''' <summary>
    ''' Returns to the first tab page and puts focus on the months combo, so a new period can be
    ''' chosen.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click

        Me.TAB_CTRL.SelectedTabPageIndex = 0
        Me.CMB_MONTHS.Select()

    End Sub

    Private Sub BTN_EXP_GSTR1_Click(sender As Object, e As EventArgs) Handles BTN_EXP_GSTR1.Click
        Dim gexcel As Boolean = False

        ' The grid is cut back to its header row before validation, so it stays empty even when
        ' ValidateFilters rejects the filters.
        Me.FLX.Rows.Count = 1

        If ValidateFilters() = True Then

            GenerateExcel()

        End If


    End Sub

End Class
