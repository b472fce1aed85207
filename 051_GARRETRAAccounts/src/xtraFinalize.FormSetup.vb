' Sets up an administrator-only screen that shows a company's trading account, profit and loss
' account and balance sheet in three grids sharing one 14-column, two-sided layout. ShowMeNow is
' the entry point: it checks the master password and then admin rights, stores the company and
' period, and builds the grids through InitializeGrd. After that it shows the form and sizes the
' trading grid with AdjColWidths. SetComapnyHead and SetReportHead put three frozen title rows at
' the top of a grid. CloseMe is the single teardown path, reached from the cancel button, from
' form closing and from a failed check, and it disposes the connection as its last step.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Partial Public Class xtraFinalize
    Inherits DevExpress.XtraEditors.XtraForm

''' <summary>
''' Me.CONN is read here but not assigned, so it must already be set before this call; COMPANY_ID is
''' only assigned after both access checks pass.
''' </summary>
Public Sub ShowMeNow(ByVal parent As Form, ByVal coid As Integer, ByVal userd As Integer, ByVal acyear As String)
        Me.MdiParent = parent
        Me.USER_ID = userd
        Using comm As New GARRETRA.Common.comfunc
            If comm.IsMasterPasswordSet(Me.CONN) = True Then
                Using FM As New GARRETRA.Common.xtramstpass
                    ' A False result from the password prompt ends the method here, and the rest
                    ' of setup never runs.
                    If FM.xShow(Me.MdiParent, Me.CONN) = False Then

                        ' CloseMe disposes the form and its connection, so Exit Sub is required to
                        ' stop any later line from touching disposed objects.
                        CloseMe() : Exit Sub
                    End If
                End Using
            End If
        End Using

        Using AdMin As New GARRETRA.Users.Privileges
            If AdMin.IsThisAdmin(Me.USER_ID, Me.CONN) = False Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Only Administrators can access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                CloseMe() : Exit Sub
            End If
        End Using

        Me.Text = "Finalize Account"
        Me.COMPANY_ID = coid
        Me.AC_YEAR = acyear
        ' The date boxes start at the company's stored period start and end; SetReportHead later
        ' compares TXT_TO_DATE's text to build the period caption.
        Me.TXT_FOM_DT.EditValue = Me.validator.GetCompanyPediodStart(Me.COMPANY_ID, Me.CONN)
        Me.TXT_TO_DATE.EditValue = Me.validator.GetCompanyPediodEnd(Me.COMPANY_ID, Me.CONN)
        Me.PIC_TRAD.Image = Nothing : Me.PIC_PL.Image = Nothing : Me.PIC_BS.Image = Nothing
        ' A single space as NullText keeps the empty picture editors blank instead of showing the
        ' editor's default null caption.
        Me.PIC_TRAD.Properties.NullText = " " : Me.PIC_PL.Properties.NullText = " " : Me.PIC_BS.Properties.NullText = " "
        ' Finalize and print start disabled, and no code shown here enables them again.
        Me.BTN_FINAL.Enabled = False
        Me.BTN_PRINT.Enabled = False

        ' Builds a numeric format with one zero per decimal place: if the company uses 2 decimals,
        ' Space(2) becomes "00" and the format is "0.00".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(COMPANY_ID, CONN)), " ", "0")

        ' InitializeGrd loads layouts for COMPANY_ID, so it has to run after the company is
        ' assigned.
        Call Me.InitializeGrd()
        Me.LoadFinalCodes()
        Me.IsAccountFinazlied()

        Me.ctrlBind.SetCompanyCheckedCmbList(Me.CMB_COMPANY, Me.COMPANY_ID, Me.CONN, Me.USER_ID, "")
        ' The trading grid is sized after Show, using the tab page's current size; the other two
        ' grids are not resized here.
        Me.Show()

        Me.flx_TRD.Left = 1
        Me.flx_TRD.Top = 1
        Me.flx_TRD.Width = Me.tp_trading.Width - Me.flx_TRD.Left - 2
        Me.flx_TRD.Height = Me.tp_trading.Height - 2

        Call Me.AdjColWidths(Me.flx_TRD)
        Me.BTN_PRINT.Tag = 1
        Me.TXT_FOM_DT.Select()
    End Sub
    ''' <summary>
    ''' Hides the tab headers so tabs can only be switched from code, defines the column map,
    ''' configures flx_TRD, and copies that setup to flx_BS and flx_PL.
    ''' </summary>
    Private Sub InitializeGrd()
        Try

            Me.TABCTRL_MAIN.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            Me.TABCTRL_MAIN.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            Me.TABCTRL_DATA.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            Me.TABCTRL_DATA.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False

            ' Columns 0–4 form the left side of the statement and 6–10 the right side, with column
            ' 5 as a narrow spacer; columns 11–13 hold party ids and a row-type marker.
            With Me.grdcols
                .acgrp1 = 0
                .acgrp1_header = 1
                .particular1 = 2
                .amount1 = 3
                .schedule1 = 4
                .blank = 5
                .acgrp2 = 6
                .acgrp2_header = 7
                .particular2 = 8
                .amount2 = 9
                .schedule2 = 10
                .drpartyid = 11
                .crpartyid = 12
                .type = 13
            End With

            With Me.flx_TRD
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                ' The column count must stay above the highest index in grdcols (13), and the grid
                ' starts with no rows so the header rows become rows 0–2.
                .Rows.Count = 0 : .Rows.Fixed = 0 : .Cols.Count = 14 : .Cols.Fixed = 0
                .Cols(Me.grdcols.acgrp1).Caption = "ACGROUP1"
                .Cols(Me.grdcols.acgrp1_header).Caption = "ACGROUP1_SCH"
                .Cols(Me.grdcols.particular1).Caption = "DESCRIPTION"
                .Cols(Me.grdcols.amount1).Caption = "AMOUNT"
                .Cols(Me.grdcols.schedule1).Caption = "SCHEDULE1"
                .Cols(Me.grdcols.blank).Caption = ""
                .Cols(Me.grdcols.acgrp2).Caption = "ACGROUP2"
                .Cols(Me.grdcols.acgrp2_header).Caption = "ACGROUP2_SCH"
                .Cols(Me.grdcols.particular2).Caption = "DESCRIPTION"
                .Cols(Me.grdcols.amount2).Caption = "AMOUNT"
                .Cols(Me.grdcols.schedule2).Caption = "SCHEDULE2"
                .Cols(Me.grdcols.drpartyid).Caption = "DRID"
                .Cols(Me.grdcols.crpartyid).Caption = "CRID"
                .Cols(Me.grdcols.type).Caption = "TYPE"

                .Cols(Me.grdcols.acgrp1).Width = 100
                .Cols(Me.grdcols.particular1).Width = 100
                .Cols(Me.grdcols.amount1).Width = 130
                .Cols(Me.grdcols.blank).Width = 5
                .Cols(Me.grdcols.acgrp2).Width = 100
                .Cols(Me.grdcols.particular2).Width = 100
                .Cols(Me.grdcols.amount2).Width = 130

                ' Only the two description columns, the two amount columns and the spacer remain
                ' visible.
                .Cols(Me.grdcols.drpartyid).Visible = False
                .Cols(Me.grdcols.crpartyid).Visible = False
                .Cols(Me.grdcols.type).Visible = False
                .Cols(Me.grdcols.acgrp1).Visible = False
                .Cols(Me.grdcols.acgrp2).Visible = False
                .Cols(Me.grdcols.acgrp1_header).Visible = False
                .Cols(Me.grdcols.acgrp2_header).Visible = False
                .Cols(Me.grdcols.schedule1).Visible = False
                .Cols(Me.grdcols.schedule2).Visible = False
            End With
            With Me.flx_BS
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                ' These copy flx_TRD's counts after it has been emptied, so both grids also start
                ' with 0 rows and 14 columns.
                .Rows.Count = Me.flx_TRD.Rows.Count : .Rows.Fixed = Me.flx_TRD.Rows.Fixed
                .Cols.Count = Me.flx_TRD.Cols.Count : .Cols.Fixed = Me.flx_TRD.Cols.Fixed
            End With

            With Me.flx_PL
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Rows.Count = Me.flx_TRD.Rows.Count : .Rows.Fixed = Me.flx_TRD.Rows.Fixed
                .Cols.Count = Me.flx_TRD.Cols.Count : .Cols.Fixed = Me.flx_TRD.Cols.Fixed
            End With

            ' Any width, caption or visibility change made to flx_TRD above this loop carries over
            ' to the balance sheet and P&L grids.
            For i As Integer = 0 To Me.flx_TRD.Cols.Count - 1
                Me.flx_BS.Cols(i).Width = Me.flx_TRD.Cols(i).Width
                Me.flx_BS.Cols(i).Caption = Me.flx_TRD.Cols(i).Caption
                Me.flx_BS.Cols(i).Visible = Me.flx_TRD.Cols(i).Visible

                Me.flx_PL.Cols(i).Width = Me.flx_TRD.Cols(i).Width
                Me.flx_PL.Cols(i).Caption = Me.flx_TRD.Cols(i).Caption
                Me.flx_PL.Cols(i).Visible = Me.flx_TRD.Cols(i).Visible
            Next


            Call Me.common.LoadRepxLayouts(Me.CMB_TRD_LAYOUT, Nothing, Enumerations.PRINTMODEL.TRADINGAC, 31031, Me.COMPANY_ID, Me.CONN, PRINTOPTION.NONE)
            Call Me.common.LoadRepxLayouts(Me.CMB_PL_LAYOUT, Nothing, Enumerations.PRINTMODEL.PROFITLOSAC, 31032, Me.COMPANY_ID, Me.CONN, PRINTOPTION.NONE)
            Call Me.common.LoadRepxLayouts(Me.CMB_BS_LAYOUT, Nothing, Enumerations.PRINTMODEL.BALANCE_SHEET, 31033, Me.COMPANY_ID, Me.CONN, PRINTOPTION.NONE)
            ' The default print format is a semicolon-separated string, and only its first field
            ' becomes the combo text.
            Me.CMB_TRD_LAYOUT.Text = common.GetDefaultPrintFormat(31031, 0, Me.CONN).Split(";")(0)
            Me.CMB_PL_LAYOUT.Text = common.GetDefaultPrintFormat(31032, 0, Me.CONN).Split(";")(0)
            Me.CMB_BS_LAYOUT.Text = common.GetDefaultPrintFormat(31033, 0, Me.CONN).Split(";")(0)

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeGrd]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Gives both description columns an equal share of the width left over by the other visible
    ''' columns, minus a 20-pixel margin.
    ''' </summary>
    Private Sub AdjColWidths(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim _HideColWidth As Integer = 0
        Dim particlarw As Integer = 0
        Try
            With pFlx
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        ' The empty branches keep the two description columns out of the sum,
                        ' because they are the columns being resized.
                        If i = Me.grdcols.particular1 Then
                        ElseIf i = Me.grdcols.particular2 Then
                        Else
                            _HideColWidth = _HideColWidth + .Cols(i).Width
                        End If
                    End If
                Next
                ' With the trading layout, the visible fixed columns total 130+5+130 = 265; for a
                ' grid 1000 wide this gives (1000-265-20)/2 = 357.5, which is rounded to 358 when
                ' stored as an Integer.
                particlarw = (pFlx.Width - _HideColWidth - 20) / 2
                .Cols(Me.grdcols.particular1).Width = particlarw
                .Cols(Me.grdcols.particular2).Width = particlarw

            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[AdjColWidths]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Closing the form by any means goes through the same teardown as the cancel button.
    ''' </summary>
    Private Sub fnalizefrm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub
    ''' <summary>
    ''' Drops the helper references, disposes any datasets that were created and then the form, and
    ''' swallows any exceptions; the Finally block disposes the connection even if an earlier step
    ''' throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            validator = Nothing : ctrlBind = Nothing : common = Nothing
            Services = Nothing : _Printer = Nothing

            If Not IsNothing(DTBLE_COMPANY) Then DTBLE_COMPANY.Dispose()
            If Not IsNothing(DSET_TRADE) Then DSET_TRADE.Dispose()
            If Not IsNothing(DSET_PL) Then DSET_PL.Dispose()
            If Not IsNothing(DSET_BS) Then DSET_BS.Dispose()

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(Me.CONN) Then Me.CONN.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Keyboard shortcuts: F9 cancels, F6 finalizes, F5 loads, Ctrl+P prints, Ctrl+R removes,
    ''' Escape calls SendToHome, and Ctrl+NumPad1–3 open the three statements.
    ''' </summary>
    Private Sub fnalizefrm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then Me.BTN_CANCEL.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F6 Then Me.BTN_FINAL.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then Me.BTN_LOAD.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.P Then Me.BTN_PRINT.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.R Then Me.BTN_REMOVE.PerformClick()

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            Me.SendToHome()
        End If

        ' A statement opens from its shortcut only when its checkbox is enabled, and the checkbox
        ' is ticked before the report is shown.
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.NumPad1 Then
            If Me.CHK_TRADING.Enabled = True Then
                Me.CHK_TRADING.Checked = True : Me.ShowFinalizeReport(Me.CHK_TRADING)
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.NumPad2 Then
            If Me.CHK_PL.Enabled = True Then
                Me.CHK_PL.Checked = True : Me.ShowFinalizeReport(Me.CHK_PL)
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.NumPad3 Then
            If Me.CHK_BS.Enabled = True Then
                Me.CHK_BS.Checked = True : Me.ShowFinalizeReport(Me.CHK_BS)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Shared by the four account boxes. The Tag holds the chosen account id and the Text holds its
    ''' name, and both are filled from a balance-sheet account lister. The key is uppercased first,
    ''' so lowercase letters also fall into 65 to 90.
    ''' </summary>
    Private Sub TXT_STK_AC_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_STK_AC.KeyPress, TXT_TRD_AC.KeyPress, TXT_CAP_AC.KeyPress, TXT_PL_AC.KeyPress
        Dim AC As GARRETRA.Listers.acLister = New GARRETRA.Listers.acLister(Me.CONN)
        Dim obj As DevExpress.XtraEditors.TextEdit = CType(sender, DevExpress.XtraEditors.TextEdit)
        Try

            Select Case Asc(e.KeyChar.ToString.ToUpper)
                Case 46 'Period
                    ' A period clears the selection, resetting both the name and the id.
                    obj.Text = "" : obj.Tag = 0
                Case 65 To 90 'A To Z
                    e.Handled = True
                    ' The typed letter is passed as the lister's starting search text and is
                    ' consumed instead of being typed into the box.
                    Dim dt As DataTable = AC.xShow(Me.MdiParent, e.KeyChar, ACCOUNTTYPES.BALANCESHEET, 0, Me.COMPANY_ID)
                    ' Nothing from the lister leaves the box unchanged; otherwise only the first
                    ' returned row is used.
                    If Not IsNothing(dt) Then obj.Text = dt.Rows(0)("PARTY") : obj.Tag = dt.Rows(0)("P_ID")
                    AC.Dispose() : System.Windows.Forms.SendKeys.Send("{TAB}")
                Case 32 'Blank Space
                    e.Handled = True
                    Dim dt As DataTable = AC.xShow(Me.MdiParent, obj.Text, ACCOUNTTYPES.BALANCESHEET, 0, Me.COMPANY_ID)
                    If Not IsNothing(dt) Then obj.Text = dt.Rows(0)("PARTY") : obj.Tag = dt.Rows(0)("P_ID")
                    AC.Dispose() : System.Windows.Forms.SendKeys.Send("{TAB}")
                Case 13 'ENTER
                    ' Enter opens the lister only when no account id is stored yet; either way
                    ' focus moves on with a Tab.
                    If Val(obj.Tag) = 0 Then
                        e.Handled = True
                        Dim dt As DataTable = AC.xShow(Me.MdiParent, obj.Text, ACCOUNTTYPES.BALANCESHEET, 0, Me.COMPANY_ID)
                        If Not IsNothing(dt) Then obj.Text = dt.Rows(0)("PARTY") : obj.Tag = dt.Rows(0)("P_ID")
                        AC.Dispose()
                    End If

                    System.Windows.Forms.SendKeys.Send("{TAB}")
            End Select

        Catch ex As Exception
        Finally
            ' The lister is created on every keypress, even for keys that never open it, so it is
            ' disposed here on every path.
            If Not IsNothing(AC) Then AC.Dispose()
            AC = Nothing
            obj = Nothing
        End Try
    End Sub
    Private Sub btn_cancel_Click(sender As System.Object, e As System.EventArgs) Handles BTN_CANCEL.Click
        Call Me.CloseMe()
    End Sub


    ''' <summary>
    ''' The first header row is added here, and SetReportHead adds two more. On an empty grid that
    ''' gives rows 0, 1 and 2, pLastRow ends at 2, and Rows.Fixed = 3 freezes all three. The caller
    ''' receives the last header index through pLastRow.
    ''' </summary>
    Private Sub SetComapnyHead(ByVal pflx As C1.Win.C1FlexGrid.C1FlexGrid, ByRef pLastRow As Integer)
        Try
            With pflx

                pLastRow = .Rows.Add.Index
                Call SetReportHead(pflx, pLastRow)
                pflx.Rows.Fixed = pLastRow + 1

            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetComapnyHead]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the title from the grid's name: flx_TRD and flx_PL get a trading or P&amp;L title,
    ''' and any other grid gets the balance sheet title.
    ''' </summary>
    Private Sub SetReportHead(ByVal pflx As C1.Win.C1FlexGrid.C1FlexGrid, ByRef pLastRow As Integer)

        Dim ReportPer As String = "" : Dim RepTitle As String = ""
        Try
            Select Case pflx.Name.ToUpper
                Case "FLX_TRD".ToUpper
                    RepTitle = "TRADING ACCOUNT"
                    If Me.common.GetAppWorkZone = AppWorkZone.India Then
                        ' An AC_YEAR of the form X-Y is compared as text with 31/03/Y (or 31/12/Y
                        ' outside India); only an exact text match with the to-date gives "YEAR
                        ' ENDED", and anything else gives "PERIOD ENDED".
                        If "31/03/" & Me.AC_YEAR.Split("-")(1) = Me.TXT_TO_DATE.Text Then
                            ReportPer = "FOR THE YEAR ENDED " & Me.TXT_TO_DATE.Text
                        Else
                            ReportPer = "FOR THE PERIOD ENDED " & Me.TXT_TO_DATE.Text
                        End If
                    Else
                        If "31/12/" & Me.AC_YEAR.Split("-")(1) = Me.TXT_TO_DATE.Text Then
                            ReportPer = "FOR THE YEAR ENDED " & Me.TXT_TO_DATE.Text
                        Else
                            ReportPer = "FOR THE PERIOD ENDED " & Me.TXT_TO_DATE.Text
                        End If

                    End If

                Case "FLX_PL".ToUpper
                    RepTitle = "PROFIT & LOSS ACCOUNT"
                    If Me.common.GetAppWorkZone = AppWorkZone.India Then
                        If "31/03/" & Me.AC_YEAR.Split("-")(1) = Me.TXT_TO_DATE.Text Then
                            ReportPer = "FOR THE YEAR ENDED " & Me.TXT_TO_DATE.Text
                        Else
                            ReportPer = "FOR THE PERIOD ENDED " & Me.TXT_TO_DATE.Text
                        End If
                    Else
                        If "31/12/" & Me.AC_YEAR.Split("-")(1) = Me.TXT_TO_DATE.Text Then
                            ReportPer = "FOR THE YEAR ENDED " & Me.TXT_TO_DATE.Text
                        Else
                            ReportPer = "FOR THE PERIOD ENDED " & Me.TXT_TO_DATE.Text
                        End If

                    End If

                Case Else
                    RepTitle = "BALANCE SHEET"
                    ReportPer = "AS AT " & Me.TXT_TO_DATE.Text

            End Select
            With pflx
                For c As Integer = 0 To .Cols.Count - 1
                    ' Every column gets the same text so free merging joins the row into one
                    ' centred band; the hidden type column is then overwritten with a marker that
                    ' identifies the row.
                    .Item(pLastRow, c) = RepTitle
                Next
                .Item(pLastRow, Me.grdcols.type) = "REP_TITLE"
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 13, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Rows(pLastRow).AllowMerging = True

                pLastRow = .Rows.Add.Index
                For c As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, c) = ReportPer
                Next
                .Item(pLastRow, Me.grdcols.type) = "REP_PERIOD"
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 12, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Rows(pLastRow).AllowMerging = True

                ' This spacer row holds spaces rather than empty values, and its type marker is
                ' also a space, so it is not treated as a title or period row.
                pLastRow = .Rows.Add.Index
                For c As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, c) = " "
                Next
                .Item(pLastRow, Me.grdcols.type) = " "
                .Rows(pLastRow).AllowMerging = True

            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetReportHead]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
