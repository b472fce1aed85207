' Deletes the loaded student and previews a student master report, and lets the keyboard drive the
' student list. Both deletion and preview read the student id from TXT_GR_NO.Tag. Deletion is
' refused while fee receipt rows exist. Otherwise, after confirmation, it removes the student and
' account rows together, then the photo file. Enter in the search box or the list calls
' LoadStudentData. A successful preview stores the chosen layout and switches to the preview tab.
Imports DevExpress.XtraEditors
Imports System.IO

Partial Public Class xtraStudent
    Inherits DevExpress.XtraEditors.XtraForm

    Private Function DeleteStudent() As Boolean
        Dim _RETURN As Boolean = False
        Dim _SQLQUERY As String = ""
        Dim _DT As DataTable = New DataTable
        ' Val gives 0 for an empty or non-numeric Tag, so with no student loaded every query below
        ' targets id 0.
        Dim _STDNT_ID As Integer = Val(TXT_GR_NO.Tag)

        Try
            _SQLQUERY = "select * from recdtrn where (studnt_id=" & _STDNT_ID & ");"
            _DT = _COMMN.GetData(_SQLQUERY, _CONN, False)
            ' A single receipt row is enough to block deletion, so fee history never refers to a
            ' removed student.
            If _DT.Rows.Count > 0 Then
                XtraMessageBox.Show("couldn't delete this student." & vbCrLf & "Fees receipt transaction entries found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Button2 makes No the default, so pressing Enter at the prompt cancels.
                If XtraMessageBox.Show("Are you sure you want to delete this student?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    ' Both deletes go into one string and run through a single ExecuteQuery call;
                    ' the second removes account rows keyed by studnt_id.
                    _SQLQUERY = "delete from student where (trnasid=" & _STDNT_ID & "); commit;"
                    _SQLQUERY = _SQLQUERY & "delete from accountmaster where (studnt_id=" & _STDNT_ID & "); commit;"

                    If _Services.ExecuteQuery(_SQLQUERY, True, _CONN) = True Then
                        ' The photo is removed only after the database call succeeds. The shared
                        ' BOY.JPG and GIRL.JPG images are kept, compared case-insensitively
                        ' through ToUpper.
                        If (BTN_IMG_REM.Tag.ToUpper <> "BOY.JPG") And (BTN_IMG_REM.Tag.ToUpper <> "GIRL.JPG") Then File.Delete(_IMG_PATH & BTN_IMG_REM.Tag)
                        _RETURN = True
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DeleteStudent]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs whether the receipt lookup succeeded or threw.
            _DT.Dispose()
        End Try

        Return _RETURN
    End Function

    Private Sub TXT_SERCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SERCH.KeyDown
        Dim _CTLKEY As Boolean = e.Control
        Dim _SHFTKEY As Boolean = e.Shift
        Dim _ALTKEY As Boolean = e.Alt
        Dim _KEYCODE As Keys = e.KeyCode

        If LST_STUDENTS.Items.Count > 0 Then
            ' Down moves the list selection one row while typing stays in the search box; at the
            ' last row nothing changes.
            If _CTLKEY = False And _SHFTKEY = False And _ALTKEY = False And _KEYCODE = Keys.Down Then
                If LST_STUDENTS.SelectedIndex = LST_STUDENTS.Items.Count - 1 Then
                Else
                    LST_STUDENTS.SelectedIndex += 1
                    e.Handled = False
                End If
            End If
            If _CTLKEY = False And _SHFTKEY = False And _ALTKEY = False And _KEYCODE = Keys.Up Then
                ' With the first row selected or nothing selected (index -1), Up does nothing.
                If LST_STUDENTS.SelectedIndex <= 0 Then
                Else
                    LST_STUDENTS.SelectedIndex -= 1
                    e.Handled = False
                End If
            End If

            ' Enter loads the student only when a row is selected.
            If _CTLKEY = False And _SHFTKEY = False And _ALTKEY = False And _KEYCODE = Keys.Enter Then
                If LST_STUDENTS.SelectedIndex < 0 Then
                Else
                    LoadStudentData()
                End If
            End If
        End If
    End Sub

    Private Sub LST_STUDENTS_KeyDown(sender As Object, e As KeyEventArgs) Handles LST_STUDENTS.KeyDown
        Dim _CTLKEY As Boolean = e.Control
        Dim _SHFTKEY As Boolean = e.Shift
        Dim _ALTKEY As Boolean = e.Alt
        Dim _KEYCODE As Keys = e.KeyCode

        ' Enter follows the same rule here as in the search box.
        If _CTLKEY = False And _SHFTKEY = False And _ALTKEY = False And _KEYCODE = Keys.Enter Then
            If LST_STUDENTS.SelectedIndex < 0 Then
            Else
                LoadStudentData()
            End If
        End If

    End Sub

    Private Function GeneratePreview() As Boolean
        Dim IsSuccess As Boolean = False

        Dim _PRINT As GARRETRA.Printer.Printer = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            _PRINT = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.STUDENTMSTR, 0, 0, _COMPANYID)
            _PRINT.ReportLayoutComboboxEdit = CMB_LAYOUT
            _PRINT.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _PRINT.ReportParamSelectedCompanies = _COMPANYID
            _PRINT.ReportParamTitle = "STUDENT MASTER"
            ' The report is filtered on the same Tag id that deletion uses.
            _PRINT.ReportParamWhere = " where (student.trnasid=" & Val(TXT_GR_NO.Tag) & ")"

            ' On success the layout name is saved as the default and the button label changes so
            ' Ctrl+P can return.
            If _PRINT.ReportPrint(MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                _COMMN.SetDefaultPrintFormat(-3636, _COMPANYID, CMB_LAYOUT.Text, _CONN, "WIN", -1)
                TAB_CTRL.SelectedTabPageIndex = 1
                BTN_PREVIEW.Text = "Back [Ctrl+P]"
                SASPREVIEW.Focus()
                IsSuccess = True
            End If
        Catch ex As Exception
            IsSuccess = False
            XtraMessageBox.Show("[DeleteStudent]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The cursor is reset to default even if building the report threw.
            _PRINT = Nothing
            Me.Cursor = Cursors.Default
        End Try

        Return IsSuccess

    End Function

End Class
