' Builds a double-sided interest report form whose constructor opens one MySQL connection that the
' form keeps until it closes. ShowMeNow must run next: it picks agency or standard mode from the
' constitution text, fills the period dates through that connection, builds the grids, loads
' companies and shows the form as an MDI child. Closing the form runs CloseMe, which releases
' helpers and closes the connection. The layout routines place controls in chains relative to each
' other, and the grid routines keep the two total grids column-aligned with the main grid.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports RaldaDor
Imports C1.Win.C1FlexGrid
Partial Public Class intrep2Sform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets neutral defaults that ShowMeNow later overwrites; no Try here, so a failing CONN.Open
    ''' throws out of New and the form is never created.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        IsthisAgnecy = False
        parent_account_table = "garretra"
        USER_ID = 0
        COMPANY_ID = 0
        AC_YEAR = ""
        PARTY_ADDRESS = ""
        _INT_AMT = 0
        _TDS_AMT = 0
        _TDS_ON_AMT = 0
        _INT_ON_AMT = 0
        _MENU_TYPE = 502
        DTBLE_COMPANY = New DataTable

        validator = New GARRETRA.Validators.verify
        ' Services must exist before CONN, because the connection string comes from it, and
        ' databasename reaches the connection only through this object.
        Services = New RaldaDor.Services.Fetch(databasename)
        _ComnFunc = New GARRETRA.Common.comfunc
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub
    ''' <summary>
    ''' Form level variables used to Decleare the _MENU_ID , COMpany , Login User , Ac_Year and Loadign the Reportso it Will Show the Form
    ''' </summary>
    ''' <param name="parant">Ownder MDI Form </param>
    ''' <param name="coid">Company ID</param>
    ''' <param name="acyear">Login AC YEAR</param>
    ''' <param name="userid">LoginUser Id</param>
    ''' <param name="conature">Constitution Name of the Company Like -Sahkari Aadhya -Pratishthan Private Ltd.</param>
    ''' <remarks></remarks>
    Public Sub ShowMeNow(ByVal parant As Form, ByVal coid As Integer, ByVal acyear As String, ByVal userid As Integer, ByVal conature As String)
        Me.MdiParent = parant
        ' Only the first three characters are compared after upper-casing, so "Agency Firm" gives
        ' "AGE" and agency mode, while any other prefix gives standard mode.
        IsthisAgnecy = IIf(Mid(conature, 1, 3).ToUpper = "AGE", True, False)
        ' Table name, title and the from/to menu-type bounds are switched together, so the two
        ' modes never mix one mode's table with the other's bounds.
        If IsthisAgnecy = False Then
            Me.Text = "Interest Report - Double Sided"
            parent_account_table = "garretra"
            from_menutype = 100
            To_menutype = 300
        Else
            Me.Text = "Interest Report - Double Sided [Agency]"
            parent_account_table = "garretra_agency"
            from_menutype = 10001
            To_menutype = 10002
        End If
        COMPANY_ID = coid
        USER_ID = userid
        AC_YEAR = acyear
        ' Both period dates are read through CONN, which works here only because the constructor
        ' has already opened it.
        Me.txt_frm_dt.Text = validator.GetCompanyPediodStart(COMPANY_ID, CONN, 0, "")
        Me.txt_to_dt.Text = validator.GetCompanyPediodEnd(COMPANY_ID, CONN, 0, "")
        Me.cmb_type.SelectedIndex = 0
        Me.txt_extradays.Text = "0.00"
        ' Extra-days input and the journal button start disabled, and print is disabled again
        ' below.
        Me.Label1.Enabled = False
        Me.txt_extradays.Enabled = False
        Me.btnJournal.Enabled = False
        ' InitializeGrd runs before LoadCompanies, so the grid columns exist before company data
        ' is loaded.
        InitializeGrd()
        LoadCompanies()
        Me.btn_print.Enabled = False
        ShowProbar(False)
        ' The three check boxes are restored from saved user settings rather than from designer
        ' defaults.
        CHK_SHOW_REFACRMK.Checked = My.Settings.SHOW_REFRMK
        CHK_SHOW_PRODUCT.Checked = My.Settings.SHOW_PRODCT
        CHK_ADD_EXDYSWSIDEDYS.Checked = My.Settings.ADD_EXDYSWSIDEDYS

        ' Show comes last so the form first appears with all of the state above already in place.
        Me.Show()
    End Sub
    ''' <summary>
    '''Close Function is used to Dispose the Form after Closing so the Form performance is better
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CloseMe()
        ' Helper references are set to Nothing before the form disposes itself, and the Finally
        ' closes CONN whether or not those steps throw.
        Try
            DTBLE_COMPANY.Dispose()
            validator = Nothing
            Services = Nothing
            _ComnFunc = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' Closing only a non-Nothing connection that is not already closed avoids a second
            ' Close when CloseMe runs more than once.
            If Not IsNothing(CONN) Then
                If CONN.State <> ConnectionState.Closed Then
                    CONN.Close()
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Every close path, whether the button, F9 or the window box, ends here, so cleanup happens in
    ''' one place.
    ''' </summary>
    Private Sub intrep2Sform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    ''' <summary>
    ''' Keys map to buttons: F9 closes, Ctrl+P prints, F5 shows and Ctrl+F8 opens the journal;
    ''' PerformClick raises no click on a disabled button, so the shortcuts follow the buttons'
    ''' enabled state.
    ''' </summary>
    Private Sub intrep2Sform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 And e.Control = False Then
            btn_close.PerformClick()
        End If

        If e.KeyCode = Keys.P And e.Control = True Then
            btn_print.PerformClick()
        End If

        If e.KeyCode = Keys.F5 And e.Control = False Then
            btn_show.PerformClick()
        End If
        If e.KeyCode = Keys.F8 And e.Control = True Then
            btnJournal.PerformClick()
        End If


    End Sub
#Region "Align Control"
    Private Sub intrep2Sform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Each label or box is placed to the right of the previous control with a 5-pixel gap; for
    ''' example, a 60-wide lbl_account at Left 3 puts txt_account at 3+60+5=68.
    ''' </summary>
    Private Sub AlignCtrls()
        Try
            ' The total grids get their height first because the main grid's height is worked out
            ' from their positions at the end.
            flx_gnd_tot.Height = 19
            flx_net_tot.Height = flx_gnd_tot.Height

            gp_main.Left = 1
            gp_main.Top = 1
            ' gp_main fills the form, leaving a 1-pixel margin.
            gp_main.Height = Me.Height - gp_main.Top - 1
            gp_main.Width = Me.Width - gp_main.Left - 1

            gp_filters.Left = 4
            gp_filters.Top = 4
            gp_filters.Width = gp_main.Width - gp_filters.Left - 4

            lbl_account.Left = 3
            lbl_account.Top = 28

            txt_account.Left = lbl_account.Left + lbl_account.Width + 5
            txt_account.Top = lbl_account.Top - 1

            lbl_frm_dt.Left = txt_account.Left + txt_account.Width + 5
            lbl_frm_dt.Top = lbl_account.Top

            txt_frm_dt.Left = lbl_frm_dt.Left + lbl_frm_dt.Width + 5
            txt_frm_dt.Top = txt_account.Top

            lbl_sdays.Left = txt_frm_dt.Left + txt_frm_dt.Width + 5
            lbl_sdays.Top = lbl_frm_dt.Top

            ' This box uses a 26-pixel gap instead of the usual 5.
            txt_sdays.Left = lbl_sdays.Left + lbl_sdays.Width + 26
            txt_sdays.Top = txt_frm_dt.Top


            lbl_IntAcc.Left = txt_sdays.Left + txt_sdays.Width + 5
            lbl_IntAcc.Top = lbl_sdays.Top

            txtIntAcc.Left = lbl_IntAcc.Left + lbl_IntAcc.Width + 5
            txtIntAcc.Top = txt_sdays.Top

            ' The second row of filters starts under the first row, 6 pixels below the account
            ' box.
            lbl_comp.Left = lbl_account.Left
            lbl_comp.Top = txt_account.Top + txt_account.Height + 6

            cmb_comp.Left = txt_account.Left
            cmb_comp.Top = lbl_comp.Top - 2

            lbl_to_dt.Left = cmb_comp.Left + cmb_comp.Width + 5
            lbl_to_dt.Top = lbl_comp.Top

            txt_to_dt.Left = txt_frm_dt.Left
            txt_to_dt.Top = cmb_comp.Top


            lbl_Rate.Left = txt_to_dt.Left + txt_to_dt.Width + 5
            lbl_Rate.Top = lbl_to_dt.Top

            txt_Rate.Left = lbl_Rate.Left + lbl_Rate.Width + 5
            txt_Rate.Top = txt_to_dt.Top

            lbl_txtTDSAC.Left = txt_Rate.Left + txt_Rate.Width + 5
            lbl_txtTDSAC.Top = lbl_Rate.Top

            ' txtTDSAC and, further down, txtTDS_perc reuse txtIntAcc.Left so the three boxes form
            ' one column.
            txtTDSAC.Left = txtIntAcc.Left
            txtTDSAC.Top = txt_Rate.Top

            lbl_type.Left = lbl_comp.Left
            lbl_type.Top = cmb_comp.Top + cmb_comp.Height + 6

            cmb_type.Left = cmb_comp.Left
            cmb_type.Top = lbl_type.Top - 2

            chk_sday_fm_bill.Left = lbl_to_dt.Left + 5
            chk_sday_fm_bill.Top = lbl_type.Top

            lbl_days.Left = lbl_Rate.Left
            lbl_days.Top = lbl_type.Top

            txt_days.Left = txt_Rate.Left
            txt_days.Top = cmb_type.Top


            lbl_TDS_perc.Left = txt_days.Left + txt_days.Width + 5
            lbl_TDS_perc.Top = lbl_days.Top

            txtTDS_perc.Left = txtIntAcc.Left
            txtTDS_perc.Top = txt_days.Top

            lbl_TDSLimit.Left = txtTDS_perc.Left + txtTDS_perc.Width + 5
            lbl_TDSLimit.Top = lbl_TDS_perc.Top
            txtTDSLimit.Left = lbl_TDSLimit.Left + lbl_TDSLimit.Width + 5
            txtTDSLimit.Top = txtTDS_perc.Top

            gp_intrep.Left = gp_filters.Left
            gp_intrep.Top = gp_filters.Top + gp_filters.Height + 3
            gp_intrep.Width = gp_filters.Width

            ' Buttons are laid out from the bottom-right corner leftwards: close, print, journal,
            ' then show.
            btn_close.Left = gp_main.Width - btn_close.Width - 5
            btn_close.Top = gp_main.Height - btn_close.Height - 5

            btn_print.Left = btn_close.Left - btn_print.Width - 5
            btn_print.Top = btn_close.Top
            btnJournal.Left = btn_print.Left - btnJournal.Width - 5
            btnJournal.Top = btn_close.Top

            btn_show.Left = btnJournal.Left - btn_show.Width - 5
            btn_show.Top = btn_close.Top

            lbl_pro_msg.Left = gp_intrep.Left
            pbar.Left = lbl_pro_msg.Left

            ' The progress bar sits at the bottom edge and its message label 1 pixel above it.
            pbar.Top = gp_main.Height - pbar.Height - 5
            lbl_pro_msg.Top = pbar.Top - lbl_pro_msg.Height - 1

            ' The report group ends 3 pixels above the button row.
            gp_intrep.Height = btn_print.Top - gp_intrep.Top - 3

            flx.Left = 5
            flx.Top = 24
            flx.Width = gp_intrep.Width - flx.Left - 5

            flx_net_tot.Left = flx.Left
            ' The totals stack upward from the group's bottom and flx takes what is left; with a
            ' group height of 400, net Top=376, grand Top=356 and flx.Height=356-24-2=330.
            flx_net_tot.Top = gp_intrep.Height - flx_net_tot.Height - 5
            flx_net_tot.Width = flx.Width

            flx_gnd_tot.Left = flx_net_tot.Left
            flx_gnd_tot.Top = flx_net_tot.Top - flx_gnd_tot.Height - 1
            flx_gnd_tot.Width = flx_net_tot.Width

            flx.Height = flx_gnd_tot.Top - flx.Top - 2
            ' Column widths are recomputed only after flx.Width is final, because AlignGrdCols
            ' divides the leftover width.
            AlignGrdCols()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [AlignCtrls]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Every call resets the bar to 0, and DoEvents repaints the label at once, even during a long
    ''' run on the UI thread.
    ''' </summary>
    Private Sub ShowProbar(ByVal mShow As Boolean, Optional ByVal proText As String = "")
        Try
            lbl_pro_msg.Text = proText
            pbar.Value = 0
            pbar.Visible = mShow
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ShowProbar]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Columns 0–8 hold the dr_ fields, column 9 (blnk, 4 pixels wide) divides them, and columns
    ''' 10–17 hold the cr_ fields.
    ''' </summary>
    Private Sub InitializeGrd()
        Try

            With grdcol
                .dr_dt = 0
                .dr_bno = 1
                .dr_refac = 2
                .dr_sdays = 3
                .dr_days = 4
                .dr_amt = 5
                .dr_ank = 6
                .dr_int = 7
                .dr_rmk = 8
                .blnk = 9
                .cr_dt = 10
                .cr_cqno = 11
                .cr_refac = 12
                .cr_days = 13
                .cr_amt = 14
                .cr_ank = 15
                .cr_int = 16
                .cr_rmk = 17


            End With
            With flx
                ' The main grid starts empty with no fixed rows; SetComapnyHead adds header rows
                ' and fixes them later.
                .Rows.Count = 0
                .Rows.Fixed = 0
                ' The count of 18 must cover the highest index, 17, set in grdcol above.
                .Cols.Count = 18
                .Cols.Fixed = 0

                ' Each column is named after its own index, so column 5 is named "5".
                .Cols(grdcol.dr_dt).Name = grdcol.dr_dt.ToString
                .Cols(grdcol.dr_bno).Name = grdcol.dr_bno.ToString
                .Cols(grdcol.dr_sdays).Name = grdcol.dr_sdays.ToString
                .Cols(grdcol.dr_days).Name = grdcol.dr_days.ToString
                .Cols(grdcol.dr_amt).Name = grdcol.dr_amt.ToString
                .Cols(grdcol.dr_ank).Name = grdcol.dr_ank.ToString
                .Cols(grdcol.dr_int).Name = grdcol.dr_int.ToString
                .Cols(grdcol.blnk).Name = grdcol.blnk.ToString
                .Cols(grdcol.cr_dt).Name = grdcol.cr_dt.ToString
                .Cols(grdcol.cr_cqno).Name = grdcol.cr_cqno.ToString
                .Cols(grdcol.cr_days).Name = grdcol.cr_days.ToString
                .Cols(grdcol.cr_amt).Name = grdcol.cr_amt.ToString
                .Cols(grdcol.cr_ank).Name = grdcol.cr_ank.ToString
                .Cols(grdcol.cr_int).Name = grdcol.cr_int.ToString
                .Cols(grdcol.dr_refac).Name = grdcol.dr_refac.ToString
                .Cols(grdcol.dr_rmk).Name = grdcol.dr_rmk.ToString
                .Cols(grdcol.cr_refac).Name = grdcol.cr_refac.ToString
                .Cols(grdcol.cr_rmk).Name = grdcol.cr_rmk.ToString


                .Cols(grdcol.dr_dt).Width = 85
                .Cols(grdcol.dr_bno).Width = 65
                .Cols(grdcol.dr_refac).Width = 150
                .Cols(grdcol.dr_sdays).Width = 50
                .Cols(grdcol.dr_days).Width = 50
                .Cols(grdcol.dr_amt).Width = 90
                .Cols(grdcol.dr_ank).Width = 85
                .Cols(grdcol.dr_int).Width = 85
                .Cols(grdcol.dr_rmk).Width = 150
                .Cols(grdcol.blnk).Width = 4
                .Cols(grdcol.cr_dt).Width = 85
                .Cols(grdcol.cr_cqno).Width = 65
                .Cols(grdcol.cr_refac).Width = 150
                .Cols(grdcol.cr_days).Width = 50
                .Cols(grdcol.cr_amt).Width = 90
                .Cols(grdcol.cr_ank).Width = 85
                .Cols(grdcol.cr_int).Width = 85
                .Cols(grdcol.cr_rmk).Width = 150
                .Cols(grdcol.dr_bno).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(grdcol.cr_cqno).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(grdcol.dr_rmk).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(grdcol.cr_rmk).StyleNew.TextAlign = TextAlignEnum.LeftCenter


            End With
            ' Both total grids get one fixed row and the same column count as flx, so AlignGrdCols
            ' can copy widths index by index.
            With flx_gnd_tot
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = flx.Cols.Count
                .Cols.Fixed = 0
                .GetCellRange(0, 0, 0, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
            End With

            With flx_net_tot
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = flx.Cols.Count
                .Cols.Fixed = 0
                .GetCellRange(0, 0, 0, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
            End With

            ' Appearance is applied only after all three grids are built.
            Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)
            AlignGrdCols()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [InitializeGrd]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Visible columns other than dr_bno and cr_cqno are summed, and the remainder less 20 is split
    ''' between those two; with flx.Width 1500 and 1300 used, each gets (1500-1300-20)/2=90.
    ''' </summary>
    Private Sub AlignGrdCols()
        Dim ll_usedwdth As Integer = 0
        Try
            With flx

                ' With no columns there is nothing to size, so the method returns at once.
                If .Cols.Count <= 0 Then Exit Sub
                For X As Integer = 0 To .Cols.Count - 1
                    If .Cols(X).Visible Then
                        If X <> grdcol.cr_cqno Then
                            If X <> grdcol.dr_bno Then
                                ll_usedwdth = ll_usedwdth + .Cols(X).Width
                            End If
                        End If
                    End If
                Next
                ' The division yields a Double that Width converts to an integer, so an odd
                ' remainder such as 181 is rounded when halved.
                .Cols(grdcol.dr_bno).Width = (.Width - ll_usedwdth - 20) / 2
                .Cols(grdcol.cr_cqno).Width = (.Width - ll_usedwdth - 20) / 2

                ' Copying both width and visibility keeps every total cell under its main-grid
                ' column; the inner Try stops a copy failure from reaching the message box below.
                Try
                    For K = 0 To .Cols.Count - 1
                        flx_gnd_tot.Cols(K).Width = .Cols(K).Width
                        flx_net_tot.Cols(K).Width = .Cols(K).Width
                        flx_gnd_tot.Cols(K).Visible = .Cols(K).Visible
                        flx_net_tot.Cols(K).Visible = .Cols(K).Visible

                    Next
                Catch ex As Exception
                End Try

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [AlignGrdCols]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' pLastRow is ByRef and comes back as the index of the last header row added here and by the
    ''' two calls below.
    ''' </summary>
    Private Sub SetComapnyHead(ByRef pLastRow As Integer)
        Try
            With flx
                pLastRow = .Rows.Add.Index
                For col = 0 To .Cols.Count - 1
                    ' The company name is written into every cell and the row allows merging, so
                    ' it can show as one span across the report; DTBLE_COMPANY must hold at least
                    ' one row, or the exception lands in the Catch.
                    .Item(pLastRow, col) = DTBLE_COMPANY.Rows(0).Item("CO_NAME").ToString.Trim.ToUpper
                Next

                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 16, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(pLastRow).AllowMerging = True
                .Rows(pLastRow).Height = 30

                pLastRow = .Rows.Add.Index
                For col = 0 To .Cols.Count - 1
                    ' The address parts are joined with single spaces and only the outer ends are
                    ' trimmed, so an empty ADD2 leaves two spaces between ADD1 and ADD3.
                    .Item(pLastRow, col) = (DTBLE_COMPANY.Rows(0).Item("ADD1").ToString.Trim.ToUpper & " " & DTBLE_COMPANY.Rows(0).Item("ADD2").ToString.Trim.ToUpper & " " & DTBLE_COMPANY.Rows(0).Item("ADD3").ToString.Trim.ToUpper & " " & DTBLE_COMPANY.Rows(0).Item("CITY").ToString.Trim.ToUpper & " " & DTBLE_COMPANY.Rows(0).Item("STATE").ToString.Trim.ToUpper).Trim
                Next

                .Rows(pLastRow).Height = 20

                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(pLastRow).AllowMerging = True

            End With
            ' The report and column headers are added after the company rows, with pLastRow
            ' carried through.
            SetReportHead(pLastRow)
            SetColHeaders(pLastRow)
            ' All rows up to and including the last header row become fixed; a last index of 4
            ' gives 5 fixed rows.
            flx.Rows.Fixed = pLastRow + 1
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetComapnyHead", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region
End Class
