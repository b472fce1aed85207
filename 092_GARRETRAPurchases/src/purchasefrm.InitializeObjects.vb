' Partial form code that sets up and runs the purchase entry screen: it sizes and places the
' header, entry, add/less and misc areas for the current screen width, and it runs the setup steps
' in order, stopping at the first one that fails. It also shows and hides an account details panel
' under whichever account box has focus. It finds the next editable grid column for keyboard
' movement, shows a progress panel, and saves a column width through a stored procedure inside a
' transaction. The connection `conn` is shared by every database call here.
Imports System.Data
Imports MySql.Data
Imports MySql.Data.MySqlClient
Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the stored procedure inside its own transaction on `conn` and returns True only if
    ''' ExecuteNonQuery finished. The Finally block uses that return flag to choose between commit
    ''' and rollback. If BeginTransaction itself throws, `trn` stays Nothing, so nothing is
    ''' committed or rolled back. Any error is passed to Exceptions and False is returned. The wait
    ''' cursor is always reset.
    ''' </summary>
    Private Function UpdateEPTColumns(ByVal mTransID As Integer, ByVal mMasterTID As Integer, ByVal NewColWidth As Integer) As Boolean
        UpdateEPTColumns = False
        Dim cmd As MySqlCommand = Nothing
        Dim trn As MySqlTransaction = Nothing
        Try
            Cursor = Cursors.WaitCursor
            cmd = conn.CreateCommand()
            trn = conn.BeginTransaction()
            ' The command timeout is set to the same value as the connection timeout.
            cmd.CommandTimeout = conn.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "Update_inputdesign_child_ColWidths"
            cmd.Transaction = trn

            cmd.Parameters.AddWithValue("pScreenW", _ScreenWidth)
            cmd.Parameters.AddWithValue("pTrnasID", mTransID)
            cmd.Parameters.AddWithValue("pMasterTransID", mMasterTID)
            cmd.Parameters.AddWithValue("pColWidth", NewColWidth)
            cmd.ExecuteNonQuery()
            UpdateEPTColumns = True
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateEPTColumns # Hidden Call")
        Finally
            If trn IsNot Nothing Then
                If UpdateEPTColumns Then trn.Commit() Else trn.Rollback()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
            Cursor = Cursors.Default
        End Try
        Return UpdateEPTColumns
    End Function

    ''' <summary>
    ''' An account id of 0 always hides the panel, whatever `mshow` is. So a box whose Tag was never
    ''' set to an id, like `txt_Account` after AlignCtrls sets its Tag to 0, shows no details.
    ''' </summary>
    Private Sub ShowAccountInf(ByVal mshow As Boolean, ByVal acid As Integer)
        Try
            If acid = 0 Then
                pnl_acinfo.Visible = False
            Else
                If mshow Then
                    GetAcInfo(acid, conn)
                    ' Places the panel just under the control that has focus. For example, a
                    ' control with Top 30 and Height 20 puts the panel at Top 55, and 2 px to the
                    ' right of the control's left edge.
                    pnl_acinfo.Left = ActiveControl.Left + 2
                    pnl_acinfo.Top = ActiveControl.Top + ActiveControl.Height + 5
                    pnl_acinfo.Visible = True
                Else
                    pnl_acinfo.Visible = False
                End If

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowAccountInf")
        End Try

    End Sub
    ''' <summary>
    ''' Fills the detail labels from each row the account lookup returns, so with several rows the
    ''' last row's values stay on screen. With no rows, the labels keep whatever they showed before.
    ''' </summary>
    Private Sub GetAcInfo(ByVal acid As Integer, ByVal conn As MySql.Data.MySqlClient.MySqlConnection)
        Try
            For Each row As DataRow In Services.GetAccountMasterShower(acid, conn).Rows
                With row
                    lbl_party.Text = row("ACNAME")
                    ' Only ADDRESS is checked for DBNull and turned into an empty string.
                    LBL_ADDRESS.Text = IIf(IsDBNull(row("ADDRESS")), "", row("ADDRESS"))
                    LBL_CODE.Text = row("CODE")
                    lbl_pan.Text = row("PAN")
                    lbl_tin.Text = row("AcExiseNO")
                    LBL_BROKER.Text = row("BROKER")
                    lbl_trans.Text = row("TRANS")
                    lbl_phone.Text = row("PHONE")
                    lbl_remarks.Text = row("AcTERMS").ToString.Trim.ToUpper
                    ' Val turns the value into a number, and the format keeps two decimals, so 2.5
                    ' is shown as "2.50".
                    lbl_INF_dhara.Text = Val(row("AcDHARA")).ToString("0.00")
                    lbl_intrate.Text = Val(row("int_perc")).ToString("0.00")
                End With
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetAcInfo")
        Finally
        End Try
    End Sub
    Private Sub txt_Account_GotFocus(sender As Object, e As EventArgs) Handles txt_Account.GotFocus, txt_MainAc.GotFocus
        ' Both account boxes carry the account id in their Tag. Val turns a Tag that is missing or
        ' not a number into 0, and 0 hides the panel.
        ShowAccountInf(True, Val(sender.tag))
    End Sub

    Private Sub txt_Account_LostFocus(sender As Object, e As EventArgs) Handles txt_Account.LostFocus, txt_MainAc.LostFocus
        ShowAccountInf(False, 0)
    End Sub
    ''' <summary>
    ''' Clears the first-run flag before RefreshExistedBills runs.
    ''' </summary>
    Private Sub PurchaseIxvezoBasicFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.FirstRun_for_textChange_AccountList = False
        RefreshExistedBills()
    End Sub

    ''' <summary>
    ''' Returns the first visible column after `currentCol` whose cell in `currentRow` has a back
    ''' colour other than `_bckColor`. If there is none, it returns -2 when `currentRow` is the last
    ''' row, and -1 otherwise. For example, with 6 columns and `currentCol` 3, only columns 4 and 5
    ''' are checked.
    ''' </summary>
    Private Function FindNextEditableCol(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        Dim NextCol As Integer = -1
        Dim NewCol As Integer = currentCol + 1
        Dim TotVisibleCols = 0
        Try
            With flxGrd
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        TotVisibleCols += 1
                    End If
                Next
                ' When the next column lies past the end of the grid, -1 is returned.
                If NewCol > .Cols.Count Then

                    Return NextCol
                End If
                For i As Integer = NewCol To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If (.GetCellRange(currentRow, i, currentRow, i)).StyleDisplay.BackColor <> _bckColor Then
                            NextCol = i
                            Return NextCol
                        End If
                    End If
                Next
                ' -2 is returned only after the scan finds no editable column and the row is the
                ' grid's last one.
                If currentRow = .Rows.Count - 1 Then
                    NextCol = -2
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "FindNextEditableCol")
        End Try
        Return NextCol
    End Function

    ''' <summary>
    ''' Enabled, z-order and Visible all follow `Shows`, so a hidden panel is also disabled and sent
    ''' behind the other controls. DoEvents lets the panel and its text paint before the caller goes
    ''' on with long work on the UI thread.
    ''' </summary>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        pnl_MainProcess.Enabled = Shows
        If Shows Then
            pnl_MainProcess.BringToFront()

        Else
            pnl_MainProcess.SendToBack()
        End If
        pnl_MainProcess.Visible = Shows
        lbl_ProText.Text = ProText
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The state code is read for the company first. The results of SetTAXObjects and
    ''' SetPartySubList are not checked. After that, grid setup, entry pad, alignment, misc grid and
    ''' default grid run in that order. Each step runs only if the one before it returned True, so
    ''' the function returns True only when all five succeed.
    ''' </summary>
    Private Function InitializeObjects() As Boolean

        InitializeObjects = False
        state_code = Val(_ComnFunc.GetStateCode(_CompanyID, GARRETRA.Common.comfunc.STATECODEENUM.COMPANY, conn))
        SetTAXObjects()
        SetPartySubList()
        If InitilizeGrd() Then
            InitializeObjects = True
        Else
            InitializeObjects = False
            Exit Function
        End If
        If SetEntryPad(_EPTemplateID) Then
            InitializeObjects = True
        Else
            InitializeObjects = False
            Exit Function
        End If
        If AlignCtrls() Then
            InitializeObjects = True
        Else
            InitializeObjects = False
            Exit Function
        End If
        If SetMiscInfoGrd() Then
            InitializeObjects = True
        Else
            InitializeObjects = False
            Exit Function
        End If
        If SetMisc_DefaultGrd() Then
            InitializeObjects = True
        Else
            InitializeObjects = False
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Sizes the form to the screen and lays out every group box, label, box and button from it.
    ''' Returns True only if no exception occurs.
    ''' </summary>
    Private Function AlignCtrls() As Boolean
        AlignCtrls = False
        Try
            ' The despatch panel is shown and enabled only when ALLOW_DESPATCH_DETAILS is set. In
            ' each width band, the entry box is made shorter when it is set, to leave room for
            ' that panel.
            Me.pnl_flxMic.Visible = ALLOW_DESPATCH_DETAILS
            Me.pnl_flxMic.Enabled = ALLOW_DESPATCH_DETAILS
            Me.Top = My.Computer.Screen.Bounds.Top + 78
            Me.Width = My.Computer.Screen.Bounds.Width - 5
            Me.Height = My.Computer.Screen.Bounds.Height - 133

            gpBx_Head_1.Top = 2
            gpBx_Head_1.Left = 2
            gpBx_Head_1.Width = Me.Width - 10
            gpBx_Head_1.Height = 75
            ' There are three width bands: 800–999, 1024–1099, and everything else. The last band
            ' includes widths under 800, from 1000 to 1023, and 1100 and above. In each band the
            ' first `txt_Account` width is overwritten by the TAX_TYPE_ENABLE choice.
            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                txt_Account.Width = 197
                If ALLOW_DESPATCH_DETAILS Then
                    gpBx_Entry.Height = 170
                Else
                    gpBx_Entry.Height = 205
                End If
                If TAX_TYPE_ENABLE Then
                    txt_Account.Width = 150
                Else
                    txt_Account.Width = 340
                End If
                gpBx_AddLess.Height = 105
                gpBx_AddLess.Width = gpBx_Head_1.Width - 200
            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                txt_Account.Width = 420
                If ALLOW_DESPATCH_DETAILS Then
                    gpBx_Entry.Height = 299
                Else
                    gpBx_Entry.Height = 349
                End If
                If TAX_TYPE_ENABLE Then
                    txt_Account.Width = 300
                Else
                    txt_Account.Width = 563
                End If
                ' In this band, DHARA_SUB_LIST_ENBL overrides the tax-based width and sets it to
                ' 240.
                If DHARA_SUB_LIST_ENBL Then
                    txt_Account.Width = 240
                End If

                gpBx_AddLess.Height = 135
                gpBx_AddLess.Width = gpBx_Head_1.Width - 267
            Else
                txt_Account.Width = 760
                If ALLOW_DESPATCH_DETAILS Then
                    gpBx_Entry.Height = 290
                Else
                    gpBx_Entry.Height = 330
                End If
                If TAX_TYPE_ENABLE Or DHARA_SUB_LIST_ENBL Then
                    txt_Account.Width = 700
                Else
                    txt_Account.Width = 760
                End If
                gpBx_AddLess.Height = 150
                gpBx_AddLess.Width = gpBx_Head_1.Width - 320

            End If

            ' Every band loses 20 px of entry height here. For example, the 1024 band with
            ' despatch details gives 299 - 20 = 279.
            gpBx_Entry.Height = gpBx_Entry.Height - 20
            ' Because `txt_MainAc` adds back CHK_RCM.Width + 50, its final width does not depend
            ' on the checkbox width and is always the band width minus 70. For example, 563 gives
            ' 493.
            txt_Account.Width = txt_Account.Width - CHK_RCM.Width - 120
            lbl_PurcseAc.Left = gpBx_Head_1.Left + 5
            txt_MainAc.Width = txt_Account.Width + CHK_RCM.Width + 50
            txt_MainAc.Left = lbl_PurcseAc.Left + lbl_PurcseAc.Width + 2
            ' The header has two rows 23 px apart. Each label and box pair sits just to the right
            ' of the pair before it, and second-row items line up under the first-row ones.
            lbl_AcName.Top = lbl_PurcseAc.Top + 23
            lbl_AcName.Left = lbl_PurcseAc.Left
            txt_Account.Top = txt_MainAc.Top + 23
            txt_Account.Left = txt_MainAc.Left
            txt_Account.Tag = 0
            lbl_Voucher.Left = txt_MainAc.Left + txt_MainAc.Width + 5
            txt_VucherNo.Left = lbl_Voucher.Left + lbl_Voucher.Width + 2

            lbl_Voucher.Top = lbl_PurcseAc.Top
            txt_VucherNo.Top = txt_MainAc.Top
            CHK_RCM.Left = txt_Account.Left + txt_Account.Width + 5
            CHK_RCM.Top = txt_Account.Top


            lbl_BillNo.Left = lbl_Voucher.Left
            txt_Bill.Left = txt_VucherNo.Left
            lbl_BillNo.Top = lbl_AcName.Top
            txt_Bill.Top = txt_Account.Top
            txt_Bill.Tag = 0

            lbl_Challan.Left = txt_VucherNo.Left + txt_VucherNo.Width + 5
            txt_Challan.Left = lbl_Challan.Left + lbl_Challan.Width + 2
            lbl_Challan.Top = lbl_Voucher.Top
            txt_Challan.Top = txt_VucherNo.Top

            lbl_Date.Left = txt_Bill.Left + txt_Bill.Width + 5
            ' This works out to the same Left as `txt_Challan`, so the date box sits directly
            ' under the challan box.
            txtmsk_Date.Left = lbl_Challan.Left + lbl_Challan.Width + 2
            lbl_Date.Top = lbl_BillNo.Top
            txtmsk_Date.Top = txt_Bill.Top

            lbl_taxtype.Left = txt_Challan.Left + txt_Challan.Width + 10
            lbl_taxtype.Top = lbl_Challan.Top
            cmb_taxtype.Left = lbl_taxtype.Left + lbl_taxtype.Width + 2
            cmb_taxtype.Top = txt_Challan.Top

            ' The tax type combo stretches to 5 px short of the header's right edge, and the
            ' invoice type combo below it copies its position and width.
            cmb_taxtype.Width = gpBx_Head_1.Width - cmb_taxtype.Left - 5

            lbl_invtype.Left = lbl_taxtype.Left
            lbl_invtype.Top = lbl_Date.Top
            cmb_invtype.Left = cmb_taxtype.Left
            cmb_invtype.Top = txtmsk_Date.Top
            cmb_invtype.Width = cmb_taxtype.Width

            btn_dhara_list.Left = txt_Challan.Left + txt_Challan.Width + 5
            btn_dhara_list.Top = txt_Challan.Top - 2

            btn_dhara_list.Width = gpBx_Head_1.Width - btn_dhara_list.Left - 5

            lbl_dhara.Left = btn_dhara_list.Left
            lbl_dhara.Top = lbl_Date.Top
            txt_dhara.Left = lbl_dhara.Left + lbl_dhara.Width + 2
            txt_dhara.Top = txtmsk_Date.Top

            lbl_pakperc.Left = txt_dhara.Left + txt_dhara.Width + 2
            lbl_pakperc.Top = lbl_dhara.Top
            txt_pckperc.Left = lbl_pakperc.Left + lbl_pakperc.Width + 2
            txt_pckperc.Top = txt_dhara.Top

            lbl_packig.Left = txt_pckperc.Left + txt_pckperc.Width + 6
            lbl_packig.Top = lbl_pakperc.Top
            txt_packing.Left = lbl_packig.Left + lbl_packig.Width + 2
            txt_packing.Top = txt_pckperc.Top

            ' The calendar opens just under the date box.
            MCalendar.Top = txtmsk_Date.Top + 24
            MCalendar.Left = txtmsk_Date.Left + 3

            gpBx_Entry.Left = gpBx_Head_1.Left
            gpBx_Entry.Top = gpBx_Head_1.Top + gpBx_Head_1.Height + 2
            gpBx_Entry.Width = gpBx_Head_1.Width

            gpBx_AddLess.Left = gpBx_Entry.Left
            gpBx_AddLess.Top = gpBx_Entry.Top + gpBx_Entry.Height + 2


            ' The buttons are placed right to left, starting from Close at 65 px above the form's
            ' bottom, with a 3 px gap between each one and the next.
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
            btn_copybill.Top = btn_Previous.Top
            btn_copybill.Left = btn_Previous.Left - btn_copybill.Width - 3
            BTN_BARCOD.Top = btn_copybill.Top
            BTN_BARCOD.Left = btn_copybill.Left - BTN_BARCOD.Width - 3

            pnl_MainProcess.Left = gpBx_Entry.Left
            pnl_MainProcess.Top = btn_Save.Top - 5
            ' The misc box takes the width to the right of the add/less box. Its height leaves
            ' room for the net amount label, which goes directly below it, with the TDS amount
            ' label under that.
            gbBx_Misc.Left = gpBx_AddLess.Left + gpBx_AddLess.Width + 2
            gbBx_Misc.Top = gpBx_AddLess.Top
            gbBx_Misc.Width = gpBx_Entry.Width - gbBx_Misc.Left + 2
            gbBx_Misc.Height = gpBx_AddLess.Height - lbl_NetAmount.Height
            lbl_NetAmount.Top = gbBx_Misc.Top + gbBx_Misc.Height + 1
            lbl_NetAmount.Left = gbBx_Misc.Left

            LBL_TDSLESSAMT.Left = lbl_NetAmount.Left
            LBL_TDSLESSAMT.Top = lbl_NetAmount.Top + lbl_NetAmount.Height + 5


            pnl_ALTotl.Height = 20
            ' The inner panels fill their group boxes minus the height of their totals strips,
            ' with a 1 px margin.
            Panel2.Height = gpBx_Entry.Height - pnl_flxTotal.Height - 1
            pnl_ALGrd.Height = gpBx_AddLess.Height - pnl_ALTotl.Height - 1
            ' The despatch panel sits 2 px below the add/less box, as wide as the entry box and 40
            ' px high.
            pnl_flxMic.Left = gpBx_AddLess.Left
            pnl_flxMic.Top = gpBx_AddLess.Top + gpBx_AddLess.Height + 2
            pnl_flxMic.Width = gpBx_Entry.Width

            pnl_flxMic.Height = 40
            lbl_TDS_msg.Left = pnl_MainProcess.Left + 15
            lbl_TDS_msg.Top = pnl_MainProcess.Top + 15
            AlignCtrls = True
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls")
        End Try
    End Function
End Class
