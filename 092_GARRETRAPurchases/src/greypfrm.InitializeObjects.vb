' Prepares the purchase form's controls before use. InitializeObjects calls grid setup, the entry
' pad, control layout and the two misc grids in a fixed order and returns False at the first step
' that fails. AlignCtrls sizes the form from the screen bounds and then places the header controls
' as a chain: each label and box takes its Left or Top from controls placed just before it, so
' reordering those lines changes the layout. The layout branches on _ScreenWidth,
' ALLOW_DESPATCH_DETAILS, ENUMEPTSTYLE and REFERENCE_ACCOUNT_ID. ShowProcess raises or hides the
' progress panel during long work.
Imports C1.Win.C1FlexGrid
Imports NordeZa.SQLDb
Imports GARRETRA.Office.Common
Imports NordeZa.Common.Methods
Imports System.Data.OleDb
Imports NordeZa.Common
Imports GARRETRA.Purchases.StockReferenceMethods
Imports SystemFramework
Imports GARRETRA.Purchases.KnitSaleVoucherExtensionMethods
Imports NordeZa.Database
Imports NordeZa.Database.Locals
Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

#Region " Objects Initialization "

    ''' <summary>
    ''' Show or hide the process panel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")

        ' Enabled
        Me.pnl_MainProcess.Enabled = Shows

        ' BringToFront
        If Shows Then
            ' The panel is brought to the front when shown so that no other control covers it, and
            ' is sent back when hidden.
            Me.pnl_MainProcess.BringToFront()
        Else
            ' SendToBack 
            Me.pnl_MainProcess.SendToBack()
        End If

        Me.pnl_MainProcess.Visible = Shows
        ' When ProText is omitted it defaults to an empty string, so the label is cleared whenever
        ' the panel is hidden.
        Me.lbl_ProText.Text = ProText
        ' Pumps pending window messages so that the panel and its text repaint at once, even when
        ' the caller goes on with blocking work right after this call.
        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Initialize Objects
    ''' </summary>
    ''' <remarks></remarks>
    Private Function InitializeObjects() As Boolean

        ''Initialize Objects 

        If (Me.InitilizeGrd()) Then Else Return False

        ' Takes the template ID held in _EPTemplateID, so that field must be set before
        ' InitializeObjects runs.
        If (Me.SetEntryPad(Me._EPTemplateID)) Then Else Return False

        ' Layout runs after grid and entry pad setup and before the misc grids, and a False result
        ' here stops initialization.
        If (Me.AlignCtrls()) Then Else Return False

        If (Me.SetMiscInfoGrd()) Then Else Return False

        If (Me.SetMisc_DefaultGrd()) Then Else Return False

        Return True

    End Function

    ''' <summary>
    ''' To align Ctrals
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AlignCtrls() As Boolean

        Try
            ' The despatch details panel is shown and enabled only when despatch details are
            ' allowed; the same flag also picks the entry box height below.
            Me.pnl_flxMic.Visible = Me.ALLOW_DESPATCH_DETAILS
            Me.pnl_flxMic.Enabled = Me.ALLOW_DESPATCH_DETAILS

            With My.Computer
                ' With screen bounds of 1024 by 768, the form becomes 1019 wide and 635 high, 78
                ' pixels below the top of the screen.
                Me.Top = .Screen.Bounds.Top + 78
                Me.Width = .Screen.Bounds.Width - 5
                Me.Height = .Screen.Bounds.Height - 133

            End With

            ' gpBx_Head_1
            Me.gpBx_Head_1.Top = 2
            Me.gpBx_Head_1.Left = 2

            Me.gpBx_Head_1.Width = Me.Width - 10
            Dim GrpHght As Integer = 93
            Me.gpBx_Head_1.Height = GrpHght


            ' Widths from 1000 to 1023, widths of 1100 and up, and widths below 800 all fall
            ' through to the last branch. For example, a form 1019 wide gives a header 1009 wide,
            ' and at a _ScreenWidth of 1024 the add/less box becomes 1009 - 290 = 719.
            If (Me._ScreenWidth >= 800 And Me._ScreenWidth < 1000) Then

                Me.txt_MainAc.Width = 197
                If (Me.ALLOW_DESPATCH_DETAILS) Then
                    Me.gpBx_Entry.Height = 140
                Else
                    Me.gpBx_Entry.Height = 180
                End If
                Me.gpBx_AddLess.Height = 120
                Me.gpBx_AddLess.Width = Me.gpBx_Head_1.Width - 200

            ElseIf (Me._ScreenWidth >= 1024 And Me._ScreenWidth < 1100) Then


                Me.txt_MainAc.Width = 420
                If (Me.ALLOW_DESPATCH_DETAILS) Then
                    Me.gpBx_Entry.Height = 272
                Else
                    Me.gpBx_Entry.Height = 310
                End If
                Me.gpBx_AddLess.Height = 150
                Me.gpBx_AddLess.Width = Me.gpBx_Head_1.Width - 290


            Else

                Me.txt_MainAc.Width = 500
                If (Me.ALLOW_DESPATCH_DETAILS) Then
                    Me.gpBx_Entry.Height = 272
                Else
                    Me.gpBx_Entry.Height = 310
                End If
                Me.gpBx_AddLess.Height = 150
                Me.gpBx_AddLess.Width = Me.gpBx_Head_1.Width - 320


            End If

            ' The party account box and the checker combo take their width from the main account
            ' box, so the three stack as one column of equal width.
            Me.txt_Account.Width = Me.txt_MainAc.Width
            Me.cmb_Checker.Width = Me.txt_MainAc.Width

            Me.lbl_PurcseAc.Left = Me.gpBx_Head_1.Left + 5
            Me.txt_MainAc.Left = Me.lbl_PurcseAc.Left + Me.lbl_PurcseAc.Width + 2

            Me.lbl_PartyAc.Top = Me.lbl_PurcseAc.Top + 23
            Me.lbl_PartyAc.Left = Me.lbl_PurcseAc.Left

            Me.txt_Account.Top = Me.txt_MainAc.Top + 23
            Me.txt_Account.Left = Me.txt_MainAc.Left
            ' Tag is reset to 0 each time the layout runs, as is txt_Bill.Tag further down.
            Me.txt_Account.Tag = 0

            Me.lbl_Checker.Left = Me.lbl_PurcseAc.Left
            Me.lbl_Checker.Top = Me.lbl_PartyAc.Top + 23

            Me.cmb_Checker.Left = Me.txt_Account.Left
            Me.cmb_Checker.Top = Me.txt_Account.Top + 23


            ' The voucher column starts just to the right of the main account box, so its position
            ' follows the width chosen in the screen branch.
            Me.lbl_Voucher.Left = Me.txt_MainAc.Left + Me.txt_MainAc.Width + 5
            Me.txt_VucherNo.Left = Me.lbl_Voucher.Left + Me.lbl_Voucher.Width + 2

            Me.lbl_Voucher.Top = Me.lbl_PurcseAc.Top
            Me.txt_VucherNo.Top = Me.txt_MainAc.Top

            Me.lbl_Chker_Date.Left = Me.txt_VucherNo.Left + Me.txt_VucherNo.Width + 5
            Me.txtmsk_ChkrDate.Left = Me.lbl_Chker_Date.Left + Me.lbl_Chker_Date.Width + 2

            Me.lbl_Chker_Date.Top = Me.lbl_Voucher.Top
            Me.txtmsk_ChkrDate.Top = Me.txt_VucherNo.Top

            Me.lbl_BillNo.Left = Me.txt_Account.Left + Me.txt_Account.Width + 5
            Me.txt_Bill.Left = Me.txt_VucherNo.Left

            Me.lbl_BillNo.Top = Me.lbl_PartyAc.Top
            Me.txt_Bill.Top = Me.txt_Account.Top
            Me.txt_Bill.Tag = 0

            Me.lbl_Challan.Left = Me.lbl_BillNo.Left
            Me.lbl_Challan.Top = Me.lbl_Checker.Top

            Me.txt_Challan.Left = Me.txt_Bill.Left
            Me.txt_Challan.Top = Me.cmb_Checker.Top

            Me.lbl_Date.Left = Me.txt_Bill.Left + Me.txt_Bill.Width + 5
            ' txtmsk_Date uses the same formula as txtmsk_ChkrDate, so the bill date box lines up
            ' under the checker date box and not next to lbl_Date.
            Me.txtmsk_Date.Left = Me.lbl_Chker_Date.Left + Me.lbl_Chker_Date.Width + 2

            Me.lbl_Date.Top = Me.lbl_BillNo.Top
            Me.txtmsk_Date.Top = Me.txt_Bill.Top

            Me.lbl_ChDate.Left = Me.lbl_Date.Left
            Me.lbl_ChDate.Top = Me.lbl_Challan.Top

            Me.txtmsk_ChlnDate.Left = Me.txtmsk_Date.Left
            Me.txtmsk_ChlnDate.Top = Me.cmb_Checker.Top
            ' With the CalWeight style, the weight label and editor take the slot right of the
            ' checker date, and the godown controls move down a row. With any other style, the
            ' weight controls are hidden and the godown controls take that slot instead.
            If ENUMEPTSTYLE = EPTStyleEnum.CalWeight Then
                Me.lbl_iweht.Top = Me.lbl_Chker_Date.Top
                Me.lbl_iweht.Left = Me.txtmsk_ChkrDate.Left + Me.txtmsk_ChkrDate.Width + 2

                Me.numedt_we.Top = Me.txtmsk_ChkrDate.Top
                Me.numedt_we.Left = Me.lbl_iweht.Left + Me.lbl_iweht.Width + 2

                Me.lbl_Godwn.Top = Me.lbl_Date.Top
                Me.lbl_Godwn.Left = Me.lbl_iweht.Left

                Me.cmb_Godwn.Top = Me.txtmsk_Date.Top
                Me.cmb_Godwn.Left = Me.numedt_we.Left
                Me.lbl_iweht.Visible = True
                Me.numedt_we.Visible = True
            Else
                Me.lbl_iweht.Visible = False
                Me.numedt_we.Visible = False
                Me.lbl_Godwn.Top = Me.lbl_Chker_Date.Top
                Me.lbl_Godwn.Left = Me.txtmsk_ChkrDate.Left + Me.txtmsk_ChkrDate.Width + 5

                Me.cmb_Godwn.Top = Me.txtmsk_ChkrDate.Top
                Me.cmb_Godwn.Left = Me.lbl_Godwn.Left + Me.lbl_Godwn.Width + 2
            End If
            ' The order field appears only for a positive reference account ID, and it sits under
            ' the godown controls with the same width.
            If Me.REFERENCE_ACCOUNT_ID > 0 Then
                Me.lbl_porder.Visible = True
                Me.nedit_porder.Visible = True
                Me.lbl_porder.Left = Me.lbl_Godwn.Left
                Me.nedit_porder.Left = Me.cmb_Godwn.Left
                Me.nedit_porder.Width = Me.cmb_Godwn.Width
                Me.lbl_porder.Top = Me.lbl_ChDate.Top
                Me.nedit_porder.Top = Me.txtmsk_ChlnDate.Top
                ' Centers the voucher lister on the form. For a form 1019 wide and a lister 400
                ' wide, (1019 - 400) / 2 = 309.5, which CInt rounds to the even value 310.
                Me.gp_vhlister.Left = CInt((Me.Width - Me.gp_vhlister.Width) / 2)
                Me.gp_vhlister.Top = CInt((Me.Height - Me.gp_vhlister.Height) / 2)
            Else
                Me.lbl_porder.Visible = False
                Me.nedit_porder.Visible = False
                Me.gp_vhlister.Visible = False
            End If
            ' The calendar drops 24 pixels below the bill date box, just under it.
            Me.MCalendar.Top = Me.txtmsk_Date.Top + 24
            Me.MCalendar.Left = Me.txtmsk_Date.Left + 3

            ' gpBx_Entry
            Me.gpBx_Entry.Left = Me.gpBx_Head_1.Left
            ' The entry box sits 2 pixels below the header, whose height was fixed at 93 above.
            Me.gpBx_Entry.Top = Me.gpBx_Head_1.Top + Me.gpBx_Head_1.Height + 2
            Me.gpBx_Entry.Width = Me.gpBx_Head_1.Width

            ' gpBx_AddLess
            Me.gpBx_AddLess.Left = Me.gpBx_Entry.Left
            ' The add/less box depends on gpBx_Entry.Height, so it must be placed after that
            ' height is chosen in the screen branch.
            Me.gpBx_AddLess.Top = Me.gpBx_Entry.Top + Me.gpBx_Entry.Height + 2

            ' btn_Close & btn_Save
            Me.btn_Close.Top = Me.Height - 65
            ' Buttons are laid out right to left from Close, each 3 pixels left of the one before
            ' it, so a change in one button's width shifts all those to its left.
            Me.btn_Close.Left = Me.gpBx_Head_1.Width - 83

            Me.btn_Save.Top = Me.btn_Close.Top
            Me.btn_Save.Left = Me.btn_Close.Left - Me.btn_Save.Width - 3

            ' btn_Print
            Me.btn_Print.Top = Me.btn_Save.Top
            Me.btn_Print.Left = Me.btn_Save.Left - Me.btn_Print.Width - 3

            ' btn_Refresh
            Me.btn_Refresh.Top = Me.btn_Print.Top
            Me.btn_Refresh.Left = Me.btn_Print.Left - Me.btn_Refresh.Width - 3
            ' btn_Next
            Me.btn_Next.Top = Me.btn_Refresh.Top
            Me.btn_Next.Left = Me.btn_Refresh.Left - Me.btn_Next.Width - 3
            ' btn_Previous
            Me.btn_Previous.Top = Me.btn_Next.Top
            Me.btn_Previous.Left = Me.btn_Next.Left - Me.btn_Previous.Width - 3


            Me.pnl_MainProcess.Left = Me.gpBx_Entry.Left
            ' The process panel, the outstanding vouchers label and the TDS message all anchor
            ' near the button row at the bottom left.
            Me.pnl_MainProcess.Top = Me.btn_Save.Top - 5

            Me.lbl_outvhnos.Left = Me.pnl_MainProcess.Left
            Me.lbl_outvhnos.Top = Me.pnl_MainProcess.Top

            Me.gbBx_Misc.Left = Me.gpBx_AddLess.Left + Me.gpBx_AddLess.Width + 2
            Me.gbBx_Misc.Top = Me.gpBx_AddLess.Top
            Me.gbBx_Misc.Width = Me.gpBx_Entry.Width - Me.gbBx_Misc.Left + 2
            ' The misc box is made shorter than the add/less box by the net amount label's height,
            ' and the next line places that label right under it.
            Me.gbBx_Misc.Height = Me.gpBx_AddLess.Height - Me.lbl_NetAmount.Height

            Me.lbl_NetAmount.Top = Me.gbBx_Misc.Top + Me.gbBx_Misc.Height + 1
            Me.lbl_NetAmount.Left = Me.gbBx_Misc.Left

            'gpBx_Entry pnl_ItemList & pnl_ALTotl
            Me.pnl_ItemList.Width = Me.gpBx_AddLess.Width - 100
            ' This height must be set before pnl_ALGrd's height is worked out from it two steps
            ' below.
            Me.pnl_ALTotl.Height = 20

            'gpBx_Entry Panel2 & pnl_flxTotal
            Me.Panel2.Height = Me.gpBx_Entry.Height - Me.pnl_flxTotal.Height - 1

            'gpBx_AddLess pnl_ALGrd
            Me.pnl_ALGrd.Height = Me.gpBx_AddLess.Height - Me.pnl_ALTotl.Height - 1


            Me.pnl_flxMic.Left = Me.gpBx_AddLess.Left
            Me.pnl_flxMic.Top = Me.gpBx_AddLess.Top + Me.gpBx_AddLess.Height + 2
            Me.pnl_flxMic.Width = Me.gpBx_Entry.Width
            ' The despatch panel goes below the add/less box, across the full entry width.
            Me.pnl_flxMic.Height = 40


            Me.lbl_TDS_msg.Left = Me.pnl_MainProcess.Left + 15
            Me.lbl_TDS_msg.Top = Me.pnl_MainProcess.Top + 15

            ' The weight editor copies the godown combo's width, and this runs even when the
            ' editor is hidden.
            Me.numedt_we.Width = Me.cmb_Godwn.Width


            Return True


        Catch ex As Exception
            ' After the error is reported the function returns without a value, so it yields False
            ' and InitializeObjects stops there.
            Exceptions(ex.Message, "AlignCtrls")

        End Try

    End Function


#End Region

End Class
