' Prepares the sales form for use. InitializeObjects reads the company state code and the WhatsApp
' flag, then sets up tax, party sub-list, salesman and terms data. After that it runs five setup
' steps in a fixed order (grid, entry pad, layout, misc info, misc defaults) and stops at the
' first one that returns False. AlignCtrls sizes the form to the screen and places each header
' field, group box, panel and button relative to its neighbours, using the screen width band and
' the feature flags. LoadDesignSubLst fills the sub-list grid for one taka, and ShowProcess swaps
' the progress panel with the status panel.
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Imports GARRETRA.Common
Imports GARRETRA.Options
Imports GARRETRA.UserAudit
Imports GARRETRA.common.comfunc
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Masters.Manager
Imports GARRETRA.licence
Imports C1.Framework
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports GARRETRA.Masters.Items
Imports GARRETRA.Masters.Laborers
Imports GARRETRA.lister
Imports GARRETRA.Masters.Products
Imports GARRETRA.Masters.Accounts
Imports GARRETRA.Transactions
Imports GARRETRA.Users
Imports EPTEngineEv
Imports DevExpress.XtraEditors
Imports GARRETRA.Messaging.Core
Imports GARRETRA.Messaging.BillMail
Imports DevExpress.XtraGrid.Views.Grid


Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds flx_subLsts for one taka. Stored rows whose taka matches are copied cell by cell
    ''' using the DataTable column names, so each of those columns must also exist in the grid. If
    ''' there are no matching rows, one starter row is added with a serial number, the given title,
    ''' 1 piece and the taka. Either way the totals are then recalculated and focus moves to the
    ''' grid.
    ''' </summary>
    Private Sub LoadDesignSubLst(ByVal ptaka As Integer, ptitle As String)
        Try
            With flx_subLsts
                .Redraw = False
                ' Keeps only the fixed header row, so lines left over from an earlier taka are
                ' dropped before the refill.
                .Rows.Count = 1
                Dim MYROW() As DataRow
                ' The filter compares taka as quoted text; for example, ptaka 5 gives the filter
                ' taka='5'.
                MYROW = DTBLE_DSUBLIST.Select("taka='" & ptaka.ToString & "'")
                Dim ROWADDED As Integer
                If MYROW.Length > 0 Then
                    For CNT As Integer = 0 To MYROW.Length - 1
                        ROWADDED = .Rows.Add().Index
                        For Each c As DataColumn In MYROW(CNT).Table.Columns
                            .Item(ROWADDED, c.ColumnName) = MYROW(CNT)(c)
                        Next
                    Next
                    ' After a refill the cursor goes to the last copied row's qty cell, and TopRow
                    ' scrolls that row into view at the top.
                    .Row = .Rows.Count - 1
                    .Col = .Cols("qty").Index
                    .TopRow = .Row
                Else
                    ROWADDED = .Rows.Add().Index
                    ' The serial comes from the new row's index; the first data row is index 1 and
                    ' becomes "001".
                    .Item(ROWADDED, "srno") = Format(ROWADDED, "000")
                    .Item(ROWADDED, "desg") = ptitle
                    .Item(ROWADDED, "pcs") = 1
                    .Item(ROWADDED, "taka") = ptaka
                    .Row = ROWADDED
                    .Col = .Cols("pcs").Index
                End If
                .Redraw = True
                SetSubLstTot()
                .Select()
            End With
        Catch EX As Exception
            ' Errors are reported through Exceptions with this method's name, and the grid may be
            ' left partly filled.
            Exceptions(EX.Message, "LoadDesignSubLst")
        End Try
    End Sub
    ''' <summary>
    ''' Gets or replaces the grid reference held in COPY_GRD.
    ''' </summary>
    Public Property ITEM_GRID() As C1.Win.C1FlexGrid.C1FlexGrid
        Get
            Return COPY_GRD
        End Get
        Set(value As C1.Win.C1FlexGrid.C1FlexGrid)
            COPY_GRD = value
        End Set
    End Property
    Private Sub SaleIxvezoBasicFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        FirstRun_for_textChange_AccountList = False
    End Sub

    ''' <summary>
    ''' With Shows True, the process panel is enabled, shown and brought in front, and the status
    ''' panel is hidden; False does the reverse. The label text is set in both cases, and the empty
    ''' default clears it.
    ''' </summary>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        pnl_MainProcess.Enabled = Shows
        If Shows = True Then
            pnl_status.Visible = False
            pnl_MainProcess.BringToFront()
        Else
            pnl_MainProcess.SendToBack()
            pnl_status.Visible = True
        End If
        pnl_MainProcess.Visible = Shows
        lbl_ProText.Text = ProText
        ' DoEvents lets the panel change paint at once even while the caller keeps working on the
        ' UI thread; pending input is processed too.
        System.Windows.Forms.Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Returns True only if all five checked setup functions succeed. The four Set calls before
    ''' them run first and their outcome is not checked. A failure jumps to theend and skips the
    ''' remaining steps.
    ''' </summary>
    Private Function InitializeObjects() As Boolean
        Dim ReturnFlag As Boolean = False
        ' Val turns the returned state code into a number; text that does not start with digits
        ' gives 0.
        state_code = Val(_ComnFunc.GetStateCode(_CompanyID, GARRETRA.Common.comfunc.STATECODEENUM.COMPANY, conn))
        whatsAppEnabled = _ComnFunc.WhatsAppEnabled(conn)
        SetTAXObjects()
        SetPartySubList()
        SetSalesManTerms()
        SetSManTermsData()

        If InitilizeGrd() = True Then
            ReturnFlag = True
        Else
            ReturnFlag = False
            GoTo theend
        End If


        If SetEntryPad(_EPTemplateID) = True Then
            ReturnFlag = True
        Else
            ReturnFlag = False
            GoTo theend
        End If

        If AlignCtrls() = True Then
            ReturnFlag = True
        Else
            ReturnFlag = False
            GoTo theend
        End If
        If SetMiscInfoGrd() Then
            ReturnFlag = True
        Else
            ReturnFlag = False
            GoTo theend
        End If
        If SetMisc_DefaultGrd() Then
            ReturnFlag = True
        Else
            ReturnFlag = False
            GoTo theend
        End If
theend:
        Return ReturnFlag
    End Function

    ''' <summary>
    ''' Returns True only if the whole layout runs without an exception. A caught exception is
    ''' reported and leaves False, which makes InitializeObjects stop before the misc grids.
    ''' </summary>
    Private Function AlignCtrls() As Boolean
        Dim ReturnFlag As Boolean = False
        Try
            pnl_flxMic.Visible = ALLOW_DESPATCH_DETAILS
            pnl_flxMic.Enabled = ALLOW_DESPATCH_DETAILS

            ' Sizes the form from the screen bounds; for example, a 1366 by 768 screen gives a
            ' form 1361 wide and 635 high, starting 78 pixels below the screen top.
            Me.Top = My.Computer.Screen.Bounds.Top + 78
            Me.Width = My.Computer.Screen.Bounds.Width - 5
            Me.Height = My.Computer.Screen.Bounds.Height - 133

            gpBx_Head_1.Top = 2
            gpBx_Head_1.Left = 2
            gpBx_Head_1.Width = Me.Width - 10
            gpBx_Head_1.Height = 91
            ' The bands use _ScreenWidth, not the bounds above: 800 to 999, 1024 to 1099, and
            ' everything else, including 1000 to 1023 and under 800, takes the last branch. With
            ' despatch details on, the entry box is shorter to leave room for pnl_flxMic below the
            ' add/less box.
            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                If ALLOW_DESPATCH_DETAILS = True Then
                    gpBx_Entry.Height = 160
                Else
                    gpBx_Entry.Height = 195
                End If
                ' If any of these five features is on, the account box is narrowed to leave room
                ' for the extra header combos on the right.
                If TAX_TYPE_ENABLE = True Or DHARA_SUB_LIST_ENBL = True Or ENBL_SALES_MAN = True Or ENBL_TERMS = True Or CATLOG_ENBL = True Then
                    txt_Account.Width = 100
                Else
                    txt_Account.Width = 240
                End If
                gpBx_AddLess.Height = 105
                ' For example, a header width of 1351 gives an add/less width of 1351 - 200 - 10 =
                ' 1141.
                gpBx_AddLess.Width = (gpBx_Head_1.Width) - (200) - 10
            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                If ALLOW_DESPATCH_DETAILS = True Then
                    gpBx_Entry.Height = 280
                Else
                    gpBx_Entry.Height = 339
                End If
                If TAX_TYPE_ENABLE = True Or DHARA_SUB_LIST_ENBL = True Or ENBL_SALES_MAN = True Or ENBL_TERMS = True Or CATLOG_ENBL = True Then
                    txt_Account.Width = 300
                Else
                    txt_Account.Width = 415
                End If
                gpBx_AddLess.Height = 135
                gpBx_AddLess.Width = (gpBx_Head_1.Width) - (281) - 10
            Else
                If ALLOW_DESPATCH_DETAILS = True Then
                    gpBx_Entry.Height = 260
                Else
                    gpBx_Entry.Height = 320
                End If
                If TAX_TYPE_ENABLE = True Or DHARA_SUB_LIST_ENBL = True Or ENBL_SALES_MAN = True Or ENBL_TERMS = True Or CATLOG_ENBL = True Then
                    txt_Account.Width = 500
                Else
                    txt_Account.Width = 760
                End If
                gpBx_AddLess.Height = 150
                ' Here the add/less box leaves 320 pixels for the misc group, so a width of 1351
                ' gives 1031.
                gpBx_AddLess.Width = (gpBx_Head_1.Width) - (320)
            End If
            ' The header is laid out left to right in label and box pairs, each placed a few
            ' pixels after the previous box's right edge; the second row sits 23 pixels below the
            ' first.
            lbl_PurcseAc.Left = gpBx_Head_1.Left + 5
            txt_MainAc.Width = txt_Account.Width
            txt_MainAc.Left = lbl_PurcseAc.Left + lbl_PurcseAc.Width + 2
            lbl_AcName.Top = lbl_PurcseAc.Top + 23
            lbl_AcName.Left = lbl_PurcseAc.Left

            txt_Account.Top = txt_MainAc.Top + 23
            txt_Account.Left = txt_MainAc.Left
            txt_Account.Tag = 0

            lbl_Voucher.Left = txt_MainAc.Left + txt_MainAc.Width + 5
            txt_VucherNo.Left = lbl_Voucher.Left + lbl_Voucher.Width + 2
            lbl_Voucher.Top = lbl_PurcseAc.Top
            txt_VucherNo.Top = txt_MainAc.Top

            lbl_BillNo.Left = txt_VucherNo.Left + txt_VucherNo.Width + 5
            lbl_BillNo.Top = lbl_Voucher.Top
            txt_Bill.Left = lbl_BillNo.Left + lbl_BillNo.Width + 10
            txt_Bill.Top = txt_VucherNo.Top
            txt_Bill.Tag = 0


            lbl_Date.Left = txt_Bill.Left + txt_Bill.Width + 5
            txtmsk_Date.Left = lbl_Date.Left + lbl_Date.Width + 5
            lbl_Date.Top = lbl_BillNo.Top
            txtmsk_Date.Top = txt_Bill.Top

            lbl_Challan.Left = lbl_Voucher.Left
            txt_Challan.Left = txt_VucherNo.Left
            lbl_Challan.Top = lbl_AcName.Top
            txt_Challan.Top = txt_Account.Top


            lbl_chDate.Left = lbl_BillNo.Left
            lbl_chDate.Top = lbl_Challan.Top
            txtmsk_chDate.Left = txt_Bill.Left
            txtmsk_chDate.Top = txt_Challan.Top

            ' When the exchange option is "1", the exchange-rate pair takes the third slot of the
            ' second row and shows the configured rate. Otherwise the purchase-order pair takes
            ' that slot and the rate is set to 0.
            If APP_OPTIONS.co_sale_enbl_excng_dlg = "1" Then
                lbl_pOrdr.Visible = False
                txtPurPrder.Visible = False
                lbl_excng.Left = lbl_Date.Left
                lbl_excng.Top = lbl_chDate.Top
                txt_encng.Left = txtmsk_Date.Left
                txt_encng.Top = txtmsk_chDate.Top
                lbl_excng.Visible = True
                txt_encng.Visible = True
                txt_encng.Value = APP_OPTIONS.co_sale_excng_rate

            Else
                lbl_excng.Visible = False
                txt_encng.Visible = False
                txt_encng.Value = 0
                lbl_pOrdr.Left = lbl_Date.Left
                lbl_pOrdr.Top = lbl_chDate.Top
                txtPurPrder.Left = txtmsk_Date.Left
                txtPurPrder.Top = txtmsk_chDate.Top
                lbl_pOrdr.Visible = True
                txtPurPrder.Visible = True

            End If

            ' Tax type and salesman are placed in the same spot right of the date, and terms goes
            ' below them using the tax-type width; this method does not decide which of them is
            ' visible.
            lbl_taxtype.Left = txtmsk_Date.Left + txtmsk_Date.Width + 10
            lbl_taxtype.Top = lbl_Date.Top
            cmb_taxtype.Left = lbl_taxtype.Left + lbl_taxtype.Width + 2
            cmb_taxtype.Top = txtmsk_Date.Top
            cmb_taxtype.Width = gpBx_Head_1.Width - cmb_taxtype.Left - 5

            ' Invoice type is placed from TXT_CFORM's current position, which this method does not
            ' move.
            lbl_invtype.Left = TXT_CFORM.Left + TXT_CFORM.Width + 5
            lbl_invtype.Top = Label30.Top
            cmb_invtype.Left = lbl_invtype.Left + lbl_invtype.Width + 2
            cmb_invtype.Top = TXT_CFORM.Top

            ' Category follows the purchase-order box's position even when that box is hidden by
            ' the exchange option.
            lblCat.Left = txtPurPrder.Left + txtPurPrder.Width + 2
            lblCat.Top = lbl_pOrdr.Top
            cmbCat.Left = lblCat.Left + lblCat.Width + 2
            cmbCat.Top = txtPurPrder.Top

            lbl_sale_man.Left = txtmsk_Date.Left + txtmsk_Date.Width + 10
            lbl_sale_man.Top = lbl_Date.Top
            cmb_sale_man.Left = lbl_taxtype.Left + lbl_taxtype.Width + 2
            cmb_sale_man.Top = txtmsk_Date.Top
            cmb_sale_man.Width = gpBx_Head_1.Width - cmb_taxtype.Left - 5

            lbl_terms.Left = lbl_taxtype.Left
            lbl_terms.Top = lbl_pOrdr.Top
            cmb_terms.Left = cmb_taxtype.Left
            cmb_terms.Top = txtPurPrder.Top
            cmb_terms.Width = cmb_taxtype.Width

            ' Vertical stack: the header group at top 2, 91 high, the entry group 2 pixels below
            ' it, and the add/less group 2 pixels below that.
            gpBx_Entry.Left = gpBx_Head_1.Left
            gpBx_Entry.Top = gpBx_Head_1.Top + gpBx_Head_1.Height + 2
            gpBx_Entry.Width = gpBx_Head_1.Width

            gpBx_AddLess.Left = gpBx_Entry.Left
            gpBx_AddLess.Top = gpBx_Entry.Top + gpBx_Entry.Height + 2

            ' The button row sits 65 pixels above the form bottom and runs right to left from
            ' Close, each button 3 pixels left of the previous one. The last three take copybill's
            ' Top.
            btn_Close.Top = Me.Height - 65
            btn_Close.Left = gpBx_Head_1.Width - btn_Close.Width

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
            btn_copybill.Top = btn_Previous.Top
            btn_copybill.Left = btn_Previous.Left - btn_copybill.Width - 3
            BTN_EWAY.Top = btn_copybill.Top
            BTN_EWAY.Left = btn_copybill.Left - BTN_EWAY.Width - 3
            btnEData.Top = btn_copybill.Top
            btnEData.Left = BTN_EWAY.Left - btnEData.Width - 3
            btnWhatApp.Top = btn_copybill.Top
            btnWhatApp.Left = btnEData.Left - btnWhatApp.Width - 3

            ' The process and status panels share one spot just above the buttons, and ShowProcess
            ' decides which one shows.
            pnl_MainProcess.Left = gpBx_Entry.Left
            pnl_MainProcess.Top = btn_Save.Top - 5
            pnl_status.Left = gpBx_Entry.Left
            pnl_status.Top = btn_Save.Top - 5

            ' The misc group fills the width to the right of the add/less group, and its height
            ' leaves room for the net amount label placed directly beneath it.
            gbBx_Misc.Left = gpBx_AddLess.Left + gpBx_AddLess.Width + 2
            gbBx_Misc.Top = gpBx_AddLess.Top
            gbBx_Misc.Width = gpBx_Entry.Width - gbBx_Misc.Left + 1
            gbBx_Misc.Height = gpBx_AddLess.Height - lbl_NetAmount.Height

            lbl_NetAmount.Top = gbBx_Misc.Top + gbBx_Misc.Height + 1
            lbl_NetAmount.Left = gbBx_Misc.Left

            pnl_ALTotl.Height = 20
            ' Each inner panel fills its group minus its total strip and 1 pixel.
            Panel2.Height = gpBx_Entry.Height - pnl_flxTotal.Height - 1
            pnl_ALGrd.Height = gpBx_AddLess.Height - pnl_ALTotl.Height - 1

            pnl_flxMic.Left = gpBx_AddLess.Left
            pnl_flxMic.Top = gpBx_AddLess.Top + gpBx_AddLess.Height + 2
            pnl_flxMic.Width = gpBx_Entry.Width
            pnl_flxMic.Height = 46
            ' The extra add/less box and its label show only when the option's numeric value is 1.
            If Val(APP_OPTIONS.co_sale_extra_al) = 1 Then
                TXT_EX_AL.Visible = True
                Label31.Visible = True
            Else
                TXT_EX_AL.Visible = False
                Label31.Visible = False
            End If
            ReturnFlag = True
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls")
        End Try
        Return ReturnFlag
    End Function
End Class
