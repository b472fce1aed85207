' Validates, saves and reloads a student record on the student form, and keeps the form's photo in
' step with that record. TXT_GR_NO.Tag holds the row id: 0 means a new student, and
' LoadStudentData sets it so that later saves update that row. SaveData runs ValidateData, inserts
' or updates the row, writes the photo through ImageName, and then writes the student's ledger
' account. PIC_IMG.Tag holds the photo state: "#" marks a custom picture to be written as
' <id>.jpg, and a stock name marks the gender picture. BTN_IMG_REM.Tag keeps the stored file name
' so the remove button knows which file to delete.
Imports System.IO
Imports GARRETRA.CLS.accounts
Imports DevExpress.XtraEditors

Partial Public Class xtraStudent
    Inherits XtraForm

    Private Function SaveData() As Boolean
        Dim b As Boolean = False
        ' A tag of 0 selects add mode; any other value is the id of the row being edited.
        Dim id As Integer = Val(TXT_GR_NO.Tag)
        Try
            If ValidateData() = True Then
                If id = 0 Then 'Save record [Add mode . . .] 
                    ' The code is regenerated just before the insert, so TXT_CODE is filled even
                    ' if the name field was never left.
                    Call GenerateCode()
                    id = _DATASAVE.SaveStudentMaster(TXT_CODE.Text, TXT_GR_NO.Text, CMB_GENDER.Text, TXT_ST_NAME.Text, TXT_SURNAME.Text, TXT_FATHR_NAME.Text, TXT_MOTHR_NAME.Text, TXT_GURDN_NAME.Text, CMB_RELATION.Text, TXT_ADD1.Text, TXT_ADD2.Text, CMB_CITY.Text, TXT_PHONE.Text, TXT_MOB.Text, CMB_MOTHR_TNG.Text, TXT_DATE_O_BRT.Text, CMB_PLACE_BRTH.Text, CMB_RELIGION.Text, CMB_CASTE.Text, CMB_SUB_CAST.Text, TXT_FR_OCCUPTN.Text, TXT_FR_QUALFCN.Text, TXT_MTR_QUALFC.Text, TXT_MTR_OCCUPTN.Text, TXT_ADMN_STRD.Text, TXT_LST_SCHL.Text, TXT_DATE_O_ADM.Text, TXT_ROLL_NO.Text, CMB_PR_STD.Text, TXT_DIVISION.Text, CMB_ACTYPEGRPID.Text, TXT_EMAIL.Text, CMB_VH_TYPE.Text, _CONN)
                    ' The insert's return value is used as the new id, and only a positive value
                    ' counts as success. The image is written only then, because ImageName names
                    ' the file after that id.
                    If id > 0 Then
                        Call ImageName(id)
                        b = True
                    End If

                Else
                    ' The update does not pass the code or the GR number, so those stored values
                    ' stay unchanged when editing.
                    If _DATASAVE.UpdateStudentMaster(id, CMB_GENDER.Text, TXT_ST_NAME.Text, TXT_SURNAME.Text, TXT_FATHR_NAME.Text, TXT_MOTHR_NAME.Text, TXT_GURDN_NAME.Text, CMB_RELATION.Text, TXT_ADD1.Text, TXT_ADD2.Text, CMB_CITY.Text, TXT_PHONE.Text, TXT_MOB.Text, CMB_MOTHR_TNG.Text, TXT_DATE_O_BRT.Text, CMB_PLACE_BRTH.Text, CMB_RELIGION.Text, CMB_CASTE.Text, CMB_SUB_CAST.Text, TXT_FR_OCCUPTN.Text, TXT_FR_QUALFCN.Text, TXT_MTR_QUALFC.Text, TXT_MTR_OCCUPTN.Text, TXT_ADMN_STRD.Text, TXT_LST_SCHL.Text, TXT_DATE_O_ADM.Text, TXT_ROLL_NO.Text, CMB_PR_STD.Text, TXT_DIVISION.Text, CMB_ACTYPEGRPID.Text, TXT_EMAIL.Text, CMB_VH_TYPE.Text, _CONN) = True Then
                        Call ImageName(id)
                        b = True
                    End If
                End If

                ' The ledger account is written only after the student row saved. The account id
                ' looked up for this student is passed to SaveShortAccountMaster together with the
                ' student id.
                If b = True Then
                    'Add / Update account to ledger [Account Master ]
                    Dim accno As Integer
                    accno = _COMMN.GetStudentAccountID(id, _CONN)
                    _DATASAVE.SaveShortAccountMaster(CMB_ACTYPEGRPID.Text, _COMMN.GetAccountGroupID(CMB_ACTYPEGRPID.Text, _CONN), 0, TXT_CODE.Text, ACCOUNT_MASTER.AccountType.Student, TXT_ST_NAME.Text, 0, TXT_ADD1.Text, TXT_ADD2.Text, "", CMB_CITY.Text, "", "", "", "", 0, TXT_PHONE.Text, "STUD", False, 0, TXT_MOB.Text, "", "", _CONN, "", "", "", "", id, accno, "")
                End If

            End If
        Catch ex As Exception
            ' An exception from any step returns False, including the ledger step, which runs
            ' after the student row has already been written.
            b = False
            XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return b
    End Function
    ''' <summary>
    ''' Returns True only when every check passes. Each failed check shows a message, focuses the
    ''' offending control and uses Exit Try, so b stays False.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim b As Boolean = False
        Try

            If TXT_ST_NAME.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Student name is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_ST_NAME.SelectAll()
                TXT_ST_NAME.Focus()
                Exit Try
            Else
                ' The age comes from TXT_AGE.Tag, which is filled by the birth-date Leave handler
                ' or by LoadStudentData. A tag with no digits gives 0, so an unset birth date
                ' fails this check.
                Dim iage As Double = Val(TXT_AGE.Tag)
                If iage < 3 Then
                    XtraMessageBox.Show("Student age is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    TXT_DATE_O_BRT.SelectAll()
                    TXT_DATE_O_BRT.Focus()
                    Exit Try
                End If
            End If

            ' The check runs only for a positive GR number. Rows whose id equals TXT_GR_NO.Tag are
            ' excluded, so an edited student is not flagged for its own number.
            If Val(TXT_GR_NO.Text) > 0 Then
                If _COMMN.IsEntryExist("student", "gr_no", "gr_no=" & Val(TXT_GR_NO.Text) & " and trnasid<>" & Val(TXT_GR_NO.Tag) & " ", _CONN) > 0 Then
                    XtraMessageBox.Show("Duplicate GR number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    TXT_GR_NO.SelectAll()
                    TXT_GR_NO.Focus()
                    Exit Try
                End If
            End If

            b = True


        Catch ex As Exception
            b = False
            XtraMessageBox.Show("[ValidateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return b
    End Function
    Private Sub TXT_ST_NAME_Leave(sender As Object, e As EventArgs) Handles TXT_ST_NAME.Leave
        Call GenerateCode()
    End Sub
    Private Sub GenerateCode()
        Try
            ' In add mode the code is rebuilt from the name every time the field is left. An
            ' existing record keeps its code unless the code box is blank.
            If Val(TXT_GR_NO.Tag) = 0 Then
                TXT_CODE.Text = _COMMN.GenerateStudentCode(TXT_ST_NAME.Text, _CONN)
            Else
                If TXT_CODE.Text.Trim.Length = 0 Then TXT_CODE.Text = _COMMN.GenerateStudentCode(TXT_ST_NAME.Text, _CONN)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateCode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub BTN_BIMG_Click(sender As Object, e As EventArgs) Handles BTN_BIMG.Click
        Call SetImage(_COMMN.SelectImage)
    End Sub
    Private Sub TXT_DATE_O_BRT_Leave(sender As Object, e As EventArgs) Handles TXT_DATE_O_BRT.Leave
        ' DateDiff counts year boundaries crossed, not birthdays reached. A birth in December and
        ' a check in January three years later gives 3, though the child is just over two. The
        ' "00" format shows 5 as "05 yrs.", while the Tag keeps the raw number that ValidateData
        ' reads.
        TXT_AGE.Text = DateDiff(DateInterval.Year, DateTime.Parse(TXT_DATE_O_BRT.Text), Now).ToString("00") & " yrs."
        TXT_AGE.Tag = DateDiff(DateInterval.Year, DateTime.Parse(TXT_DATE_O_BRT.Text), Now)
    End Sub
    Private Sub LoadStudentData()

        Dim sqlq As String = ""
        Dim myTable As New DataTable
        Dim mvar_StudentName As String = LST_STUDENTS.Text
        Dim mvar_imgfile As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            ' The row is matched on the same "name [code]" text the list displays. Backslashes and
            ' single quotes are doubled so they stay literal inside the SQL string. The left join
            ' still loads students with no account group, with AcGpName then being a single space.
            sqlq = "select student.*,ifnull(acgroupmaster.AcGpName,space(1)) as AcGpName from student left join acgroupmaster on (acgroupmaster.trnasid=student.actypegrpid)  where (concat(st_name, ' [', code ,']') ='" & mvar_StudentName.Replace("\", "\\").Replace("'", "''") & "');"
            myTable = _COMMN.GetData(sqlq, _CONN, False)
            ' If several rows match, the last one fills the controls. If none match, the controls
            ' keep their previous values, but the buttons below are still switched on.
            For Each mRow As DataRow In myTable.Rows
                TXT_GR_NO.Tag = Val(mRow("TRNASID"))
                TXT_CODE.Text = mRow("CODE")
                TXT_GR_NO.Text = mRow("GR_NO")
                CMB_GENDER.Text = mRow("GENDER")
                TXT_ST_NAME.Text = mRow("ST_NAME")
                TXT_SURNAME.Text = mRow("SURNAME")
                TXT_FATHR_NAME.Text = mRow("FATHR_NAME")
                TXT_MOTHR_NAME.Text = mRow("MOTHR_NAME")
                TXT_GURDN_NAME.Text = mRow("GURDN_NAME")
                CMB_RELATION.Text = mRow("RELATION")
                TXT_ADD1.Text = mRow("ADD1")
                TXT_ADD2.Text = mRow("ADD2")
                CMB_CITY.Text = mRow("CITY")
                TXT_PHONE.Text = mRow("PHONE")
                TXT_MOB.Text = mRow("MOB")
                CMB_MOTHR_TNG.Text = mRow("MOTHR_TNG")
                ' The date is reformatted to dd/MM/yyyy text before being assigned. Both parses
                ' follow the current culture.
                TXT_DATE_O_BRT.Value = DateTime.Parse(mRow("DATE_O_BRT")).ToString("dd/MM/yyyy")
                CMB_PLACE_BRTH.Text = mRow("PLACE_BRTH")
                CMB_RELIGION.Text = mRow("RELIGION")
                CMB_CASTE.Text = mRow("CASTE")
                CMB_SUB_CAST.Text = mRow("SUB_CASTE")
                TXT_FR_OCCUPTN.Text = mRow("FR_OCCUPTN")
                TXT_FR_QUALFCN.Text = mRow("FR_QUALFCN")
                TXT_MTR_QUALFC.Text = mRow("MTR_QUALFC")
                TXT_MTR_OCCUPTN.Text = mRow("MTR_OCCUPTN")
                TXT_ADMN_STRD.Text = mRow("ADMN_STRD")
                TXT_LST_SCHL.Text = mRow("LST_SCHL")
                TXT_DATE_O_ADM.Value = DateTime.Parse(mRow("DATE_O_ADM")).ToString("dd/MM/yyyy")
                TXT_ROLL_NO.Text = mRow("ROLL_NO")
                CMB_PR_STD.Text = mRow("PR_STD")
                TXT_DIVISION.Text = mRow("DIVISION")
                CMB_VH_TYPE.Text = mRow("VH_TYPE")
                TXT_EMAIL.Text = mRow("EMAIL")
                CMB_ACTYPEGRPID.Text = mRow("AcGpName")
                ' Age is recomputed here because assigning the date value does not run the Leave
                ' handler.
                TXT_AGE.Text = DateDiff(DateInterval.Year, DateTime.Parse(TXT_DATE_O_BRT.Text), Now).ToString("00") & " yrs."
                TXT_AGE.Tag = DateDiff(DateInterval.Year, DateTime.Parse(TXT_DATE_O_BRT.Text), Now)
                ' These dates are shown only when the stored value differs from 26/05/1979.
                ' Otherwise the field is cleared.
                If DateTime.Parse(mRow("FEES_DATE")) <> DateTime.Parse("26/05/1979") Then TXT_FEE_DT.Text = DateTime.Parse(mRow("FEES_DATE")).ToString("dd/MM/yyyy") Else TXT_FEE_DT.Text = ""
                If DateTime.Parse(mRow("COM_DATE")) <> DateTime.Parse("26/05/1979") Then TXT_COM_DT.Text = DateTime.Parse(mRow("COM_DATE")).ToString("dd/MM/yyyy") Else TXT_COM_DT.Text = ""
                If DateTime.Parse(mRow("VAN_DATE")) <> DateTime.Parse("26/05/1979") Then TXT_VEH_DT.Text = DateTime.Parse(mRow("VAN_DATE")).ToString("dd/MM/yyyy") Else TXT_VEH_DT.Text = ""
                If DateTime.Parse(mRow("LST_SLP_DT")) <> DateTime.Parse("26/05/1979") Then TXT_TUI_FEE.Text = DateTime.Parse(mRow("LST_SLP_DT")).ToString("dd/MM/yyyy") Else TXT_TUI_FEE.Text = ""
                ' The stored file name is kept on the remove button so a later removal deletes
                ' that exact file. A blank name, or a file missing from _IMG_PATH, falls back to
                ' the gender picture.
                mvar_imgfile = mRow("IMG_NAME")
                BTN_IMG_REM.Tag = mvar_imgfile
                If mvar_imgfile.Trim.Length = 0 Then
                    ' An empty tag (neither Nothing nor "#") makes SetImage() choose the picture
                    ' from the selected gender.
                    PIC_IMG.Tag = ""
                    Call SetImage()
                Else
                    If File.Exists(_IMG_PATH & mvar_imgfile) = False Then
                        PIC_IMG.Tag = ""
                        Call SetImage()
                    Else
                        Call SetImage(mvar_imgfile)
                    End If
                End If

            Next
            ' After loading, the close button acts as cancel, and delete and preview become
            ' available.
            BTN_CLOSE.Text = "Cancel [F9]"
            BTN_DEL.Enabled = True
            BTN_PREVIEW.Enabled = True
        Catch ex As Exception
            XtraMessageBox.Show("[LoadStudentData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            myTable.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub LST_STUDENTS_DoubleClick(sender As Object, e As EventArgs) Handles LST_STUDENTS.DoubleClick
        Call LoadStudentData()
    End Sub
    Private Sub CMB_GENDER_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_GENDER.SelectedIndexChanged
        ' Changing gender swaps only a stock picture; a custom image tagged "#" is kept.
        Call SetImage()
    End Sub
    ''' <summary>
    ''' A Nothing tag always shows the boy picture. With no image passed, a "#" tag leaves the
    ''' current picture alone. Otherwise gender index 0 gives the boy picture, and any other index,
    ''' including -1 for no selection, gives the girl picture. A passed image is shown and tagged
    ''' "#".
    ''' </summary>
    Private Sub SetImage(Optional img As System.Drawing.Image = Nothing)
        Try
            If IsNothing(PIC_IMG.Tag) = False Then
                If IsNothing(img) Then 'use default
                    If PIC_IMG.Tag.ToString <> "#" Then
                        Select Case CMB_GENDER.SelectedIndex
                            Case 0 'boy
                                PIC_IMG.Image = My.Resources.boy
                                PIC_IMG.Tag = "BOY.jpg"
                            Case Else 'girl
                                PIC_IMG.Image = My.Resources.girl
                                PIC_IMG.Tag = "GIRL.jpg"
                        End Select
                        BTN_IMG_REM.Enabled = False
                    End If
                Else
                    PIC_IMG.Image = img
                    PIC_IMG.Tag = "#"
                    BTN_IMG_REM.Enabled = True
                End If
            Else
                PIC_IMG.Image = My.Resources.boy
                PIC_IMG.Tag = "BOY.jpg"
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetImage]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Loads a picture file from _IMG_PATH by name.
    ''' </summary>
    Private Sub SetImage(imgFileName As String)
        Dim sFilePath As String = _IMG_PATH & imgFileName
        Dim fss As FileStream = Nothing
        Try
            fss = New FileStream(sFilePath, FileMode.Open)
            Using tmpImg As Image = Image.FromStream(fss)
                ' Copying into a new Bitmap detaches the picture from the stream. The stream can
                ' then close, so the file is free for ImageName to delete or overwrite later.
                PIC_IMG.Image = New Bitmap(tmpImg)
            End Using
            ' The comparison ignores case. A stock file name leaves PIC_IMG.Tag unchanged and
            ' keeps the remove button disabled.
            If imgFileName.ToUpper <> "BOY.JPG" And imgFileName.ToUpper <> "GIRL.JPG" Then
                PIC_IMG.Tag = "#"
                BTN_IMG_REM.Enabled = True
            Else
                BTN_IMG_REM.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetImage - 02]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(fss) = False Then
                fss.Close()
                fss.Dispose()
            End If
        End Try
    End Sub
    Private Sub BTN_IMG_REM_Click(sender As Object, e As EventArgs) Handles BTN_IMG_REM.Click
        If XtraMessageBox.Show("Are you sure you want to remove image?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' Only a non-blank, non-stock stored file is deleted. Clearing the tag then brings
            ' back the gender picture, whose stock name ImageName writes to img_name on the next
            ' save.
            If BTN_IMG_REM.Tag.ToString.Trim.Length > 0 AndAlso BTN_IMG_REM.Tag.ToString.ToUpper <> "BOY.JPG" AndAlso BTN_IMG_REM.Tag.ToString.ToUpper <> "GIRL.JPG" Then System.IO.File.Delete(_IMG_PATH & BTN_IMG_REM.Tag)
            PIC_IMG.Tag = ""
            Call SetImage()
        End If
    End Sub
    Private Sub ImageName(id As Integer)
        '---- save image with unique name and store its name in the student record
        Dim imgname As String = id.ToString & ".jpg"
        Dim filename As String = _IMG_PATH & imgname
        Dim bm As Image = Nothing
        Dim sqlq As String = ""
        Try
            ' For a custom picture, any old <id>.jpg is deleted and the image is saved again as a
            ' 172x155 JPEG. Otherwise the stock name held in the tag is stored instead.
            If PIC_IMG.Tag = "#" Then
                System.IO.File.Delete(filename)
                bm = _COMMN.ResizeImage(PIC_IMG.Image, New Size(172, 155), True)
                bm.Save(filename, Drawing.Imaging.ImageFormat.Jpeg)
            Else
                imgname = PIC_IMG.Tag
            End If
            'save to table
            sqlq = "update student set img_name='" & imgname & "' where (trnasid=" & id & "); commit;"
            ' Runs in the finally-protected block, so the resized bitmap is disposed whether or
            ' not this update succeeds.
            _Services.ExecuteQuery(sqlq, True, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[ImageName]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(bm) = False Then bm.Dispose()
            bm = Nothing
        End Try
    End Sub

    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        ' On the first tab the button builds the preview. On any other tab it returns to the first
        ' tab and resets its caption.
        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            GeneratePreview()
        Else
            TAB_CTRL.SelectedTabPageIndex = 0
            BTN_PREVIEW.Text = "Preview [Ctrl+P]"
        End If
    End Sub

    Private Sub BTN_DEL_Click(sender As Object, e As EventArgs) Handles BTN_DEL.Click
        ' On success the list is reloaded and the form cleared. On failure focus returns to the
        ' name field.
        If DeleteStudent() = True Then
            XtraMessageBox.Show("Student data have been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Call LoadStudents()
            Call ClearCtrls()
            Exit Sub
        Else
            TXT_ST_NAME.SelectAll()
            TXT_ST_NAME.Focus()
        End If
    End Sub

End Class
