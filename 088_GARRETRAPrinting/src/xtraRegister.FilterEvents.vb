' Event handlers for the register report form link toolbar buttons, function keys and filter combo
' boxes to report actions. Preview runs PrintCall and then passes the layout control, report tag,
' selected layout name, user and connection to SetWinRepCtrlData. The designer button follows the
' same pattern after editing. Choosing a filter column sets up its operators from the columns of
' _reportTble.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient

Partial Public Class xtraRegister
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        PrintCall()
        ' Runs only after PrintCall, using whatever layout name CMB_LAY_OUT shows at that moment.
        _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub

    Private Sub xtraVATFrm201_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each key acts only with no modifier held: F5 previews, F9 closes, and Escape flips the
        ' filter group between expanded and collapsed.
        If Not e.Alt And Not e.Control And Not e.Shift And e.KeyCode = Keys.F5 Then
            btnPreview.PerformClick()
        End If

        If Not e.Alt And Not e.Control And Not e.Shift And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If

        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            _COMNFUNC.ShowHideLayoutGrpHeader(loutGrpFilers, Not (loutGrpFilers.Expanded))
        End If

    End Sub

    Private Function GetColDataType(ColName As String) As String
        Dim rtnstr As String = ""
        Try
            ' "none" in any case or padding returns an empty string; a column missing from
            ' _reportTble throws, shows a warning and also returns empty. A Decimal column returns
            ' "DECIMAL".
            If Not ColName.Trim.ToUpper = "NONE" Then
                rtnstr = _reportTble.Columns(ColName).DataType.Name.ToUpper
            End If
        Catch ex As Exception
            rtnstr = ""
            XtraMessageBox.Show("[GetColDataType]" & vbNewLine & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return rtnstr
    End Function

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        _xtraRegisterRepo.ShowDesignerDialog()
        ' Rebuilds the document after the designer closes, then reloads the layout list before
        ' storing the data again.
        _xtraRegisterRepo.CreateDocument(True)
        _COMNFUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)
        _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)

    End Sub

    Private Sub cmbAccounts_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CMB_BOOK.Validating
        If CMB_BOOK.Text.Trim.Length > 0 Then
            ' A non-blank book selects the third entry of cmbRecord; blank text leaves the
            ' selection alone.
            cmbRecord.SelectedIndex = 2
        End If
    End Sub

    Private Sub BTNPRINT_Click(sender As Object, e As EventArgs) Handles BTNPRINT.Click
        PrintPreviewBarItem8.PerformClick()

    End Sub

    Private Sub cmbCondCols1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        ' Both condition fields share CMB_COND_OPERATR, but each has its own type combo and text
        ' box.
        _COMNFUNC.SetFilterOperators(CStr(CMB_COND_FLDS1.SelectedItem), CMB_COND_TYPE1, CMB_COND_OPERATR,
                                   TXT_COND_TEXT1, _reportTble, False)
    End Sub

    Private Sub cmbCondCols2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        _COMNFUNC.SetFilterOperators(CStr(CMB_COND_FLDS2.SelectedItem), CMB_COND_TYPE2, CMB_COND_OPERATR,
                                    TXT_COND_TEXT2, _reportTble, False)
    End Sub

End Class
