' Sets up the sale return form. InitializeObjects fills in the company state code, the calendar's
' allowed range and today's dates, then runs grid, entry pad, layout and misc grid setup in a
' fixed order, stopping at the first step that reports failure. AlignCtrls sizes the form from the
' screen and positions each header, group and button from controls placed before it, so its
' statement order carries the layout. FindNextEditableCol lets grid navigation skip hidden cells
' and cells painted with _bckColor. ShowProcess raises or hides a progress panel with a message.
' FindNextEditableCol and AlignCtrls send errors to Me.Exceptions and return a failure value
' instead of throwing.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Masters.Item
Imports GARRETRA.Listers.Products
Imports GARRETRA.Common.comfunc
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validators.verify
Imports printdilog.Print
Imports GARRETRA.Service.SaleReturnService


Partial Public Class salereturnfrm
    Inherits Form

#Region "Control Declarations"



#End Region

#Region "Private Methods"

#Region "Common"


    ''' <summary>
    ''' Returns the first visible column to the right of currentCol whose cell back color differs
    ''' from _bckColor. It returns -2 when none is found on the grid's last row, and -1 when none is
    ''' found on any other row or on error. Example: six columns, 0 to 4 visible, column 3 colored
    ''' _bckColor; from currentCol 2 the scan skips 3 and returns 4, while from currentCol 4 the
    ''' range is empty and the last row gives -2.
    ''' </summary>
    Private Function FindNextEditableCol(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        Dim ColCounter As Integer = -1
        Dim NextCounter As Integer = currentCol + 1
        Dim TOtalCols As Integer = 0
        Try
            With flxGrd
                ' Records one past the index of the last visible column. That value then bounds
                ' the scan below as a column index.
                For C As Integer = 0 To .Cols.Count - 1
                    If .Cols(C).Visible = True Then
                        TOtalCols = C + 1
                    End If
                Next
                ' Returns -1 at once when currentCol lies past the last column.
                If NextCounter > .Cols.Count Then
                    Return ColCounter
                End If
                ' Stopping at TOtalCols - 1 keeps hidden trailing columns out of the scan. When
                ' currentCol is already the last visible column the range is empty, and the check
                ' below decides the result.
                For Col As Integer = NextCounter To TOtalCols - 1
                    If .Cols(Col).Visible = True Then
                        If .GetCellRange(currentRow, Col, currentRow, Col).StyleDisplay.BackColor <> _bckColor Then
                            ColCounter = Col
                            Return ColCounter
                        End If
                    End If
                Next
                ' Gives the caller a separate code for running off the end of the final row,
                ' distinct from -1 on earlier rows.
                If currentRow = .Rows.Count - 1 Then
                    ColCounter = -2
                End If
            End With
        Catch ex As Exception
            ' The exception path returns whatever ColCounter held at the time, normally -1.
            Me.Exceptions(ex.Message, "FindNextEditableCol")
        End Try
        Return ColCounter
    End Function
    ''' <summary>
    ''' Enabling, z-order and visibility all follow Shows. Calling with only False also clears the
    ''' label through the empty default ProText.
    ''' </summary>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        Me.pnl_MainProcess.Enabled = Shows
        If Shows = True Then
            Me.pnl_MainProcess.BringToFront()
        Else
            Me.pnl_MainProcess.SendToBack()
        End If
        Me.pnl_MainProcess.Visible = Shows
        Me.lbl_ProText.Text = ProText
        ' DoEvents lets the panel repaint before the caller continues with work on the UI thread.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Returns True only when all five setup steps succeed. Any failure exits early, leaving the
    ''' False assigned on the first line.
    ''' </summary>
    Private Function InitializeObjects() As Boolean
        InitializeObjects = False
        'Do NOT move this initilization
        Dim Othr_Loaded As Boolean = False
        ' Val turns a non-numeric state code into 0 instead of throwing.
        state_code = Val(_ComnFunc.GetStateCode(_CompanyID, GARRETRA.Common.comfunc.STATECODEENUM.COMPANY, conn))
        'Other Initializations
        Me.MCalendar.MinDate = validator.GetCompanyPediodStart(Me._CompanyID, Me.conn, _mnuType, "")
        Me.MCalendar.MaxDate = validator.GetCompanyPediodEnd(Me._CompanyID, Me.conn, 0, "")
        Me.txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
        Me.TXT_REFDT.Text = Now.Date.ToString("dd/MM/yyyy")
        'Resgister Grid
        If InitilizeGrd() = True Then
            Othr_Loaded = True
        Else
            Othr_Loaded = False
            ' Exit Function here skips the remaining setup steps and returns False.
            Exit Function
        End If
        If SetEntryPad(_EPTemplateID) = True Then
            Othr_Loaded = True
        Else
            Othr_Loaded = False
            Exit Function
        End If
        If AlignCtrls() = True Then
            Othr_Loaded = True
        Else
            Othr_Loaded = False
            Exit Function
        End If
        If SetMiscInfoGrd() = True Then
            Othr_Loaded = True
        Else
            Othr_Loaded = False
            Exit Function
        End If
        If SetMisc_DefaultGrd() = True Then
            Othr_Loaded = True
        Else
            Othr_Loaded = False
            Exit Function
        End If
        ' Othr_Loaded can only be True here, because every branch that sets it False also exits.
        Return Othr_Loaded
    End Function
    Private Function AlignCtrls() As Boolean
        Dim Done As Boolean = False
        Try
            ' MiscFlexPanel is shown and usable only when despatch details are allowed. In that
            ' case each width band below gives gpBx_Entry a smaller height, and the panel is
            ' placed under gpBx_AddLess.
            Me.MiscFlexPanel.Visible = ALLOW_DESPATCH_DETAILS
            Me.MiscFlexPanel.Enabled = ALLOW_DESPATCH_DETAILS
            Me.Top = (My.Computer.Screen.Bounds.Top + 78)
            Me.Width = My.Computer.Screen.Bounds.Width - 5
            Me.Height = My.Computer.Screen.Bounds.Height - 133
            Me.gpBx_Head_1.Top = 2
            Me.gpBx_Head_1.Left = 2
            Me.gpBx_Head_1.Width = Me.Width - 10
            Me.gpBx_Head_1.Height = 92
            ' Bands on _ScreenWidth are 800 to 999 and 1024 to 1099. Everything else, including
            ' below 800, 1000 to 1023 and 1100 up, takes the widest sizes.
            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                Me.txt_Account.Width = 197
                If Me.ALLOW_DESPATCH_DETAILS Then
                    Me.gpBx_Entry.Height = 151
                Else
                    Me.gpBx_Entry.Height = 186
                End If
                Me.gpBx_AddLess.Height = 105
                Me.gpBx_AddLess.Width = Me.gpBx_Head_1.Width - 200
            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                Me.txt_Account.Width = 420
                If Me.ALLOW_DESPATCH_DETAILS Then
                    Me.gpBx_Entry.Height = 286
                Else
                    Me.gpBx_Entry.Height = 330
                End If
                Me.gpBx_AddLess.Height = 135
                Me.gpBx_AddLess.Width = Me.gpBx_Head_1.Width - 267
            Else
                Me.txt_Account.Width = 760
                If Me.ALLOW_DESPATCH_DETAILS Then
                    Me.gpBx_Entry.Height = 271
                Else
                    Me.gpBx_Entry.Height = 311
                End If
                Me.gpBx_AddLess.Height = 150
                Me.gpBx_AddLess.Width = Me.gpBx_Head_1.Width - 320
            End If

            ' From here on, each control is placed from the Left, Top or Width of controls set
            ' earlier. Moving a statement above the one it reads from would use a stale value.
            Me.lbl_PurcseAc.Left = Me.gpBx_Head_1.Left + 5
            Me.txt_MainAc.Width = Me.txt_Account.Width
            Me.txt_MainAc.Left = lbl_PurcseAc.Left + lbl_PurcseAc.Width + 2

            Me.lbl_AcName.Top = lbl_PurcseAc.Top + 23
            Me.lbl_AcName.Left = lbl_PurcseAc.Left

            Me.txt_Account.Top = txt_MainAc.Top + 23
            Me.txt_Account.Left = txt_MainAc.Left
            ' Tag on txt_Account and txt_Bill is reset to 0 on every layout pass.
            Me.txt_Account.Tag = 0

            Me.Label1.Left = lbl_AcName.Left
            Me.Label1.Top = lbl_AcName.Top + 23

            Me.CMB_COMPANY.Left = txt_Account.Left
            Me.CMB_COMPANY.Top = txt_Account.Top + 23
            Me.CMB_COMPANY.Width = 150

            Me.lbl_invtype.Left = CMB_COMPANY.Left + CMB_COMPANY.Width + 4
            Me.lbl_invtype.Top = Label1.Top

            Me.cmb_invtype.Left = lbl_invtype.Left + lbl_invtype.Width + 2
            Me.cmb_invtype.Top = CMB_COMPANY.Top

            Me.RcmCheckBox.Left = cmb_invtype.Left + cmb_invtype.Width + 4
            Me.RcmCheckBox.Top = cmb_invtype.Top

            ' The voucher, challan and sbill columns chain rightward from the end of txt_MainAc,
            ' each label followed by its text box 2 pixels later.
            Me.lbl_Voucher.Left = txt_MainAc.Left + txt_MainAc.Width + 5
            Me.txt_VucherNo.Left = lbl_Voucher.Left + lbl_Voucher.Width + 2
            Me.lbl_Voucher.Top = lbl_PurcseAc.Top
            Me.txt_VucherNo.Top = txt_MainAc.Top

            Me.lbl_BillNo.Left = txt_Account.Left + txt_Account.Width + 5
            Me.txt_Bill.Left = txt_VucherNo.Left
            Me.lbl_BillNo.Top = lbl_AcName.Top
            Me.txt_Bill.Top = txt_Account.Top
            Me.txt_Bill.Tag = 0

            Me.lbl_Challan.Left = txt_VucherNo.Left + txt_VucherNo.Width + 5
            Me.txt_Challan.Left = lbl_Challan.Left + lbl_Challan.Width + 2
            Me.lbl_Challan.Top = lbl_Voucher.Top
            Me.txt_Challan.Top = txt_VucherNo.Top


            Me.lbl_Date.Left = lbl_Voucher.Left
            Me.lbl_Date.Top = Label1.Top
            Me.txtmsk_Date.Left = txt_Bill.Left
            Me.txtmsk_Date.Top = CMB_COMPANY.Top

            Me.LBL_REFDT.Left = lbl_Challan.Left
            Me.LBL_REFDT.Top = lbl_BillNo.Top
            Me.TXT_REFDT.Left = txt_Challan.Left
            Me.TXT_REFDT.Top = txt_Bill.Top

            Me.LBL_TARIFNO.Left = LBL_REFDT.Left
            Me.LBL_TARIFNO.Top = lbl_Date.Top
            Me.TXT_TARIF.Left = TXT_REFDT.Left
            Me.TXT_TARIF.Top = txtmsk_Date.Top


            Me.lbl_sbill.Left = txt_Challan.Left + txt_Challan.Width + 5
            Me.lbl_sbill.Top = lbl_Challan.Top
            Me.txt_sbill.Left = lbl_sbill.Left + lbl_sbill.Width + 2
            Me.txt_sbill.Top = txt_Challan.Top

            Me.lbl_totrg.Left = lbl_sbill.Left
            Me.lbl_totrg.Top = lbl_Date.Top
            Me.txt_totrg.Left = txt_sbill.Left
            Me.txt_totrg.Top = txtmsk_Date.Top
            Me.txt_totrg.Width = txt_sbill.Width

            Me.OrgDateLabel.Left = lbl_sbill.Left
            Me.OrgDateLabel.Top = LBL_REFDT.Top
            Me.TXT_ORG_DT.Left = txt_sbill.Left
            Me.TXT_ORG_DT.Top = TXT_REFDT.Top

            ' The calendar drops 24 pixels below the date box so it opens under it.
            Me.MCalendar.Top = txtmsk_Date.Top + 24
            Me.MCalendar.Left = txtmsk_Date.Left + 3

            Me.gpBx_Entry.Left = gpBx_Head_1.Left
            Me.gpBx_Entry.Top = gpBx_Head_1.Top + gpBx_Head_1.Height + 2
            Me.gpBx_Entry.Width = gpBx_Head_1.Width

            Me.gpBx_AddLess.Left = gpBx_Entry.Left
            ' gpBx_AddLess.Top depends on the gpBx_Entry.Height chosen in the width bands above.
            Me.gpBx_AddLess.Top = gpBx_Entry.Top + gpBx_Entry.Height + 2

            ' Buttons run right to left from btn_Close, each 3 pixels left of the previous one.
            Me.btn_Close.Top = Me.Height - 65
            Me.btn_Close.Left = Me.gpBx_Head_1.Width - 83

            Me.btn_Save.Top = btn_Close.Top
            Me.btn_Save.Left = btn_Close.Left - btn_Save.Width - 3
            Me.btn_Print.Top = btn_Save.Top
            Me.btn_Print.Left = btn_Save.Left - btn_Print.Width - 3
            Me.btn_Refresh.Top = btn_Print.Top
            Me.btn_Refresh.Left = btn_Print.Left - btn_Refresh.Width - 3
            Me.btn_Next.Top = btn_Refresh.Top
            Me.btn_Next.Left = btn_Refresh.Left - btn_Next.Width - 3
            Me.btn_Previous.Top = btn_Next.Top
            Me.btn_Previous.Left = btn_Next.Left - btn_Previous.Width - 3
            Me.btnEData.Top = btn_Previous.Top
            Me.btnEData.Left = btn_Previous.Left - btnEData.Width - 3
            Me.pnl_MainProcess.Left = gpBx_Entry.Left
            Me.pnl_MainProcess.Top = btn_Save.Top - 5

            ' gbBx_Misc takes the width remaining to the right of gpBx_AddLess. Example with a
            ' 1024-wide screen and _ScreenWidth 1024: form width 1019, head width 1009, AddLess
            ' width 742, Misc left 746, Misc width 1009 - 746 + 2 = 265.
            Me.gbBx_Misc.Left = gpBx_AddLess.Left + gpBx_AddLess.Width + 2
            Me.gbBx_Misc.Top = gpBx_AddLess.Top
            Me.gbBx_Misc.Width = gpBx_Entry.Width - gbBx_Misc.Left + 2
            ' Misc height is reduced by the label's height so lbl_NetAmount fits directly below it
            ' inside the add/less band.
            Me.gbBx_Misc.Height = gpBx_AddLess.Height - lbl_NetAmount.Height

            Me.lbl_NetAmount.Top = gbBx_Misc.Top + gbBx_Misc.Height + 1
            Me.lbl_NetAmount.Left = gbBx_Misc.Left
            Me.LBL_TDSLESSAMT.Left = lbl_NetAmount.Left
            Me.LBL_TDSLESSAMT.Top = lbl_NetAmount.Top + lbl_NetAmount.Height + 5

            Me.pnl_ItemList.Width = Me.gpBx_AddLess.Width - 100

            Me.pnl_ALTotl.Height = 20
            ' The inner panels take their group's height minus the total strip and one pixel, so
            ' the totals stay visible beneath the grids.
            Me.Panel2.Height = Me.gpBx_Entry.Height - pnl_flxTotal.Height - 1
            Me.ItemGridPanel.Height = gpBx_AddLess.Height - Me.pnl_ALTotl.Height - 1


            Me.MiscFlexPanel.Left = gpBx_AddLess.Left
            Me.MiscFlexPanel.Top = gpBx_AddLess.Top + gpBx_AddLess.Height + 2
            Me.MiscFlexPanel.Width = gpBx_Entry.Width
            Me.MiscFlexPanel.Height = 40

            Done = True
        Catch ex As Exception
            Me.Exceptions(ex.Message, "AlignCtrls")
        End Try
        ' Done is still False if any assignment above threw, which makes InitializeObjects stop.
        Return Done
    End Function

#End Region

#End Region

End Class
