' Builds input rows on Panel1 for report columns and records each one in the form's aSumm array.
' Percentage and Likes each add a captioned group box at the current FrmHeight, choose the text
' box's input mode from the DataType of row k of dTable, and append a six-element record. The
' Validating and radio-button handlers later search aSumm for the record whose first element
' equals the sender's Tag, so a row must be built before its handlers can find it. When a text box
' is validated, its text is copied into dPerc or cLike. The radio handlers rewrite record slots 1
' to 3.
Imports MIVOTOR.SLBase
Imports ReportDesignerIxvezo.clsReport

Partial Public Class frmReportDesign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds a percentage row: a group box holding a caption label, a text box and a "%" label. k
    ''' must index a row of dTable that has DataType and fld_name. Otherwise the exception is shown
    ''' in a message box. By then the empty group box is already on Panel1 and FrmHeight has not
    ''' advanced.
    ''' </summary>
    Private Sub Percentage(ByVal cCol As String, ByVal k As Integer, Optional ByVal OrgField As String = "")
        Try
            Dim grp As New GroupBox
            Dim pcText As New txt
            Dim Lbl1 As New Label
            Dim Lbl2 As New Label
            Panel1.Controls.Add(grp)
            grp.Controls.Add(pcText)
            grp.Controls.Add(Lbl1)
            grp.Controls.Add(Lbl2)

            ' Rows stack downward; with FrmHeight at 0 this box sits at y=0, and after the later
            ' += 55 the next box sits at y=55, leaving 5 px below this 50 px box.
            grp.Location = New System.Drawing.Point(0, FrmHeight)
            grp.Name = "grp" & cCol
            grp.Size = New System.Drawing.Size(300, 50)
            grp.Text = StrConv(cCol, VbStrConv.ProperCase)
            grp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            grp.ForeColor = Color.DarkGoldenrod
            grp.TabIndex = 1

            Lbl1.Location = New System.Drawing.Point(6, 21)
            Lbl1.Name = "Label1"
            Lbl1.Size = New System.Drawing.Size(100, 20)
            Lbl1.Text = StrConv(cCol, VbStrConv.ProperCase)

            Lbl2.Location = New System.Drawing.Point(180, 21)
            Lbl2.Name = "Label2"
            Lbl2.Size = New System.Drawing.Size(100, 20)
            Lbl2.Text = "%"

            Dim ct As txt.TxtAs
            Dim dec As Integer
            Dim dVal As String
            ' DataType is compared upper-cased. DATETIME or DATE gives date entry, DOUBLE, DECIMAL
            ' or EXPR gives numbers with 2 decimals, and INT32 or BIGINT gives whole numbers. Any
            ' other value, including an unknown one, falls through to character entry.
            If UCase(dTable.Rows(k).Item("DataType")) = "DATETIME" OrElse UCase(dTable.Rows(k).Item("DataType")) = "DATE" Then
                ct = txt.TxtAs.DATES
                dVal = Now.Date.ToString("dd-MM-yyyy")
                dec = 0
            ElseIf UCase(dTable.Rows(k).Item("DataType")) = "DOUBLE" OrElse UCase(dTable.Rows(k).Item("DataType")) = "DECIMAL" OrElse UCase(dTable.Rows(k).Item("DataType")) = "EXPR" Then
                ct = txt.TxtAs.NUMBER
                dVal = "0.00"
                dec = 2
            ElseIf UCase(dTable.Rows(k).Item("DataType")) = "INT32" OrElse UCase(dTable.Rows(k).Item("DataType")) = "BIGINT" Then
                ct = txt.TxtAs.NUMBER
                dVal = "0"
                dec = 0
            Else
                ct = txt.TxtAs.CHARACTER
                dVal = ""
                dec = 0
            End If


            pcText.Location = New System.Drawing.Point(100, 20)
            ' The Tag holds the column name, which Perc_Validate matches against element 0 of each
            ' aSumm record to find this row.
            pcText.Name = "txtPerc" & cCol
            pcText.Tag = cCol
            pcText.TextAs = ct
            pcText.Decimals = dec
            pcText.Size = New System.Drawing.Size(70, 20)
            pcText.TabIndex = 1
            ' Layout height and record count advance together, and iCtr is the count of records,
            ' so the new record goes at index iCtr - 1.
            FrmHeight += 55
            iCtr += 1
            Dim [cType] As String = dTable.Rows(k).Item("fld_name")
            ' Grows aSumm by one slot while keeping earlier records; when iCtr goes from 2 to 3,
            ' the array gets indices 0 to 2 and the new record lands at 2.
            ReDim Preserve aSumm(iCtr - 1)
            ' The record holds the column name, an empty string, the text box's text at creation,
            ' the row's fld_name, OrgField and the kind marker "PERC".
            aSumm(iCtr - 1) = {cCol, "", pcText.Text, [cType], OrgField, "PERC"}
            AddHandler pcText.Validating, AddressOf Perc_Validate
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same build steps as Percentage, but with a cyan caption, no "%" label and a 180 px text box.
    ''' The record is marked "like" and validated by Like_Validate.
    ''' </summary>
    Private Sub Likes(ByVal cCol As String, ByVal k As Integer, Optional ByVal OrgField As String = "")
        Try
            Dim grp As New GroupBox
            Dim pcText As New txt
            Dim Lbl1 As New Label
            Dim Lbl2 As New Label
            Panel1.Controls.Add(grp)
            grp.Controls.Add(pcText)
            grp.Controls.Add(Lbl1)
            grp.Controls.Add(Lbl2)

            grp.Location = New System.Drawing.Point(0, FrmHeight)
            grp.Name = "grp" & cCol
            grp.Size = New System.Drawing.Size(300, 50)
            grp.Text = StrConv(cCol, VbStrConv.ProperCase)
            grp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            grp.ForeColor = Color.DarkCyan
            grp.TabIndex = 1

            Lbl1.Location = New System.Drawing.Point(6, 21)
            Lbl1.Name = "Label1"
            Lbl1.Size = New System.Drawing.Size(100, 20)
            Lbl1.Text = StrConv(cCol, VbStrConv.ProperCase)

            Dim ct As txt.TxtAs
            Dim dec As Integer
            Dim dVal As String
            If UCase(dTable.Rows(k).Item("DataType")) = "DATETIME" OrElse UCase(dTable.Rows(k).Item("DataType")) = "DATE" Then
                ct = txt.TxtAs.DATES
                dVal = Now.Date.ToString("dd-MM-yyyy")
                dec = 0
            ElseIf UCase(dTable.Rows(k).Item("DataType")) = "DOUBLE" OrElse UCase(dTable.Rows(k).Item("DataType")) = "DECIMAL" OrElse UCase(dTable.Rows(k).Item("DataType")) = "EXPR" Then
                ct = txt.TxtAs.NUMBER
                dVal = "0.00"
                dec = 2
            ElseIf UCase(dTable.Rows(k).Item("DataType")) = "INT32" OrElse UCase(dTable.Rows(k).Item("DataType")) = "BIGINT" Then
                ct = txt.TxtAs.NUMBER
                dVal = "0"
                dec = 0
            Else
                ct = txt.TxtAs.CHARACTER
                dVal = ""
                dec = 0
            End If


            pcText.Location = New System.Drawing.Point(100, 20)
            pcText.Name = "txtPerc" & cCol
            pcText.Tag = cCol
            pcText.TextAs = ct
            pcText.Decimals = dec
            pcText.Size = New System.Drawing.Size(180, 20)
            pcText.TabIndex = 1
            FrmHeight += 55
            iCtr += 1
            Dim [cType] As String = dTable.Rows(k).Item("fld_name")
            ReDim Preserve aSumm(iCtr - 1)
            aSumm(iCtr - 1) = {cCol, "", pcText.Text, [cType], OrgField, "like"}

            AddHandler pcText.Validating, AddressOf Like_Validate
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Scans every aSumm record, skipping Nothing entries. For each record whose column matches the
    ''' text box's Tag, it copies the text into cLike. The local iCtr shadows the form's counter, so
    ''' the record count used by Percentage and Likes is not touched.
    ''' </summary>
    Private Sub Like_Validate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Dim iCtr As Integer
        ' e.Cancel is never set, so focus always leaves the box whatever was typed.
        For iCtr = 0 To aSumm.Length - 1
            If aSumm(iCtr) IsNot Nothing Then
                If aSumm(iCtr)(0) = DirectCast(sender, TextBox).Tag Then
                    cLike = DirectCast(sender, TextBox).Text
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same search as Like_Validate, but the matching text goes into dPerc.
    ''' </summary>
    Private Sub Perc_Validate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Dim iCtr As Integer
        For iCtr = 0 To aSumm.Length - 1
            If aSumm(iCtr) IsNot Nothing Then
                If aSumm(iCtr)(0) = DirectCast(sender, TextBox).Tag Then
                    dPerc = DirectCast(sender, TextBox).Text
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' When this radio button is checked, the record matching its Tag gets slots 1 to 3 set to
    ''' True, False, False. An unchecked sender changes nothing, so only the newly chosen button
    ''' decides the state.
    ''' </summary>
    Private Sub rb1_TextChange(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Dim iCtr As Integer
        For iCtr = 0 To aSumm.Length - 1
            If aSumm(iCtr) IsNot Nothing Then
                If aSumm(iCtr)(0) = DirectCast(sender, RadioButton).Tag Then
                    If DirectCast(sender, RadioButton).Checked Then
                        aSumm(iCtr)(1) = True
                        aSumm(iCtr)(2) = False
                        aSumm(iCtr)(3) = False
                    End If
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Same search as rb1_TextChange; a checked sender sets slots 1 to 3 to False, True, False.
    ''' </summary>
    Private Sub rb2_TextChange(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Dim iCtr As Integer
        For iCtr = 0 To aSumm.Length - 1
            If aSumm(iCtr) IsNot Nothing Then
                If aSumm(iCtr)(0) = DirectCast(sender, RadioButton).Tag Then
                    If DirectCast(sender, RadioButton).Checked Then
                        aSumm(iCtr)(1) = False
                        aSumm(iCtr)(2) = True
                        aSumm(iCtr)(3) = False
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same search as rb1_TextChange; a checked sender sets slots 1 to 3 to False, False, True.
    ''' </summary>
    Private Sub rb3_TextChange(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Dim iCtr As Integer
        For iCtr = 0 To aSumm.Length - 1
            If aSumm(iCtr) IsNot Nothing Then
                If aSumm(iCtr)(0) = DirectCast(sender, RadioButton).Tag Then
                    If DirectCast(sender, RadioButton).Checked Then
                        aSumm(iCtr)(1) = False
                        aSumm(iCtr)(2) = False
                        aSumm(iCtr)(3) = True
                    End If
                End If
            End If
        Next
    End Sub


End Class
