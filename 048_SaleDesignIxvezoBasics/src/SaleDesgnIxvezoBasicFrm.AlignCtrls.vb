' Sizes the form to the screen, then positions the header fields, the entry and add/less groups,
' the side group, the buttons and the extra panels. A screen-width band taken from _ScreenWidth
' fixes the account box width and the entry and add/less group heights. Every other position is
' then chained off those values and off controls already placed, so the order of assignments
' matters. ALLOW_DESPATCH_DETAILS shows or hides the pnl_flxMic strip and changes heights to make
' room for it. The function returns True only when every step completes; an exception is passed to
' Exceptions and False is returned.
Imports System.Math
Imports System.Data.OleDb
Imports System.String
Imports SaleDesignIxvezoBasics.BasicFileOpsFrm
Imports SaleDesignIxvezoBasics.BasicFileOpsFrm.ColDickeyAcs
Imports SaleDesignIxvezoBasics.FlexHelper
Imports SaleDesignIxvezoBasics.SaleDesgnIxvezoBasicFrm.AllClassFileAc
Imports Microsoft.VisualBasic
Imports MySql.Data.MySqlClient
Imports SaleDesignIxvezoBasics.CustmSaleDesgnFrm.DesignHelper
Imports SaleDesignIxvezoBasics.CustmSaleDesgnFrm.ColDickeyAcsIxvezo
Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

    '*******************************
    '**************************************************
	Private Function AlignCtrls() As Boolean
		' Stays False unless the last layout step is reached.
		Dim fnRturn As Boolean = False
		Try
            ' When despatch details are off, the panel is both hidden and disabled.
            pnl_flxMic.Visible = ALLOW_DESPATCH_DETAILS
			pnl_flxMic.Enabled = ALLOW_DESPATCH_DETAILS
			'**********
			Me.Top = My.Computer.Screen.Bounds.Top + 78
			Me.Width = My.Computer.Screen.Bounds.Width - 5
			Me.Height = My.Computer.Screen.Bounds.Height - 133
			'**********
			gpBx_Head_1.Top = 2
			gpBx_Head_1.Left = 2
			gpBx_Head_1.Width = Me.Width - 10
			gpBx_Head_1.Height = 75
			'*********************************
			If ((_ScreenWidth >= 800) And (_ScreenWidth < 1000)) Then
				txt_Account.Width = 197
				'******************
				If ALLOW_DESPATCH_DETAILS = True Then
					' With despatch details on, the entry group is shorter (170 instead of 205) so
					' the pnl_flxMic strip placed under the add/less group still fits.
					gpBx_Entry.Height = 170
				Else
					gpBx_Entry.Height = 205
				End If
				'*******************
				gpBx_AddLess.Height = 105
				gpBx_AddLess.Width = gpBx_Head_1.Width - 200
			ElseIf ((_ScreenWidth >= 1024) And (_ScreenWidth < 1100)) Then
				txt_Account.Width = 420
				'***********
				If ALLOW_DESPATCH_DETAILS = True Then
					gpBx_Entry.Height = 305
				Else
					gpBx_Entry.Height = 349
				End If
				'*******************
				gpBx_AddLess.Height = 135
				gpBx_AddLess.Width = gpBx_Head_1.Width - 267
			Else
				txt_Account.Width = 760
				'*******************
				If ALLOW_DESPATCH_DETAILS = True Then
					gpBx_Entry.Height = 290
				Else
					gpBx_Entry.Height = 330
				End If
				'*******************
				gpBx_AddLess.Height = 150
				gpBx_AddLess.Width = gpBx_Head_1.Width - 280
			End If
			'***************
			lbl_PurcseAc.Left = gpBx_Head_1.Left + 5
			' Must follow the band choice, because the main account box copies the width chosen
			' there and the later header fields start from its right edge.
			txt_MainAc.Width = txt_Account.Width
			txt_MainAc.Left = lbl_PurcseAc.Left + lbl_PurcseAc.Width + 2
			lbl_AcName.Top = lbl_PurcseAc.Top + 23
			lbl_AcName.Left = lbl_PurcseAc.Left
			txt_Account.Top = txt_MainAc.Top + 23
			txt_Account.Left = txt_MainAc.Left
			txt_Account.Tag = 0
			'*********
			lbl_Voucher.Left = txt_MainAc.Left + txt_MainAc.Width + 5
			txt_VucherNo.Left = lbl_Voucher.Left + lbl_Voucher.Width + 2
			lbl_Voucher.Top = lbl_PurcseAc.Top
			txt_VucherNo.Top = txt_MainAc.Top
			'********
			lbl_BillNo.Left = txt_VucherNo.Left + txt_VucherNo.Width + 5
			lbl_BillNo.Top = lbl_Voucher.Top
			txt_Bill.Left = lbl_BillNo.Left + lbl_BillNo.Width + 10
			txt_Bill.Top = txt_VucherNo.Top
			txt_Bill.Tag = 0
			'********
			lbl_Date.Left = txt_Bill.Left + txt_Bill.Width + 5
			txtmsk_Date.Left = lbl_Date.Left + lbl_Date.Width + 47
			lbl_Date.Top = lbl_BillNo.Top
			txtmsk_Date.Top = txt_Bill.Top
			'*******
			lbl_Challan.Left = lbl_Voucher.Left
			txt_Challan.Left = txt_VucherNo.Left
			lbl_Challan.Top = lbl_AcName.Top
			txt_Challan.Top = txt_Account.Top
			'**********
			lbl_chDate.Left = lbl_BillNo.Left
			lbl_chDate.Top = lbl_Challan.Top
			txtmsk_chDate.Left = txt_Bill.Left
			txtmsk_chDate.Top = txt_Challan.Top
			'********
			lbl_pOrdr.Left = lbl_Date.Left
			lbl_pOrdr.Top = lbl_chDate.Top
			txtPurPrder.Left = txtmsk_Date.Left
			txtPurPrder.Top = txtmsk_chDate.Top
			'*********
			MCalendar.Top = txtmsk_Date.Top + 24
			MCalendar.Left = txtmsk_Date.Left + 3
			'*********
			gpBx_Entry.Left = gpBx_Head_1.Left
			gpBx_Entry.Top = gpBx_Head_1.Top + gpBx_Head_1.Height + 2
			gpBx_Entry.Width = gpBx_Head_1.Width
			'*******************

			'*********
			gpBx_AddLess.Left = gpBx_Entry.Left
			' Depends on the band's gpBx_Entry.Height, so the add/less group follows the entry
			' group with a 2 px gap.
			gpBx_AddLess.Top = gpBx_Entry.Top + gpBx_Entry.Height + 2
			'********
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
			pnl_MainProcess.Left = gpBx_Entry.Left
			pnl_MainProcess.Top = btn_Save.Top - 5
			'********
			gbBx_Misc.Left = gpBx_AddLess.Left + gpBx_AddLess.Width + 2
			gbBx_Misc.Top = gpBx_AddLess.Top
			' Misc group fills the space right of add/less. Example: a 1280 screen gives a form
			' width of 1275 and a header width of 1265; with the Else band, add/less is 985 wide,
			' Misc left is 989 and its width is 1265 − 989 + 2 = 278.
			gbBx_Misc.Width = gpBx_Entry.Width - gbBx_Misc.Left + 2
			' Shortened by the net amount label's height so that label fits under it, level with
			' the add/less bottom.
			gbBx_Misc.Height = gpBx_AddLess.Height - lbl_NetAmount.Height
			lbl_NetAmount.Top = gbBx_Misc.Top + gbBx_Misc.Height + 1
			lbl_NetAmount.Left = gbBx_Misc.Left
			'*******
			pnl_AccList.Width = Me.Width - 220
			pnl_AccList.Height = gpBx_Head_1.Height + gpBx_Head_1.Height
			'*************
			pnl_ItemList.Width = gpBx_AddLess.Width - 100
			pnl_ALTotl.Height = 20
			' Inner grids leave room for their total panels, pnl_flxTotal here and the 20 px
			' pnl_ALTotl below.
			Panel2.Height = gpBx_Entry.Height - pnl_flxTotal.Height - 1
			pnl_ALGrd.Height = gpBx_AddLess.Height - pnl_ALTotl.Height - 1

			pnl_flxMic.Left = gpBx_AddLess.Left
			pnl_flxMic.Top = gpBx_AddLess.Top + gpBx_AddLess.Height + 2
			pnl_flxMic.Width = gpBx_Entry.Width
			pnl_flxMic.Height = 40

			pnl_desPrew.Left = flx_Entry.Left
			pnl_desPrew.Width = flx_Entry.Width
			pnl_desPrew.Top = gpBx_AddLess.Top + 1
			' Preview panel starts at the add/less top and, when despatch details are on, also
			' covers flx_Misc.
			If (ALLOW_DESPATCH_DETAILS = True) Then
				pnl_desPrew.Height = gpBx_AddLess.Height + flx_Misc.Height + 3
			Else
				pnl_desPrew.Height = gpBx_AddLess.Height + 3
			End If

			fnRturn = True

		Catch ex As Exception
			' A failure stops the remaining placements; controls already moved keep their new
			' values.
			Call Exceptions(ex.Message, "AlignCtrls")
		End Try
		Return fnRturn
	End Function 'AlignCtrls
End Class
