' Sets up and drives a cutting-entry form. CommonSettings hides the tab headers, sets today's
' date, reads the C drive serial, clears the controls and builds the grids through SetGrd. FLX
' holds the entry rows in 17 columns addressed through _fcol, and FLX_TOTAL copies its layout so
' totals line up under it; SetColWidth keeps both grids' widths in step on resize. The party and
' product boxes open lister dialogs from key presses and keep the display text in Text and the id
' in Tag. Picking a party fills CMB_LOT with that party's lot numbers, and Enter there calls
' LoadLotData.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common.Enumerations

Partial Public Class xtraCutting
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when SetGrd succeeds and nothing throws. Any exception is shown with the
    ''' method name in brackets, and False is returned.
    ''' </summary>
    Private Function CommonSettings() As Boolean
        Dim RTN As Boolean = False
        Try
            TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            TAB_CTRL.TabStop = False

            TXT_DATE.EditValue = Now.Date

            ' The serial read here is passed later to GenerateVoucherNumber in AutoGenerations.
            _DSERIAL = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)

            ClearControl(True)

            RTN = SetGrd()
        Catch ex As Exception
            RTN = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[CommonSettings]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RTN
    End Function

    Private Sub AutoGenerations()
        ' The service returns one semicolon-separated string. For example "V1;C1;5" puts "V1" in
        ' TXT_VHNO and "C1" in TXT_CARDNO, and Me.Tag becomes 5.
        Dim RTN() As String = _Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.CuttingReport, _DSERIAL, _MENU_TYPE, _COMPANYID, _CONN, 0).Split(";")
        ' A reply with fewer than three parts, such as "V1;C1", is treated as a failure: the user
        ' sees an error and the form closes.
        If RTN.Length > 2 Then
            TXT_VHNO.Text = RTN(0)
            TXT_CARDNO.Text = RTN(1)
            ' A third part that isn't an integer makes Integer.Parse throw, and this method has no
            ' handler of its own.
            Me.Tag = Integer.Parse(RTN(2))

            Me.Text = "New Cutting Challan of " & _MENU_NAME & " [ Voucher " & RTN(0) & " ]"
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("Couldn't generate voucher no.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Applies the shared grid appearance, assigns the column indexes, and then configures FLX and
    ''' FLX_TOTAL. It returns False and shows the message if any step throws.
    ''' </summary>
    Private Function SetGrd() As Boolean
        Dim RTN As Boolean = False
        Try
            _Services.SetFlexGridAppearance(Me, _BCKCOLOR, 0, TextAlignEnum.RightCenter)

            ' These indexes address every FLX and FLX_TOTAL column. The highest one, 16, needs
            ' Cols.Count to be at least 17, so adding a column means changing both places.
            With _fcol
                .srno = 0
                .dqty = 1
                .qty = 2
                .mshort = 3
                .shrt_per = 4
                .fold = 5
                .cut = 6
                .actulpcs = 7
                .fmtrs = 8
                .pcs = 9
                .seconds = 10
                .outcut = 11
                .cutpcs = 12
                .gpid = 13
                .takarow = 14
                .outid = 15
                .contakarow = 16
            End With

            With FLX
                ' The grid starts with only the fixed header row and one fixed column, which is
                ' the serial-number column.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 17
                .Cols.Fixed = 1

                .Cols(_fcol.srno).Caption = "SR.NO"
                .Cols(_fcol.dqty).Caption = "GREY"
                .Cols(_fcol.qty).Caption = "FINISH"
                .Cols(_fcol.mshort).Caption = "SHORT MTR"
                .Cols(_fcol.shrt_per).Caption = "SHORT(%)"
                .Cols(_fcol.fold).Caption = "FOLD"
                .Cols(_fcol.cut).Caption = "CUT"
                .Cols(_fcol.actulpcs).Caption = "ACTUAL PCS"
                .Cols(_fcol.fmtrs).Caption = "FINISH MTR"
                .Cols(_fcol.pcs).Caption = "FINISH PCS"
                .Cols(_fcol.seconds).Caption = "SECOND"
                .Cols(_fcol.outcut).Caption = "OUT CUT"
                .Cols(_fcol.cutpcs).Caption = "CUT PCS"
                .Cols(_fcol.gpid).Caption = "GPID"
                .Cols(_fcol.takarow).Caption = "TAKAROW"
                .Cols(_fcol.outid).Caption = "OUTID"
                .Cols(_fcol.contakarow).Caption = "CONTAKAROW"

                .Cols(_fcol.srno).Width = 40
                .Cols(_fcol.dqty).Width = 90
                .Cols(_fcol.qty).Width = 90
                .Cols(_fcol.shrt_per).Width = 80
                .Cols(_fcol.fold).Width = 80
                .Cols(_fcol.cut).Width = 90
                .Cols(_fcol.actulpcs).Width = 80
                .Cols(_fcol.fmtrs).Width = 80
                .Cols(_fcol.pcs).Width = 80
                .Cols(_fcol.seconds).Width = 80
                .Cols(_fcol.outcut).Width = 80
                .Cols(_fcol.mshort).Width = 80
                .Cols(_fcol.cutpcs).Width = 80

                ' This 70 replaces the 90 set above. SetColWidth leaves the cut and serial-number
                ' widths as they are and shares the remaining space among the other visible
                ' columns.
                .Cols(_fcol.cut).Width = 70

                .Cols(_fcol.cut).DataType = GetType(Double)
                .Cols(_fcol.cut).Format = "0.000"

                .Cols(_fcol.fold).DataType = GetType(Double)
                .Cols(_fcol.fold).Format = "0.00"

                .Cols(_fcol.actulpcs).DataType = GetType(Integer)
                .Cols(_fcol.actulpcs).Format = "0"

                .Cols(_fcol.pcs).DataType = GetType(Integer)
                .Cols(_fcol.pcs).Format = "0"

                .Cols(_fcol.seconds).Width = 80
                .Cols(_fcol.seconds).DataType = GetType(Integer)
                .Cols(_fcol.seconds).Format = "0"

                .Cols(_fcol.outcut).Width = 80
                .Cols(_fcol.outcut).DataType = GetType(Integer)
                .Cols(_fcol.outcut).Format = "0"

                .Cols(_fcol.cutpcs).DataType = GetType(Double)
                .Cols(_fcol.cutpcs).Format = "0.00"

                .Cols(_fcol.dqty).StyleNew.BackColor = _BCKCOLOR
                .Cols(_fcol.qty).StyleNew.BackColor = _BCKCOLOR
                .Cols(_fcol.mshort).StyleNew.BackColor = _BCKCOLOR
                .Cols(_fcol.shrt_per).StyleNew.BackColor = _BCKCOLOR
                .Cols(_fcol.actulpcs).StyleNew.BackColor = _BCKCOLOR
                .Cols(_fcol.pcs).StyleNew.BackColor = _BCKCOLOR
                .Cols(_fcol.cutpcs).StyleNew.BackColor = _BCKCOLOR
                .Cols(_fcol.fmtrs).StyleNew.BackColor = _BCKCOLOR

                ' These four id columns are hidden, so SetColWidth gives them no share of the
                ' width.
                .Cols(_fcol.gpid).Visible = False
                .Cols(_fcol.takarow).Visible = False
                .Cols(_fcol.outid).Visible = False
                .Cols(_fcol.contakarow).Visible = False
            End With

            ' FLX_TOTAL is disabled so the user can't edit it. Its columns copy FLX's data type,
            ' format and visibility index by index, so each total formats and hides like the
            ' column above it.
            With FLX_TOTAL
                .Enabled = False
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = FLX.Cols.Count
                .Cols.Fixed = 1
                For I As Integer = 0 To FLX.Cols.Count - 1
                    .Cols(I).DataType = FLX.Cols(I).DataType
                    .Cols(I).Format = FLX.Cols(I).Format
                    .Cols(I).Visible = FLX.Cols(I).Visible
                    .Cols(I).StyleFixedNew.TextAlign = TextAlignEnum.RightCenter
                Next
            End With

            RTN = True
        Catch ex As Exception
            RTN = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetGrd]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RTN
    End Function

    ''' <summary>
    ''' The free width is FLX.Width minus a 20-pixel margin and the serial-number and cut widths,
    ''' split evenly over the other visible columns. For example, a width of 1000 with srno at 40
    ''' and cut at 70 leaves 870. Thirteen columns are visible, and eleven of them qualify, so each
    ''' gets CInt(870/11) = 79. If no column qualified, CC would be 0, and CInt of the infinite
    ''' quotient would throw into the Catch below.
    ''' </summary>
    Private Sub SetColWidth()
        Dim TW As Integer = 0
        Dim CC As Integer = 0
        Try
            With FLX
                TW = (.Width - TW) - 20 - .Cols(_fcol.srno).Width - .Cols(_fcol.cut).Width
                For I As Integer = 0 To .Cols.Count - 1
                    If .Cols(I).Visible = True Then
                        If I <> _fcol.srno And I <> _fcol.cut Then CC = CC + 1
                    End If
                Next
                TW = CInt(TW / CC)
                For I As Integer = 0 To .Cols.Count - 1
                    If .Cols(I).Visible = True Then
                        If I <> _fcol.srno And I <> _fcol.cut Then
                            .Cols(I).Width = TW
                        End If
                    End If
                Next
                ' This copy needs FLX_TOTAL to have at least as many columns as FLX, which SetGrd
                ' ensures by setting its count from FLX.
                For I As Integer = 0 To FLX.Cols.Count - 1
                    FLX_TOTAL.Cols(I).Width = .Cols(I).Width
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetColWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each resize recomputes the widths so both grids fill the form.
    ''' </summary>
    Private Sub xtraCutting_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetColWidth()
    End Sub

    ''' <summary>
    ''' The key is upper-cased before Asc, so lower-case letters also fall in 65 to 90. A dot clears
    ''' both the name and the id. A letter opens the party lister seeded with that letter and drops
    ''' the typed character. Space opens the lister seeded with the current text. Enter opens the
    ''' lister only when no party id is set yet.
    ''' </summary>
    Private Sub TXT_PARTY_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_PARTY.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46 '//DotKey
                TXT_PARTY.Text = ""
                TXT_PARTY.Tag = 0
            Case 65 To 90 '//alpha
                e.Handled = True
                Dim LST As New GARRETRA.Listers.acLister(_CONN)
                Dim DR As DataTable = LST.xShow(Me.MdiParent, e.KeyChar, GARRETRA.Common.Enumerations.ACCOUNTTYPES.PARTY, 0, _COMPANYID, False, 0, "")
                ' The lister returns Nothing when nothing is chosen, and the earlier text and id
                ' are then kept. Otherwise the first returned row supplies PARTY and P_ID.
                If IsNothing(DR) = False Then
                    TXT_PARTY.Text = DR.Rows(0).Item("PARTY")
                    TXT_PARTY.Tag = DR.Rows(0).Item("P_ID")
                End If
                LST.Dispose()
                ' The lot list is reloaded whenever a party id is present, even if the party is
                ' the same as before.
                If Val(TXT_PARTY.Tag) > 0 Then GetPartyLOTNumbers()
            Case 32 'SPACEBAR
                e.Handled = True
                Dim LST As New GARRETRA.Listers.acLister(_CONN)
                Dim DR As DataTable = LST.xShow(Me.MdiParent, TXT_PARTY.Text, GARRETRA.Common.Enumerations.ACCOUNTTYPES.PARTY, 0, _COMPANYID, False, 0, "")
                If IsNothing(DR) = False Then
                    TXT_PARTY.Text = DR.Rows(0).Item("PARTY")
                    TXT_PARTY.Tag = DR.Rows(0).Item("P_ID")
                End If
                LST.Dispose()
                If Val(TXT_PARTY.Tag) > 0 Then GetPartyLOTNumbers()
            Case 13 'ENTER
                ' When a party is already chosen, Enter skips the lister but still reloads that
                ' party's lots.
                If Val(TXT_PARTY.Tag) = 0 Then
                    e.Handled = True
                    Dim LST As New GARRETRA.Listers.acLister(_CONN)
                    Dim DR As DataTable = LST.xShow(Me.MdiParent, TXT_PARTY.Text, GARRETRA.Common.Enumerations.ACCOUNTTYPES.PARTY, 0, _COMPANYID, False, 0, "")
                    If IsNothing(DR) = False Then
                        TXT_PARTY.Text = DR.Rows(0).Item("PARTY")
                        TXT_PARTY.Tag = DR.Rows(0).Item("P_ID")
                    End If
                    LST.Dispose()
                End If
                If Val(TXT_PARTY.Tag) > 0 Then GetPartyLOTNumbers()
        End Select
    End Sub

    ''' <summary>
    ''' Works like the party handler but uses the product lister in master mode with cost rates. A
    ''' chosen row also fills TXT_CUT to three decimals, so a CUT of 1.5 shows as "1.500".
    ''' </summary>
    Private Sub TXT_PRODUCT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_PRODUCT.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46 '//DotKey
                TXT_PRODUCT.Text = ""
                TXT_PRODUCT.Tag = 0
            Case 65 To 90 '//alpha
                e.Handled = True
                Dim LST As New GARRETRA.Listers.xtraProLister(_CONN, ProductManageMode.MASTER)
                Dim DR As DataTable = LST.xShow(Me.MdiParent, e.KeyChar, _COMPANYID, 0, 0, RateType.COST, "")
                If IsNothing(DR) = False Then
                    TXT_PRODUCT.Text = DR.Rows(0).Item("DESC1")
                    TXT_PRODUCT.Tag = DR.Rows(0).Item("ITEMCODE")
                    TXT_CUT.Text = Val(DR.Rows(0).Item("CUT")).ToString("0.000")
                End If
                LST.Dispose()
                ' After a successful pick by letter or space, a Tab moves focus to the next
                ' control.
                If Val(TXT_PRODUCT.Tag) > 0 Then Call SendKeys.Send("{TAB}")
            Case 32 'SPACEBAR
                e.Handled = True
                Dim LST As New GARRETRA.Listers.xtraProLister(_CONN, ProductManageMode.MASTER)
                Dim DR As DataTable = LST.xShow(Me.MdiParent, TXT_PRODUCT.Text, _COMPANYID, 0, 0, RateType.COST, "")
                If IsNothing(DR) = False Then
                    TXT_PRODUCT.Text = DR.Rows(0).Item("DESC1")
                    TXT_PRODUCT.Tag = DR.Rows(0).Item("ITEMCODE")
                    TXT_CUT.Text = Val(DR.Rows(0).Item("CUT")).ToString("0.000")
                End If
                LST.Dispose()
                If Val(TXT_PRODUCT.Tag) > 0 Then Call SendKeys.Send("{TAB}")
            Case 13 'ENTER
                If Val(TXT_PRODUCT.Tag) = 0 Then
                    e.Handled = True
                    Dim LST As New GARRETRA.Listers.xtraProLister(_CONN, ProductManageMode.MASTER)
                    Dim DR As DataTable = LST.xShow(Me.MdiParent, TXT_PRODUCT.Text, _COMPANYID, 0, 0, RateType.COST, "")
                    If IsNothing(DR) = False Then
                        TXT_PRODUCT.Text = DR.Rows(0).Item("DESC1")
                        TXT_PRODUCT.Tag = DR.Rows(0).Item("ITEMCODE")
                        TXT_CUT.Text = Val(DR.Rows(0).Item("CUT")).ToString("0.000")
                    End If
                    LST.Dispose()
                End If
                ' On the Enter path focus goes straight to CMB_LOT instead of through a Tab key.
                If Val(TXT_PRODUCT.Tag) > 0 Then CMB_LOT.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the lot choices for the party id held in TXT_PARTY.Tag, shows a wait cursor while
    ''' it queries, and then tabs forward.
    ''' </summary>
    Private Sub GetPartyLOTNumbers()
        Try
            Me.Cursor = Cursors.WaitCursor

            With CMB_LOT
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                ' The blank first entry lets the combo be left with no lot selected.
                .Properties.Items.Add("")
                For Each DROW As DataRow In _COMNFNC.GetPartyLOTNumbers(CInt(Val(TXT_PARTY.Tag)), _COMPANYID, _CONN).Rows
                    .Properties.Items.Add(DROW("LOTNO"))
                Next
                .Properties.EndUpdate()
                Call SendKeys.Send("{TAB}")
            End With

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' EndUpdate runs here as well, so a failure partway through the load doesn't leave the
            ' combo stuck in update mode. The cursor is also reset.
            CMB_LOT.Properties.EndUpdate()
            Me.Cursor = Cursors.Default
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPartyLOTNumbers]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Only Enter triggers the lot load. All other keys pass through to the combo unchanged.
    ''' </summary>
    Private Sub CMB_LOT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CMB_LOT.KeyPress
        If Asc(e.KeyChar) = 13 Then LoadLotData()
    End Sub

End Class
