' Sets up and tears down the GSTR-2 reconciliation form. xShow attaches the form to an MDI parent,
' stores the company, year and user in fields, and runs SetCtrls. SetCtrls resets the matching
' state and lays out four C1FlexGrid grids: a GSTR1 grid and a GSTR2 grid, each with a totals grid
' that copies its columns. The form is shown only when SetCtrls succeeds. Otherwise CloseMe drops
' the helper references, closes the connection and disposes the form. The FormClosing handler
' calls CloseMe too, using the _isClosing flag so that CloseMe does not dispose the form while it
' is already closing.
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Partial Public Class xtrarRconcileGSTR2
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' The four width calls run only after a successful SetCtrls and after Show. Each one reads the
    ''' party index from _fcol or _fcolgst2, and those indexes are only filled by SetCtrls, so the
    ''' calls cannot move ahead of it.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal Coid As Integer, ByVal acyear As String, ByVal userID As Integer)
        Me.MdiParent = parant
        Me.Text = "Reconciliation of GSTR-2"
        _COID = Coid
        _ACYEAR = acyear
        _USERID = userID
        If SetCtrls() = True Then
            Me.Show()
            _COMON.SetEntryEditorColumnWidth(FLX_GSTR1, _fcol.party)
            _COMON.SetEntryEditorColumnWidth(FLX_GSTR1_TOT, _fcol.party)
            _COMON.SetEntryEditorColumnWidth(FLX_GSTR2, _fcolgst2.party)
            _COMON.SetEntryEditorColumnWidth(FLX_GSTR2_TOT, _fcolgst2.party)
        Else
            ' _isClosing is still False here, so CloseMe disposes the form itself and it is never
            ' shown. The caller must not use this instance again after a failed xShow.
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Set only by the FormClosing handler. It tells CloseMe to leave disposal of the form to the
    ''' close sequence instead of calling Dispose itself.
    ''' </summary>
    Private _isClosing As Boolean = False
    ''' <summary>
    ''' Shared teardown, used both when setup fails and when the form is closing. The empty Catch
    ''' swallows disposal errors, so the Finally block still reaches the connection. When the form
    ''' is closing, the close sequence disposes the form itself.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMON = Nothing
            _CTRLBIND = Nothing
            _VALIDATOR = Nothing
            If Not _isClosing Then
                Me.Dispose(True)
                GC.SuppressFinalize(Me)
            End If
        Catch ex As Exception
        Finally
            ' Close and Dispose run together, and only when the connection exists and is not
            ' already in the Closed state.
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                    _CONN.Dispose()
                End If
            End If
        End Try
    End Sub
    Private Sub xtraGST2JsonCompare_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' If another handler has cancelled the close, teardown is skipped, so the form stays open
        ' with its helpers and connection intact.
        If e.Cancel Then Exit Sub
        ' The flag is raised before CloseMe runs, so that CloseMe takes the branch that skips
        ' Dispose.
        _isClosing = True
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        ' The bill id is reset before closing. Me.Close raises FormClosing, which runs CloseMe to
        ' do the teardown.
        _CURRENT_BILL_ID = 0
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True only if every step below finishes. The first exception stops the remaining
    ''' steps, which can leave the grids partly configured, and shows an error. The method then
    ''' returns False, and xShow calls CloseMe.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim iReturn As Boolean = False
        Try
            ' Clears the matching state: no month, zero matched count, row and bill id, a counter
            ' label of "0", and the timer off.
            _JSON_MONTH = ""
            _MATCHED = 0
            _CURRENT_ROW = 0
            _CURRENT_BILL_ID = 0
            LBL_COUNTER.Text = "0"
            TMR.Enabled = False
            CMB_DATA.SelectedIndex = 0
            TAB_CTRL.ShowHeaderFocus = DefaultBoolean.False
            ' With the tab headers hidden, the user cannot switch tab pages, so any page change
            ' has to be made from code.
            TAB_CTRL.ShowTabHeader = DefaultBoolean.False
            PBAR.EditValue = 0
            LBL_GSTR2_MSG.Text = " "
            LBL_GSTR1_MSG.Text = " "
            ' Match, Fix and Manual all start disabled.
            BTN_MATCH.Enabled = False
            BTN_FIX.Enabled = False
            BTN_MANUAL.Enabled = False
            ' Fills CMB_MONTH with month names. This call and the others on _CTRLBIND, _COMON and
            ' _Services need those fields to be set before xShow runs. If one is Nothing, the
            ' exception fails setup.
            _CTRLBIND.SetMonthNameCheckedCombo(CMB_MONTH, False, False)
            '----------------Columns position for GSTR1 Grid----------------------
            With _fcol
                .srno = 0
                .sel = 1
                .ctin = 2
                .party = 3
                .idt = 4
                .inum = 5
                .txval = 6
                .rt = 7
                .iamt = 8
                .camt = 9
                .samt = 10
                .csamt = 11
                .val = 12
                .rchrg = 13
                .nt_num = 14
                .nt_dt = 15
                .ntty = 16
                .rsn = 17
                .chksum = 18
            End With
            With FLX_GSTR1
                _COMON.SetGridApperance(FLX_GSTR1, C1.Win.C1FlexGrid.SelectionModeEnum.Row, True, False, True, False)

                ' Leaves only the fixed header row and no data rows. One fixed column holds the
                ' serial number.
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' 19 columns cover indexes 0 through 18, so chksum at 18 is the last one.
                .Cols.Count = 19
                .Cols.Fixed = 1
                .Cols(_fcol.srno).Caption = "SRNO"
                .Cols(_fcol.sel).Caption = "OK"
                .Cols(_fcol.ctin).Caption = "GSTIN"
                .Cols(_fcol.party).Caption = "PARTY"
                .Cols(_fcol.idt).Caption = "DATE"
                .Cols(_fcol.inum).Caption = "BILL"
                .Cols(_fcol.txval).Caption = "TAX. AMT"
                .Cols(_fcol.rt).Caption = "%"
                .Cols(_fcol.iamt).Caption = "IGST"
                .Cols(_fcol.camt).Caption = "CGST"
                .Cols(_fcol.samt).Caption = "SGST"
                .Cols(_fcol.csamt).Caption = "CESS"
                .Cols(_fcol.val).Caption = "VALUE"
                .Cols(_fcol.rchrg).Caption = "RCM"
                .Cols(_fcol.nt_num).Caption = "NOTE"
                .Cols(_fcol.nt_dt).Caption = "DATE"
                .Cols(_fcol.ntty).Caption = "TYPE"
                .Cols(_fcol.rsn).Caption = "REASON"
                .Cols(_fcol.chksum).Caption = "CHKSUM"
                .Cols(_fcol.srno).Width = 45
                .Cols(_fcol.sel).Width = 30

                .Cols(_fcol.ctin).Width = 130
                .Cols(_fcol.party).Width = 250
                .Cols(_fcol.idt).Width = 80
                .Cols(_fcol.inum).Width = 80
                .Cols(_fcol.txval).Width = 90
                .Cols(_fcol.rt).Width = 40
                .Cols(_fcol.iamt).Width = 70
                .Cols(_fcol.camt).Width = 80
                .Cols(_fcol.samt).Width = 80
                .Cols(_fcol.csamt).Width = 70
                .Cols(_fcol.val).Width = 90
                .Cols(_fcol.rchrg).Width = 40
                .Cols(_fcol.nt_num).Width = 80
                .Cols(_fcol.nt_dt).Width = 80
                .Cols(_fcol.ntty).Width = 40
                .Cols(_fcol.rsn).Width = 150

                .Cols(_fcol.inum).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(_fcol.rchrg).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Cols(_fcol.ntty).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ' A Boolean column is drawn by C1FlexGrid as a check box in each row.
                .Cols(_fcol.sel).DataType = GetType(Boolean)
                ' The money and rate columns hold Double values shown with two decimals. For
                ' example, 1234.5 displays as 1234.50 and 18 as 18.00.
                .Cols(_fcol.txval).DataType = GetType(Double)
                .Cols(_fcol.txval).Format = "0.00"
                .Cols(_fcol.rt).DataType = GetType(Double)
                .Cols(_fcol.rt).Format = "0.00"
                .Cols(_fcol.iamt).DataType = GetType(Double)
                .Cols(_fcol.iamt).Format = "0.00"
                .Cols(_fcol.camt).DataType = GetType(Double)
                .Cols(_fcol.camt).Format = "0.00"
                .Cols(_fcol.samt).DataType = GetType(Double)
                .Cols(_fcol.samt).Format = "0.00"
                .Cols(_fcol.csamt).DataType = GetType(Double)
                .Cols(_fcol.csamt).Format = "0.00"
                .Cols(_fcol.val).DataType = GetType(Double)
                .Cols(_fcol.val).Format = "0.00"
                ' RCM stays visible, while the note number, note date, note type, reason and
                ' checksum are hidden. Hidden cells still hold their values for use in code.
                .Cols(_fcol.rchrg).Visible = True
                .Cols(_fcol.nt_num).Visible = False
                .Cols(_fcol.nt_dt).Visible = False
                .Cols(_fcol.ntty).Visible = False
                .Cols(_fcol.rsn).Visible = False
                .Cols(_fcol.chksum).Visible = False
            End With
            ' The totals grid copies the width, data type, format and visibility of each FLX_GSTR1
            ' column by index, so its columns line up under the main grid. It must be set up after
            ' FLX_GSTR1. Captions and alignment are not copied, and the grid starts with only its
            ' fixed row.
            With FLX_GSTR1_TOT
                _COMON.SetGridApperance(FLX_GSTR1_TOT, C1.Win.C1FlexGrid.SelectionModeEnum.Row, False, False, False, False)
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = FLX_GSTR1.Cols.Count
                .Cols.Fixed = 1
                For iCount = 0 To .Cols.Count - 1
                    .Cols(iCount).Width = FLX_GSTR1.Cols(iCount).Width
                    .Cols(iCount).DataType = FLX_GSTR1.Cols(iCount).DataType
                    .Cols(iCount).Format = FLX_GSTR1.Cols(iCount).Format
                    .Cols(iCount).Visible = FLX_GSTR1.Cols(iCount).Visible
                Next

            End With
            '----------------Columns position for GSTR2 Grid----------------------
            With _fcolgst2
                .srno = 0
                .sel = 1
                .ctin = 2
                .party = 3
                .idt = 4
                .inum = 5
                .txval = 6
                .rt = 7
                .iamt = 8
                .camt = 9
                .samt = 10
                .csamt = 11
                .val = 12
                .rchrg = 13
                .nt_num = 14
                .nt_dt = 15
                .ntty = 16
                .rsn = 17
                .chksum = 18
                .menutype = 19
                .vhno = 20
                .eptid = 21
                .id = 22
            End With
            With FLX_GSTR2
                _COMON.SetGridApperance(FLX_GSTR2, C1.Win.C1FlexGrid.SelectionModeEnum.Row, True, False, True, False)

                .Rows.Count = 1
                .Rows.Fixed = 1
                ' 23 columns cover indexes 0 through 22, so id at 22 is the last one.
                .Cols.Count = 23
                .Cols.Fixed = 1
                .Cols(_fcolgst2.srno).Caption = "SRNO"
                .Cols(_fcolgst2.sel).Caption = "OK"
                .Cols(_fcolgst2.ctin).Caption = "GSTIN"
                .Cols(_fcolgst2.party).Caption = "PARTY"
                .Cols(_fcolgst2.idt).Caption = "DATE"
                .Cols(_fcolgst2.inum).Caption = "BILL"
                .Cols(_fcolgst2.txval).Caption = "TAX. AMT"
                .Cols(_fcolgst2.rt).Caption = "%"
                .Cols(_fcolgst2.iamt).Caption = "IGST"
                .Cols(_fcolgst2.camt).Caption = "CGST"
                .Cols(_fcolgst2.samt).Caption = "SGST"
                .Cols(_fcolgst2.csamt).Caption = "CESS"
                .Cols(_fcolgst2.val).Caption = "VALUE"
                .Cols(_fcolgst2.rchrg).Caption = "RCM"
                .Cols(_fcolgst2.nt_num).Caption = "NOTE"
                .Cols(_fcolgst2.nt_dt).Caption = "DATE"
                .Cols(_fcolgst2.ntty).Caption = "TYPE"
                .Cols(_fcolgst2.rsn).Caption = "REASON"
                .Cols(_fcolgst2.chksum).Caption = "CHKSUM"
                .Cols(_fcolgst2.menutype).Caption = "MENUTYPE"
                .Cols(_fcolgst2.vhno).Caption = "VHNO"
                .Cols(_fcolgst2.eptid).Caption = "EPTID"
                .Cols(_fcolgst2.id).Caption = "ID"
                .Cols(_fcolgst2.srno).Width = 45
                .Cols(_fcolgst2.sel).Width = 30

                .Cols(_fcolgst2.ctin).Width = 130
                .Cols(_fcolgst2.party).Width = 250
                .Cols(_fcolgst2.idt).Width = 80
                .Cols(_fcolgst2.inum).Width = 80
                .Cols(_fcolgst2.txval).Width = 90
                .Cols(_fcolgst2.rt).Width = 40
                .Cols(_fcolgst2.iamt).Width = 70
                .Cols(_fcolgst2.camt).Width = 80
                .Cols(_fcolgst2.samt).Width = 80
                .Cols(_fcolgst2.csamt).Width = 70
                .Cols(_fcolgst2.val).Width = 90
                .Cols(_fcolgst2.rchrg).Width = 40
                .Cols(_fcolgst2.nt_num).Width = 80
                .Cols(_fcolgst2.nt_dt).Width = 80
                .Cols(_fcolgst2.ntty).Width = 40
                .Cols(_fcolgst2.rsn).Width = 150

                .Cols(_fcolgst2.inum).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(_fcolgst2.rchrg).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Cols(_fcolgst2.ntty).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Cols(_fcolgst2.sel).DataType = GetType(Boolean)
                .Cols(_fcolgst2.txval).DataType = GetType(Double)
                .Cols(_fcolgst2.txval).Format = "0.00"
                .Cols(_fcolgst2.rt).DataType = GetType(Double)
                .Cols(_fcolgst2.rt).Format = "0.00"
                .Cols(_fcolgst2.iamt).DataType = GetType(Double)
                .Cols(_fcolgst2.iamt).Format = "0.00"
                .Cols(_fcolgst2.camt).DataType = GetType(Double)
                .Cols(_fcolgst2.camt).Format = "0.00"
                .Cols(_fcolgst2.samt).DataType = GetType(Double)
                .Cols(_fcolgst2.samt).Format = "0.00"
                .Cols(_fcolgst2.csamt).DataType = GetType(Double)
                .Cols(_fcolgst2.csamt).Format = "0.00"
                .Cols(_fcolgst2.val).DataType = GetType(Double)
                .Cols(_fcolgst2.val).Format = "0.00"
                .Cols(_fcolgst2.rchrg).Visible = True
                .Cols(_fcolgst2.nt_num).Visible = False
                .Cols(_fcolgst2.nt_dt).Visible = False
                .Cols(_fcolgst2.ntty).Visible = False
                .Cols(_fcolgst2.rsn).Visible = False
                .Cols(_fcolgst2.chksum).Visible = False
                ' The four extra GSTR2 columns are always hidden. They hold values for code rather
                ' than for display.
                .Cols(_fcolgst2.menutype).Visible = False
                .Cols(_fcolgst2.vhno).Visible = False
                .Cols(_fcolgst2.eptid).Visible = False
                .Cols(_fcolgst2.id).Visible = False
            End With
            ' Mirrors FLX_GSTR2 column by column in the same way as the GSTR1 totals grid, so this
            ' also has to run after FLX_GSTR2 is configured.
            With FLX_GSTR2_TOT
                _COMON.SetGridApperance(FLX_GSTR2_TOT, C1.Win.C1FlexGrid.SelectionModeEnum.Row, False, False, False, False)
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = FLX_GSTR2.Cols.Count
                .Cols.Fixed = 1
                For iCount = 0 To .Cols.Count - 1
                    .Cols(iCount).Width = FLX_GSTR2.Cols(iCount).Width
                    .Cols(iCount).DataType = FLX_GSTR2.Cols(iCount).DataType
                    .Cols(iCount).Format = FLX_GSTR2.Cols(iCount).Format
                    .Cols(iCount).Visible = FLX_GSTR2.Cols(iCount).Visible
                Next

            End With
            ' Called last, once all four grids exist, with the form itself as the first argument.
            ' An exception here also makes SetCtrls return False.
            _Services.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            iReturn = True
        Catch ex As Exception
            ' The message starts with the method name in brackets, and the dialog title comes from
            ' the application's assembly info.
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return iReturn
    End Function
End Class
