' Lays out the form's panels, buttons and grids against the current form width and height, then
' prepares the grids for entry. AlignCtrl works top-down. It places the top panels according to
' _DESIGNWISE and REF_ACCOUNT, then the entry panel, the bottom button bar and the panels just
' above it. It sizes the grids inside the entry panel last, because each step reads positions set
' by earlier ones. InitializeObj shapes the grids, applies the shared appearance, and returns
' whatever SetEntryPad returns.
Imports System.Data.OleDb
Imports sysmanage.printdilog
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Common.Utility
Imports GARRETRA.Validator.Interface

Partial Public Class hndwoutform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every panel is measured from a form edge or a sibling panel with a 2-pixel margin, so
    ''' reordering these statements makes controls read positions that have not been updated yet.
    ''' </summary>
    Private Sub AlignCtrl()
        Try
            flx_ETotals.Height = 22
            ' The _DESIGNWISE flag decides which panel anchors the top-left corner; the other
            ' panel is placed relative to it below.
            If _DESIGNWISE = True Then
                gp_chlan.Left = 2 : gp_chlan.Top = 3
            Else
                gp_pro.Left = 2 : gp_pro.Top = 3
            End If
            ' With REF_ACCOUNT equal to "0" the reference panel is hidden and the non-anchor panel
            ' is pinned to the right edge, e.g. Me.Width 800 and panel width 300 give Left 498.
            If REF_ACCOUNT = "0" Then
                gp_ref_vhers.Visible = False
                If _DESIGNWISE = True Then
                    gp_pro.Top = gp_chlan.Top : gp_pro.Left = Me.Width - gp_pro.Width - 2
                Else
                    gp_chlan.Top = gp_pro.Top : gp_chlan.Left = Me.Width - gp_chlan.Width - 2
                End If
            Else
                gp_ref_vhers.Visible = True
                ' VB "/" yields a Double that is rounded on assignment, so an odd gap such as 401
                ' gives 200.5 and Left becomes 200 under banker's rounding.
                gp_vhlister.Left = (Me.Width - gp_vhlister.Width) / 2 : gp_vhlister.Top = (Me.Height - gp_vhlister.Height) / 2
                gp_ref_vhers.Top = gp_pro.Top : gp_ref_vhers.Left = Me.Width - gp_ref_vhers.Width - 2
                ' When the reference panel is shown, the other top panel sits directly to its left.
                If _DESIGNWISE = True Then
                    gp_pro.Top = gp_ref_vhers.Top : gp_pro.Left = gp_ref_vhers.Left - gp_pro.Width
                Else
                    gp_chlan.Top = gp_ref_vhers.Top : gp_chlan.Left = gp_ref_vhers.Left - gp_chlan.Width
                End If
            End If
            If _DESIGNWISE = True Then
                gp_vhr.Top = gp_chlan.Top : gp_vhr.Left = gp_chlan.Left + gp_chlan.Width + 4
                gp_entry.Top = gp_chlan.Top + gp_chlan.Height : gp_entry.Left = gp_chlan.Left : gp_entry.Width = (Me.Width - gp_entry.Left) - 2
                gp_ctrls.Top = Me.Height - gp_ctrls.Height - 2 : gp_ctrls.Left = gp_chlan.Left : gp_ctrls.Width = (Me.Width - gp_ctrls.Left) - 2
            Else
                ' In this layout gp_vhr sits left of gp_chlan, and gp_pro is then stretched to
                ' fill exactly the space up to gp_vhr.
                gp_vhr.Top = gp_chlan.Top : gp_vhr.Left = gp_chlan.Left - gp_vhr.Width
                gp_pro.Width = gp_vhr.Left - gp_pro.Left
                gp_entry.Top = gp_pro.Top + gp_pro.Height : gp_entry.Left = gp_pro.Left : gp_entry.Width = (Me.Width - gp_entry.Left) - 2
                gp_ctrls.Top = Me.Height - gp_ctrls.Height - 2 : gp_ctrls.Left = gp_pro.Left : gp_ctrls.Width = (Me.Width - gp_ctrls.Left) - 2
            End If


            ' The account boxes take their width from gp_pro, which is only resized in the
            ' non-_DESIGNWISE branch above.
            txt_MainAc.Width = gp_pro.Width - txt_MainAc.Left - 5
            txt_Account.Width = txt_MainAc.Width : CMB_REF_AC.Width = txt_MainAc.Width

            ' The buttons are chained right to left from btn_Close with 2-pixel gaps, and the
            ' label takes whatever width is left before btn_copybill.
            btn_Close.Left = gp_ctrls.Width - btn_Close.Width - 3 : btn_Close.Top = (gp_ctrls.Height - btn_Close.Height) / 2
            btn_Save.Top = btn_Close.Top : btn_Save.Left = btn_Close.Left - btn_Save.Width - 2
            btn_Print.Top = btn_Save.Top : btn_Print.Left = btn_Save.Left - btn_Print.Width - 2
            btn_Refresh.Top = btn_Print.Top : btn_Refresh.Left = btn_Print.Left - btn_Refresh.Width - 2
            btn_Next.Top = btn_Refresh.Top : btn_Next.Left = btn_Refresh.Left - btn_Next.Width - 2
            btn_Previous.Top = btn_Next.Top : btn_Previous.Left = btn_Next.Left - btn_Previous.Width - 2
            btn_copybill.Top = btn_Previous.Top : btn_copybill.Left = btn_Previous.Left - btn_copybill.Width - 2
            Lbl_InwVouchers.Top = (gp_ctrls.Height - Lbl_InwVouchers.Height) / 2 : Lbl_InwVouchers.Left = 4
            Lbl_InwVouchers.Width = btn_copybill.Left - Lbl_InwVouchers.Left - 2

            gp_netamt.Left = Me.Width - gp_netamt.Width - 2
            ' gp_others is stacked directly above the button bar and spans up to gp_netamt, so
            ' gp_netamt.Left must be set before this line.
            gp_others.Top = gp_ctrls.Top - gp_others.Height : gp_others.Left = gp_ctrls.Left : gp_others.Width = gp_netamt.Left - gp_others.Left
            gp_netamt.Top = gp_others.Top
            TXT_REVAL_DT.Left = gp_others.Width - TXT_REVAL_DT.Width - 5
            LBL_REVAL_DT.Left = TXT_REVAL_DT.Left - LBL_REVAL_DT.Width - 2
            lbl_remark.Left = 3 : txt_remarks.Width = LBL_REVAL_DT.Left - (lbl_remark.Left + lbl_remark.Width + 20)

            ' The entry panel fills the space between its top and gp_others. flx_ETotals keeps the
            ' 22-pixel height set at the start and is pinned to the bottom. For a panel height of
            ' 400, its Top is 375 and flx_Entry.Height is 353.
            gp_entry.Height = gp_others.Top - gp_entry.Top - 2
            flx_Entry.Top = 20 : flx_Entry.Left = 3 : flx_Entry.Width = gp_entry.Width - flx_Entry.Left - 3
            flx_ETotals.Top = gp_entry.Height - flx_ETotals.Height - 3 : flx_ETotals.Left = flx_Entry.Left : flx_ETotals.Width = flx_Entry.Width
            flx_Entry.Height = flx_ETotals.Top - flx_Entry.Top - 2

            ' The dispatch fields are enabled or disabled together from the single dispatchDetails
            ' flag.
            TxtLRNO.Enabled = dispatchDetails
            TxtLrDate.Enabled = dispatchDetails
            CmbTransport.Enabled = dispatchDetails
            TxtWeight.Enabled = dispatchDetails
            TxtFreight.Enabled = dispatchDetails
            TxtCases.Enabled = dispatchDetails
            TxtCaseNO.Enabled = dispatchDetails
        Catch ex As Exception
            ' An exception leaves the layout partly applied; it is only reported through
            ' Exceptions.
            Exceptions(ex.Message, "AlignCtrl")
        End Try
    End Sub

    ''' <summary>
    ''' The function returns False on any exception; otherwise it returns whatever SetEntryPad
    ''' returns.
    ''' </summary>
    Private Function InitializeObj() As Boolean
        InitializeObj = False
        Try
            With flx_Entry
                ' flx_Entry is reset to a single header row with four columns, the first of them
                ' fixed.
                .Rows.Count = 1 : .Rows.Fixed = 1 : .Cols.Count = 4 : .Cols.Fixed = 1 : .Rows.MinSize = 20
            End With
            With flx_ItemList
                .BorderStyle = Util.BaseControls.BorderStyleEnum.FixedSingle
                .SelectionMode = SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                .Rows.Count = 1 : .Rows.Fixed = 1 : .Cols.Fixed = 0
            End With
            flx_ETotals.Rows.Count = 1 : flx_ETotals.Cols.Fixed = 1
            ' The shared appearance is applied to the form after the grid shapes are set, before
            ' SetEntryPad runs.
            Services.SetFlexGridAppearance(Me, _BCKCOLOR, 0, TextAlignEnum.CenterCenter, False)
            InitializeObj = SetEntryPad()
        Catch ex As Exception
            InitializeObj = False : Exceptions(ex.Message, "InitializeObj")
        End Try
    End Function
End Class
