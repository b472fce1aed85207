' Lays out the sale order form at run time from the screen size and application options, then
' turns controls on or off to match those options. AlignCtrls sizes the form from the screen
' bounds and picks heights and widths for the entry and add/less boxes from _ScreenWidth. It then
' positions the header controls in a chain, where each control's Left comes from the one placed
' before it. The group boxes stack downward below gpBx_Head_1, and the action buttons are chained
' leftward from btn_Close. It also sets the shared flags CATLOG_ENBL and RATE_LVL_ENBLED, and it
' returns False if an exception is caught before its result is set to True.
Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

    Private Function AlignCtrls() As Boolean
        AlignCtrls = False
        Try

            pnl_flxMic.Visible = ALLOW_DESPATCH_DETAILS
            pnl_flxMic.Enabled = ALLOW_DESPATCH_DETAILS


            ' The form fills the screen with fixed margins; on a 1366x768 screen it gets a width
            ' of 1361 and a height of 635.
            Me.Top = My.Computer.Screen.Bounds.Top + 78
            Me.Width = My.Computer.Screen.Bounds.Width - 5
            Me.Height = My.Computer.Screen.Bounds.Height - 133
            gpBx_Head_1.Top = 2
            gpBx_Head_1.Left = 2
            gpBx_Head_1.Width = Me.Width - 10
            ' The header height grows with TXT_REFAC, because TXT_REFAC is placed inside the
            ' header area further down.
            gpBx_Head_1.Height = 90 + TXT_REFAC.Height + 10

            ' Only 800–999 and 1024–1099 have their own sizes. Any other width, including
            ' 1000–1023 and anything below 800, falls to the Else branch.
            If (_ScreenWidth >= 800 And _ScreenWidth < 1000) Then
                txt_Account.Width = 197
                If (ALLOW_DESPATCH_DETAILS) Then
                    ' The entry box is shorter when ALLOW_DESPATCH_DETAILS is set, which leaves
                    ' room for pnl_flxMic below the add/less box.
                    gpBx_Entry.Height = 170 - TXT_REFAC.Height - 18
                Else
                    gpBx_Entry.Height = 205 - TXT_REFAC.Height - 18
                End If
                gpBx_AddLess.Height = 105
                gpBx_AddLess.Width = gpBx_Head_1.Width - 200
            ElseIf (_ScreenWidth >= 1024 And _ScreenWidth < 1100) Then
                txt_Account.Width = 210
                TXT_ALIAS.Width = 210
                If (ALLOW_DESPATCH_DETAILS) Then
                    gpBx_Entry.Height = 305 - TXT_REFAC.Height - 18
                Else
                    gpBx_Entry.Height = 349 - TXT_REFAC.Height - 18
                End If
                gpBx_AddLess.Height = 130
                gpBx_AddLess.Width = gpBx_Head_1.Width - 300
            Else
                txt_Account.Width = 650
                If (ALLOW_DESPATCH_DETAILS) Then
                    gpBx_Entry.Height = 290 - TXT_REFAC.Height - 18
                Else
                    gpBx_Entry.Height = 330 - TXT_REFAC.Height - 18
                End If
                gpBx_AddLess.Height = 150
                gpBx_AddLess.Width = gpBx_Head_1.Width - 280
            End If
            ' TXT_REFAC.Height is taken off a second time here. At 1024 wide, with despatch
            ' details on and TXT_REFAC 20 high, 305-20-18 gives 267, and this line makes it 257.
            gpBx_Entry.Height = gpBx_Entry.Height - (TXT_REFAC.Height) + 10

            lbl_PurcseAc.Left = gpBx_Head_1.Left + 5
            ' The main account box spans both txt_Account and TXT_ALIAS, which sit side by side on
            ' the row below it.
            txt_MainAc.Width = txt_Account.Width + TXT_ALIAS.Width
            txt_MainAc.Left = lbl_PurcseAc.Left + lbl_PurcseAc.Width + 2
            lbl_AcName.Top = lbl_PurcseAc.Top + 23
            lbl_AcName.Left = lbl_PurcseAc.Left
            txt_Account.Top = txt_MainAc.Top + 23
            txt_Account.Left = txt_MainAc.Left
            txt_Account.Tag = 0
            TXT_ALIAS.Left = txt_Account.Left + txt_Account.Width + 2
            TXT_ALIAS.Top = txt_Account.Top
            lbl_Voucher.Left = txt_MainAc.Left + txt_MainAc.Width + 5
            txt_VucherNo.Left = lbl_Voucher.Left + lbl_Voucher.Width + 2
            lbl_Voucher.Top = lbl_PurcseAc.Top
            txt_VucherNo.Top = txt_MainAc.Top
            lbl_BillNo.Left = txt_VucherNo.Left + txt_VucherNo.Width + 5
            lbl_BillNo.Top = lbl_Voucher.Top
            txt_Bill.Left = lbl_BillNo.Left + lbl_BillNo.Width + 10
            txt_Bill.Top = txt_VucherNo.Top
            txt_Bill.Tag = 0

            lbl_team.Left = lbl_BillNo.Left
            lbl_team.Top = lbl_AcName.Top
            cmb_team.Left = txt_Bill.Left
            cmb_team.Top = txt_Account.Top
            cmb_team.Width = txt_Bill.Width


            lbl_Date.Left = txt_Bill.Left + txt_Bill.Width + 10
            lbl_Date.Top = lbl_BillNo.Top
            txtmsk_Date.Left = lbl_Date.Left + lbl_Date.Width + 5
            txtmsk_Date.Top = txt_Bill.Top

            lbl_co.Left = lbl_Date.Left
            lbl_co.Top = lbl_team.Top
            cmb_co.Left = txtmsk_Date.Left
            cmb_co.Top = cmb_team.Top
            ' lnklbl_msg and lbl_pckslp share the same position, and the REFERENCE_ACCOUNT block
            ' below makes only one of them visible.
            lnklbl_msg.Left = lbl_Voucher.Left
            lnklbl_msg.Top = lbl_AcName.Top
            lbl_pckslp.Left = lbl_Voucher.Left
            lbl_pckslp.Top = lbl_AcName.Top
            txt_pslipno.Left = txt_VucherNo.Left
            txt_pslipno.Top = txt_Account.Top
            txt_pslipno.Width = txt_VucherNo.Width
            MCalendar.Top = txtmsk_Date.Top + 24
            MCalendar.Left = txtmsk_Date.Left + 3

            gpBx_Entry.Left = gpBx_Head_1.Left
            gpBx_Entry.Top = gpBx_Head_1.Top + gpBx_Head_1.Height + 2
            gpBx_Entry.Width = gpBx_Head_1.Width
            gpBx_AddLess.Left = gpBx_Entry.Left
            gpBx_AddLess.Top = gpBx_Entry.Top + gpBx_Entry.Height + 2

            ' The buttons are chained right to left. Each one sits 3 px left of the one before it,
            ' so a change to any button's width shifts every button further left.
            btn_Close.Top = Me.Height - 65
            btn_Close.Left = gpBx_Head_1.Width - 83

            btn_Save.Top = btn_Close.Top
            btn_Save.Left = btn_Close.Left - btn_Save.Width - 3
            btn_Print.Top = btn_Save.Top
            btn_Print.Left = btn_Save.Left - btn_Print.Width - 3
            btn_Refresh.Top = btn_Print.Top
            btn_Refresh.Left = btn_Print.Left - btn_Refresh.Width - 3

            btn_Next.Top = btn_Refresh.Top
            btn_Next.Left = btn_Refresh.Left - btn_Next.Width - 3
            btn_Previous.Top = btn_Next.Top
            btn_Previous.Left = btn_Next.Left - btn_Previous.Width - 3
            BTN_BARCOD.Top = btn_Next.Top
            BTN_BARCOD.Left = btn_Previous.Left - BTN_BARCOD.Width - 3


            pnl_MainProcess.Left = gpBx_Entry.Left
            pnl_MainProcess.Top = btn_Save.Top - 5
            gbBx_Misc.Left = gpBx_AddLess.Left + gpBx_AddLess.Width + 2
            gbBx_Misc.Top = gpBx_AddLess.Top
            ' gbBx_Misc takes the rest of the entry box width to the right of gpBx_AddLess. It
            ' depends on gpBx_AddLess.Left and Width having been set first.
            gbBx_Misc.Width = gpBx_Entry.Width - gbBx_Misc.Left + 2
            gbBx_Misc.Height = gpBx_AddLess.Height - lbl_NetAmount.Height

            ' lbl_NetAmount sits just under gbBx_Misc, which was made shorter by the label's own
            ' height so that both fit beside gpBx_AddLess.
            lbl_NetAmount.Top = gbBx_Misc.Top + gbBx_Misc.Height + 1
            lbl_NetAmount.Left = gbBx_Misc.Left
            pnl_ItemList.Width = gpBx_AddLess.Width - 100
            pnl_ALTotl.Height = 20
            ' The inner panels are sized to leave space for their total strips: pnl_flxTotal in
            ' the entry box and the 20 px pnl_ALTotl in the add/less box.
            Panel2.Height = gpBx_Entry.Height - pnl_flxTotal.Height - 1
            pnl_ALGrd.Height = gpBx_AddLess.Height - pnl_ALTotl.Height - 1
            pnl_flxMic.Left = gpBx_AddLess.Left
            pnl_flxMic.Top = gpBx_AddLess.Top + gpBx_AddLess.Height + 2
            pnl_flxMic.Width = gpBx_Entry.Width
            pnl_flxMic.Height = 45
            ' When REFERENCE_ACCOUNT is positive, EPT_NATURE "BPBILL" (compared in upper case)
            ' shows the link label in place of the slip fields. When it is not positive, the slip
            ' fields stay visible under the caption "Order No.:".
            If (REFERENCE_ACCOUNT > 0) Then
                TXT_REFAC.Enabled = True
                LBL_REFAC.Enabled = True
                Select Case EPT_NATURE.ToUpper
                    Case "BPBILL"
                        lnklbl_msg.Visible = True
                        lbl_pckslp.Visible = False
                        txt_pslipno.Visible = False
                    Case Else
                        lnklbl_msg.Visible = False
                        lbl_pckslp.Visible = True
                        txt_pslipno.Visible = True
                End Select
            Else
                TXT_REFAC.Enabled = False
                LBL_REFAC.Enabled = False
                lnklbl_msg.Visible = False
                lbl_pckslp.Text = "Order No.:"
                lbl_pckslp.Visible = True
                txt_pslipno.Visible = True
            End If

            AlignCtrls = True
            LBL_REFAC.Left = lbl_AcName.Left
            ' The reference account row is placed directly under PNL_CATLOG, so it follows
            ' wherever PNL_CATLOG has been placed.
            LBL_REFAC.Top = PNL_CATLOG.Top + PNL_CATLOG.Height
            TXT_REFAC.Left = txt_Account.Left
            TXT_REFAC.Top = LBL_REFAC.Top - 2
            TXT_REFAC.Width = txt_Account.Width
            ' The catalogue panel is enabled only when the option is exactly "1".
            CATLOG_ENBL = (APP_OPTIONS.CO_SALE_ENBL_CATLOG = "1")
            PNL_CATLOG.Enabled = CATLOG_ENBL

            ' The comparison with "NONE" is case-sensitive, so any other value, including lower
            ' case, enables the rate level controls.
            If APP_OPTIONS.CO_ITEM_RATE_LEVEL = "NONE" Then
                RATE_LVL_ENBLED = False
            Else
                RATE_LVL_ENBLED = True
            End If
            TXT_PCS.Enabled = RATE_LVL_ENBLED
            TXT_QTY.Enabled = RATE_LVL_ENBLED
            CMB_RATE_LVL.Enabled = RATE_LVL_ENBLED
        Catch ex As Exception
            ' Errors are reported with the method name and not rethrown, so the caller learns of a
            ' failure only through the Boolean result.
            Call Exceptions(ex.Message, "AlignCtrls")
        End Try

    End Function
End Class
