' Sizes and positions the sale challan form's controls from the screen size, then sets which
' header fields and inputs are shown or enabled from option values. The window is sized from the
' screen bounds, and one of three screen-width bands picks the widths and heights. Header labels
' and boxes are chained left to right, each placed from the right edge of the one before it. The
' group boxes stack downward and the buttons run right to left along the bottom. Errors are passed
' to Exceptions instead of being raised.
Imports System.Windows
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid

Imports Microsoft.VisualBasic
Imports System.Math
Imports GARRETRA.Listers.Products
Imports GARRETRA.Listers.Accounts
Imports GARRETRA.Listers.Voucher
Imports GARRETRA.Options
Imports expressionEv
Imports printEv

Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form

#Region "POSITIONING OF CONTOLS"
    Private Function AlignCtrls() As Boolean
        Try
            ' The despatch panel is shown and usable only when despatch details are allowed, and
            ' the same flag shortens the entry box below.
            MiscGridPanel.Visible = ALLOW_DESPATCH_DETAILS
            MiscGridPanel.Enabled = ALLOW_DESPATCH_DETAILS
            ' Only Top, Width and Height are set, so the window keeps its current Left and sits 78
            ' pixels below the top of the screen.
            Me.Top = My.Computer.Screen.Bounds.Top + 78
            Me.Width = My.Computer.Screen.Bounds.Width - 5
            Me.Height = My.Computer.Screen.Bounds.Height - 133
            gpBx_Head_1.Top = 2
            gpBx_Head_1.Left = 2
            gpBx_Head_1.Width = Me.Width - 10
            ' The header's height grows with the reference account box so that its row fits below
            ' the catalog panel.
            gpBx_Head_1.Height = 90 + TXT_REFAC.Height + 10
            ' The bands are 800 to 999, and 1024 to 1099; any other width, including 1000 to 1023
            ' and anything below 800, falls to the Else branch with the widest account box.
            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                txt_Account.Width = 197
                If ALLOW_DESPATCH_DETAILS Then
                    ' The entry box is made shorter when despatch details are on, which leaves
                    ' room for the despatch panel under the add/less box.
                    gpBx_Entry.Height = 170 - TXT_REFAC.Height - 18
                Else
                    gpBx_Entry.Height = 205 - TXT_REFAC.Height - 18
                End If
                gpBx_AddLess.Height = 105
                gpBx_AddLess.Width = gpBx_Head_1.Width - 200
            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                txt_Account.Width = 210
                TXT_ALIAS.Width = 210
                If ALLOW_DESPATCH_DETAILS Then
                    gpBx_Entry.Height = 305 - TXT_REFAC.Height - 18
                Else
                    gpBx_Entry.Height = 349 - TXT_REFAC.Height - 18
                End If
                gpBx_AddLess.Height = 130
                gpBx_AddLess.Width = gpBx_Head_1.Width - 300
            Else
                txt_Account.Width = 600
                If ALLOW_DESPATCH_DETAILS Then
                    gpBx_Entry.Height = 290 - TXT_REFAC.Height - 18
                Else
                    gpBx_Entry.Height = 330 - TXT_REFAC.Height - 18
                End If
                gpBx_AddLess.Height = 150
                gpBx_AddLess.Width = gpBx_Head_1.Width - 280
            End If
            ' The reference box height is taken off a second time here, with 10 added back. At
            ' width 1280 without despatch and a box height of 20, the result is 330-20-18=292,
            ' then 292-20+10=282.
            gpBx_Entry.Height = gpBx_Entry.Height - TXT_REFAC.Height + 10
            lbl_PurcseAc.Left = gpBx_Head_1.Left + 5
            ' The main account box spans the account and alias widths. The alias box starts 2
            ' pixels after the account box, so it ends 2 pixels past the main box.
            txt_MainAc.Width = txt_Account.Width + TXT_ALIAS.Width
            txt_MainAc.Left = lbl_PurcseAc.Left + lbl_PurcseAc.Width + 2
            lbl_AcName.Top = lbl_PurcseAc.Top + 23
            lbl_AcName.Left = lbl_PurcseAc.Left
            txt_Account.Top = txt_MainAc.Top + 23
            txt_Account.Left = txt_MainAc.Left
            txt_Account.Tag = 0
            TXT_ALIAS.Left = txt_Account.Left + txt_Account.Width + 2
            TXT_ALIAS.Top = txt_Account.Top

            ' From here on, each column starts at the right edge of the previous one, so widening
            ' an earlier control shifts every later column.
            lbl_Voucher.Left = txt_MainAc.Left + txt_MainAc.Width + 5
            txt_VucherNo.Left = lbl_Voucher.Left + lbl_Voucher.Width + 2
            lbl_Voucher.Top = lbl_PurcseAc.Top
            txt_VucherNo.Top = txt_MainAc.Top

            lbl_BillNo.Left = txt_VucherNo.Left + txt_VucherNo.Width + 5
            lbl_BillNo.Top = lbl_Voucher.Top
            txt_Bill.Left = lbl_BillNo.Left + lbl_BillNo.Width + 10
            txt_Bill.Top = txt_VucherNo.Top
            txt_Bill.Tag = 0

            ' The second header row reuses the column positions of the first row.
            lbl_team.Left = lbl_BillNo.Left
            lbl_team.Top = lbl_AcName.Top
            cmb_team.Left = txt_Bill.Left
            cmb_team.Top = txt_Account.Top
            cmb_team.Width = txt_Bill.Width

            lbl_Date.Left = txt_Bill.Left + txt_Bill.Width + 10
            lbl_Date.Top = lbl_BillNo.Top
            txtmsk_Date.Left = lbl_Date.Left + lbl_Date.Width + 5
            txtmsk_Date.Top = txt_Bill.Top

            CompanyLabel.Left = lbl_Date.Left
            CompanyLabel.Top = lbl_team.Top
            CompanyComboBox.Left = txtmsk_Date.Left
            CompanyComboBox.Top = cmb_team.Top

            ' The message link and the packing slip label share one position. The visibility
            ' switch further down picks which one is shown.
            lnklbl_msg.Left = lbl_Voucher.Left
            lnklbl_msg.Top = lbl_AcName.Top
            PackingSlipLabel.Left = lbl_Voucher.Left
            PackingSlipLabel.Top = lbl_AcName.Top
            txt_pslipno.Left = txt_VucherNo.Left
            txt_pslipno.Top = txt_Account.Top

            txt_pslipno.Width = txt_VucherNo.Width

            gpBx_Entry.Left = gpBx_Head_1.Left
            gpBx_Entry.Top = (gpBx_Head_1.Top + gpBx_Head_1.Height) + 2
            gpBx_Entry.Width = gpBx_Head_1.Width

            gpBx_AddLess.Left = gpBx_Entry.Left
            gpBx_AddLess.Top = (gpBx_Entry.Top + gpBx_Entry.Height) + 2

            ' The buttons are laid right to left from Close with 3-pixel gaps. Left to right they
            ' read barcode, previous, next, refresh, print, save, close.
            btn_Close.Top = (Me.Height - 65)
            btn_Close.Left = (gpBx_Head_1.Width) - 83
            btn_Save.Top = btn_Close.Top
            btn_Save.Left = (btn_Close.Left - btn_Save.Width) - 3
            btn_Print.Top = btn_Save.Top
            btn_Print.Left = (btn_Save.Left - btn_Print.Width) - 3
            btn_Refresh.Top = btn_Print.Top
            btn_Refresh.Left = (btn_Print.Left - btn_Refresh.Width) - 3
            btn_Next.Top = btn_Refresh.Top
            btn_Next.Left = (btn_Refresh.Left - btn_Next.Width) - 3
            btn_Previous.Top = btn_Next.Top
            btn_Previous.Left = (btn_Next.Left - btn_Previous.Width) - 3
            BTN_BARCOD.Top = btn_Next.Top
            BTN_BARCOD.Left = (btn_Previous.Left - BTN_BARCOD.Width) - 3
            pnl_MainProcess.Left = gpBx_Entry.Left
            pnl_MainProcess.Top = btn_Save.Top - 5

            ' The misc box fills the width to the right of add/less, and its height leaves room
            ' for the net amount label beneath it.
            gbBx_Misc.Left = gpBx_AddLess.Left + gpBx_AddLess.Width + 2
            gbBx_Misc.Top = gpBx_AddLess.Top
            gbBx_Misc.Width = gpBx_Entry.Width - gbBx_Misc.Left + 2
            gbBx_Misc.Height = gpBx_AddLess.Height - lbl_NetAmount.Height
            lbl_NetAmount.Top = gbBx_Misc.Top + gbBx_Misc.Height + 1
            lbl_NetAmount.Left = gbBx_Misc.Left
            pnl_ItemList.Width = gpBx_AddLess.Width - 100
            pnl_ALTotl.Height = 20
            Panel2.Height = gpBx_Entry.Height - pnl_flxTotal.Height - 1
            pnl_ALGrd.Height = gpBx_AddLess.Height - pnl_ALTotl.Height - 1

            MiscGridPanel.Left = gpBx_AddLess.Left
            MiscGridPanel.Top = gpBx_AddLess.Top + gpBx_AddLess.Height + 2
            MiscGridPanel.Width = gpBx_Entry.Width
            MiscGridPanel.Height = 45
            ' A positive REFERENCE_ACCOUNT enables the reference fields. EPT_NATURE is
            ' upper-cased, so BPBILL shows only the link, PROSTOCK hides all three, and any other
            ' value shows the packing slip field.
            If REFERENCE_ACCOUNT > 0 Then
                TXT_REFAC.Enabled = True
                LBL_REFAC.Enabled = True
                Select Case EPT_NATURE.ToUpper
                    Case "BPBILL"
                        Me.lnklbl_msg.Visible = True
                        Me.PackingSlipLabel.Visible = False
                        Me.txt_pslipno.Visible = False
                    Case "PROSTOCK"
                        Me.lnklbl_msg.Visible = False
                        Me.PackingSlipLabel.Visible = False
                        Me.txt_pslipno.Visible = False
                    Case Else
                        Me.lnklbl_msg.Visible = False
                        Me.PackingSlipLabel.Visible = True
                        Me.txt_pslipno.Visible = True
                End Select
            Else
                TXT_REFAC.Enabled = False
                LBL_REFAC.Enabled = False
                Me.lnklbl_msg.Visible = False
                ' Without a reference account, the packing slip field is relabelled as the order
                ' number field.
                Me.PackingSlipLabel.Text = "Order No.:"
                Me.PackingSlipLabel.Visible = True
                Me.txt_pslipno.Visible = True

            End If

            ' The result is set before the remaining steps, so a failure below still calls
            ' Exceptions but the function returns True.
            AlignCtrls = True
            LBL_REFAC.Left = lbl_AcName.Left
            ' The reference account row sits directly under the catalog panel. This depends on the
            ' panel's position already being set.
            LBL_REFAC.Top = PNL_CATLOG.Top + PNL_CATLOG.Height
            TXT_REFAC.Left = txt_Account.Left
            TXT_REFAC.Top = LBL_REFAC.Top - 2
            TXT_REFAC.Width = txt_Account.Width
            ' The catalog panel is enabled only when the option string is exactly "1".
            CATLOG_ENBL = APP_OPTIONS.CO_SALE_ENBL_CATLOG = "1"
            PNL_CATLOG.Enabled = CATLOG_ENBL
            ' Only the value "NONE" disables the pieces, quantity and rate level inputs; any other
            ' value enables them.
            If (APP_OPTIONS.CO_ITEM_RATE_LEVEL = "NONE") Then
                RATE_LVL_ENBLED = False
            Else
                RATE_LVL_ENBLED = True
            End If
            TXT_PCS.Enabled = RATE_LVL_ENBLED
            TXT_QTY.Enabled = RATE_LVL_ENBLED
            CMB_RATE_LVL.Enabled = RATE_LVL_ENBLED
        Catch ex As Exception
            ' On an error before the result is set, the function returns its default of False.
            Call Exceptions(ex.Message, "AlignCtrls")
        End Try
    End Function
#End Region

End Class
