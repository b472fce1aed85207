' Validates the GSTR-1 export filters and builds the GSTR-1 workbook from a static Excel template.
' ValidateFilters requires a selected month and an existing template file, and asks the user to
' confirm when LoadDataErr reports data errors. GenerateExcel creates the cell styles, loads the
' template, fills every sheet through GenerateExcelSheets, then offers a save dialog and can open
' the saved file in Excel. The export buttons are disabled during generation and re-enabled in
' Finally whatever the outcome.
Imports C1.C1Excel
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Partial Public Class xtraGSTR1
    Inherits DevExpress.XtraEditors.XtraForm

    ' C1XLBook

    Private Function ValidateFilters() As Boolean

        ' result becomes True only in the two branches that pass all checks; a missing month or
        ' template leaves it False after showing a message.
        Dim result As Boolean = False
        Dim _LINE As Boolean = False
        If CMB_MONTHS.Text.Trim.Length > 0 Then

            If IO.File.Exists(GSTR1Template) = True Then
                ' A True return from LoadDataErr means data errors were found; the confirmation
                ' dialog defaults to No, so pressing Enter cancels.
                _LINE = LoadDataErr()
                If _LINE = True Then
                    Dim _dlgresult As DialogResult = XtraMessageBox.Show("Data error(s) detected." & vbNewLine & "Are you sure you want to generate GSTR-1?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    ' Exit Function returns the function's implicit default of False and skips
                    ' Return result.
                    If _dlgresult = Windows.Forms.DialogResult.No Then Exit Function
                    result = True
                Else
                    result = True
                End If
            Else
                XtraMessageBox.Show("GSTR-1 Excel Template file (GSTR1_TMPLTE.xlsx) not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            XtraMessageBox.Show("Select Month.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CMB_MONTHS.Select()
        End If
        Return result
    End Function

    Private Function GenerateExcel() As Boolean
        Dim result As Boolean = False
        Dim xlsBook As New C1XLBook
        Try
            Cursor = Cursors.WaitCursor
            TXT_MSG.Text = "Generating GSTR-1. Please wait.."
            BTN_LOCK_DATA.Enabled = False
            BTN_EXP_GSTR1.Enabled = False
            BTN_SUMARY.Enabled = False
            ' DoEvents lets the status text and disabled buttons repaint before the blocking
            ' template work starts.
            Application.DoEvents()

            ' The styles are created against this particular book, so they are rebuilt on every
            ' call and kept in fields rather than locals.
            xlStyleNormal = New XLStyle(xlsBook)
            xlStyleDouble = New XLStyle(xlsBook)
            xlStyleDate = New XLStyle(xlsBook)
            xlStyleInteger = New XLStyle(xlsBook)


            xlStyleNormal.Font = New Drawing.Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleDouble.Font = New Drawing.Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleDate.Font = New Drawing.Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleInteger.Font = New Drawing.Font("Times New Roman", 10, FontStyle.Regular)

            xlStyleDouble.Format = "0.00"
            xlStyleDate.Format = "dd-mmm-yyyy"
            xlStyleInteger.Format = "0"

            Dim sh As XLSheet

            'Read from Static Template file..
            xlsBook.Load(GSTR1Template)
            ' The loop stops at the first sheet that fails and returns False, while Finally still
            ' disposes the book and restores the UI. A template with no sheets leaves result
            ' False, so no save dialog appears.
            For Each sh In xlsBook.Sheets
                result = GenerateExcelSheets(xlsBook, sh.Name)
                If result = False Then
                    Return False
                Else
                    result = True
                End If
            Next

            If result = True Then

                Using sfd As New SaveFileDialog
                    sfd.Filter = "Excel 2007+|*.xlsx"
                    sfd.Title = "Save GSTR-1 Excel File"
                    sfd.FileName = GenerateFileName()

                    If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' A name made only of spaces is rejected here, before Save is called.
                        If sfd.FileName.Trim.Length > 0 Then

                            xlsBook.Save(sfd.FileName, FileFormat.OpenXml)

                            Dim _dlgresult As DialogResult = XtraMessageBox.Show("GSTR-1 has been generated successfully." & vbNewLine & "Do you want to open this GSTR-1 excel file?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                            If _dlgresult = Windows.Forms.DialogResult.Yes Then
                                _COMON.StartExcelApplicationProcess(sfd.FileName)
                            End If
                        Else
                            XtraMessageBox.Show("Invalid file name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End Using

            End If

        Catch ex As Exception
            ' Errors from loading, filling or saving are reported with the method tag and turned
            ' into a False result.
            XtraMessageBox.Show("[GenerateExcel]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            result = False
        Finally
            TXT_MSG.Text = " "

            If Not IsNothing(xlsBook) Then xlsBook.Dispose()

            BTN_LOCK_DATA.Enabled = True
            BTN_EXP_GSTR1.Enabled = True
            BTN_SUMARY.Enabled = True
            Application.DoEvents()
            Cursor = Cursors.Default
        End Try
        ' True means every sheet was filled, even if the user then cancelled the save dialog and
        ' nothing was written to disk.
        Return result
    End Function

End Class
