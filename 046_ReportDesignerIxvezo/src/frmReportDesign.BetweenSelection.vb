' Builds the filter inputs for a report. Between adds a From/To group box to Panel1 for one dTable
' row, with the box type chosen by that row's DataType. It records a nine-item entry in aSumm, and
' its Validating handlers copy edited values back into the entry whose item 0 matches the box's
' Tag. Selection adds a button and label to TabPage1, records a five-item entry, packs its
' arguments into the button's Tag, then runs btn_click and btnBack_Click. Both methods share aSumm
' and iCtr, and each advances its own layout counter (FrmHeight or tabHeights).
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports Microsoft.Office.Interop
Imports MIVOTOR.SLCORE
Partial Public Class frmReportDesign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call places its 50-high group box at FrmHeight and then moves FrmHeight down 55, so
    ''' boxes stack with a 5-pixel gap: starting from 0, the third call lands at y = 110.
    ''' </summary>
    Private Sub Between(ByVal cCol As String, ByVal k As Integer, Optional ByVal lDates As Boolean = False, Optional ByVal OrgField As String = "")
        Try
            Dim GroupBox As New GroupBox

            Dim Too As New txt
            Dim Frm As New txt

            Dim Lbl1 As New Label
            Dim Lbl2 As New Label

            Panel1.Controls.Add(GroupBox)
            GroupBox.Controls.Add(Too)

            GroupBox.Controls.Add(Frm)
            GroupBox.Controls.Add(Lbl1)
            GroupBox.Controls.Add(Lbl2)

            GroupBox.Location = New System.Drawing.Point(0, FrmHeight)
            GroupBox.Name = "grp" & cCol
            GroupBox.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            GroupBox.ForeColor = Color.DarkGreen
            GroupBox.Size = New System.Drawing.Size(300, 50)
            GroupBox.Text = StrConv(cCol, VbStrConv.ProperCase)
            GroupBox.TabIndex = 1

            Lbl1.Location = New System.Drawing.Point(6, 21)
            Lbl1.Name = "Label1"
            Lbl1.Size = New System.Drawing.Size(100, 21)
            Lbl1.Text = "From"


            Lbl2.Location = New System.Drawing.Point(150, 21)
            Lbl2.Name = "Label2"
            Lbl2.Size = New System.Drawing.Size(100, 21)
            Lbl2.Text = "To"

            Dim lTxTAs As txt.TxtAs, lText As String, Decs As Int32
            ' DataType is compared in upper case, and lDates forces date boxes whatever the type.
            ' Any type not named here gets a character box.
            If UCase(dTable.Rows(k).Item("DataType")) = "DATETIME" OrElse UCase(dTable.Rows(k).Item("DataType")) = "DATE" OrElse lDates = True Then
                lTxTAs = txt.TxtAs.DATES
                lText = DateAndTime.Now.Date.ToString("dd-MM-yyyy")
                Decs = 0
            ElseIf UCase(dTable.Rows(k).Item("DataType")) = "DOUBLE" OrElse UCase(dTable.Rows(k).Item("DataType")) = "DECIMAL" Then
                lTxTAs = txt.TxtAs.NUMBER
                lText = "0.00"
                Decs = 2
            ElseIf UCase(dTable.Rows(k).Item("DataType")) = "INT32" OrElse UCase(dTable.Rows(k).Item("DataType")) = "INT64" OrElse UCase(dTable.Rows(k).Item("DataType")) = "BIGINT" Then
                lTxTAs = txt.TxtAs.NUMBER
                lText = "0"
                Decs = 0
            Else
                lTxTAs = txt.TxtAs.CHARACTER
                lText = ""
                Decs = 0
            End If

            Frm.Location = New System.Drawing.Point(40, 20)
            Frm.Name = "txtfrom" & cCol
            Frm.Tag = cCol
            Frm.TextAs = lTxTAs
            ' Only a date box gets a start value: 1 April of the year in the first four characters
            ' of _GolbalDate, so "2023…" gives "01-04-2023".
            If Frm.TextAs = txt.TxtAs.DATES OrElse lDates = True Then Frm.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            Frm.Decimals = Decs

            Frm.Size = New System.Drawing.Size(80, 20)
            Frm.TabIndex = 1


            Too.Location = New System.Drawing.Point(180, 20)
            Too.Name = "txtTo" & cCol
            Too.Tag = cCol
            Too.TextAs = lTxTAs
            ' The To date starts as today.
            If Too.TextAs = txt.TxtAs.DATES OrElse lDates = True Then Too.Text = DateAndTime.Now.Date.Date.ToString("dd-MM-yyyy")
            Too.Decimals = Decs
            Too.Size = New System.Drawing.Size(80, 20)
            Too.TabIndex = 2

            FrmHeight += 55
            iCtr += 1
            ' For a forced date range the column name itself is the field name; otherwise the
            ' row's fld_name is used.
            Dim FldName As String = IIf(lDates = True, cCol, dTable.Rows(k).Item("fld_name"))
            ' iCtr is raised first, so iCtr - 1 is the new slot, and Preserve keeps every earlier
            ' entry.
            ReDim Preserve aSumm(iCtr - 1)
            If Too.TextAs = txt.TxtAs.DATES OrElse lDates = True Then lText = Date.Parse(Too.Text).ToString
            ' Items are: 0 column name (matched against the box Tag), 1 From box name, 2 From
            ' value, 3 To box name, 4 To value, 5 field, 6 data type, 7 OrgField, 8 "BETWEEN".
            ' Items 1 and 3 stay empty until a box is validated, and dates stay dd-MM-yyyy until
            ' then.
            aSumm(iCtr - 1) = New String() {cCol, "", Frm.Text, "", Too.Text, FldName, UCase(dTable.Rows(k).Item("DataType")), OrgField, "BETWEEN"}

            AddHandler Frm.Validating, AddressOf AccGrp_Validate
            AddHandler Too.Validating, AddressOf AccGrp_Validate1
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Finds entries by column name in item 0 and stores the From box name and value. Dates are
    ''' rewritten as yyyy-MMM-dd; an empty From date stays empty, which leaves the range out of the
    ''' report's filter.
    ''' </summary>
    Private Sub AccGrp_Validate(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
        ' Every entry is scanned, so two entries with the same column name are both updated.
        For i As Int32 = 0 To aSumm.Length - 1
            If aSumm(i) IsNot Nothing Then
                If aSumm(i)(0) = CType(sender, txt).Tag Then
                    aSumm(i)(1) = CType(sender, txt).Name
                    ' The empty check keeps CDate from throwing on a cleared From box.
                    If CType(sender, txt).TextAs = txt.TxtAs.DATES AndAlso CType(sender, txt).Text <> "" Then
                        aSumm(i)(2) = CDate(CType(sender, txt).Text).ToString("yyyy-MMM-dd")
                    Else
                        aSumm(i)(2) = CType(sender, txt).Text
                    End If
                End If
            End If
        Next
        Catch ex As Exception
            ' Setting Cancel keeps focus in the box until its text converts.
            MessageBox.Show("Invalid date selection.", My.Application.Info.Title, MessageBoxButtons.OK)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Same as AccGrp_Validate, but for the To box (items 3 and 4). A text that is not a date
    ''' shows a message and cancels the validation.
    ''' </summary>
    Private Sub AccGrp_Validate1(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            For i As Int32 = 0 To aSumm.Length - 1
                If aSumm(i) IsNot Nothing Then
                    If aSumm(i)(0) = CType(sender, txt).Tag Then
                        aSumm(i)(3) = CType(sender, txt).Name
                        If CType(sender, txt).TextAs = txt.TxtAs.DATES Then
                            ' There is no empty check here, so a cleared To date also lands in the
                            ' Catch.
                            aSumm(i)(4) = CDate(CType(sender, txt).Text).ToString("yyyy-MMM-dd")
                        Else
                            aSumm(i)(4) = CType(sender, txt).Text
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Invalid date selection.", My.Application.Info.Title, MessageBoxButtons.OK)
            e.Cancel = True
        End Try
    End Sub
    Private Sub Selection(ByVal cColumn As String, ByVal j As Int32, ByVal AcGrp As String, ByVal selected As String, ByVal SelDist As String, ByVal fldname As String, Optional ByVal OrgField As String = "", Optional ByVal MenuId As String = "")
        Dim SelBtn As New Button
        Dim txtnme As String = ""
        Dim lbl As New Label
        Try
            TabPage1.Controls.Add(SelBtn)
            TabPage1.Controls.Add(lbl)

            SelBtn.Name = "btn" & cColumn
            ' The button sits at tabHeights, the label 5 pixels lower, and the next row starts 35
            ' pixels below the button.
            SelBtn.Location = New System.Drawing.Point(400, tabHeights)
            SelBtn.Size = New System.Drawing.Size(120, 31)
            SelBtn.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            SelBtn.ForeColor = Color.DarkMagenta
            SelBtn.Text = cColumn
            tabHeights += 5

            lbl.Name = "lbl" & cColumn
            lbl.Location = New System.Drawing.Point(550, tabHeights)
            lbl.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            lbl.ForeColor = Color.DarkRed
            lbl.AutoSize = False
            lbl.Size = New System.Drawing.Size(250, 31)
            tabHeights += 30
            iCtr += 1

            txtnme = ""

            ReDim Preserve aSumm(iCtr - 1)
            Dim lfldname As String

            ' This drops the first character of fld_name and stops at the first underscore:
            ' "xAbc_Def" gives Split part "xAbc" (length 4), then Substring(1, 3) = "Abc". An
            ' empty fld_name throws and is reported by the Catch.
            lfldname = dTable.Rows(j).Item("fld_name").ToString.Substring(1, dTable.Rows(j).Item("fld_name").ToString.Split("_")(0).Length - 1)

            Dim lOrgFldName As String = ""
            ' Only the part before the first dot is kept. If it holds a backtick, it is cut from
            ' the first backtick on, so "a`b`.c" gives "`b`".
            If OrgField.Split(".")(0).Contains("`") Then
                lOrgFldName = OrgField.Split(".")(0).Substring(OrgField.Split(".")(0).IndexOf("`"))
            Else
                lOrgFldName = OrgField.Split(".")(0)
            End If

            ' Items are: 0 column, 1 selected, 2 field (fldname for DISTINCT, otherwise the
            ' trimmed lfldname), 3 trimmed OrgField, 4 "DISTINCT" or "SELECTION".
            aSumm(iCtr - 1) = New String() {cColumn, selected, IIf(SelDist = "DISTINCT", fldname, lfldname), lOrgFldName, IIf(SelDist = "DISTINCT", "DISTINCT", "SELECTION")}

            ' The Tag joins seven values with "ô": row index, AcGrp, selected, SelDist, fldname,
            ' the last underscore part of fldname ("a_b_c" gives "c"), and MenuId.
            SelBtn.Tag = j.ToString & "ô" & AcGrp & "ô" & selected & "ô" & SelDist & "ô" & fldname & "ô" & fldname.Split("_")(fldname.Split("_").Length - 1) & "ô" & MenuId
            AddHandler SelBtn.Click, AddressOf btn_click

            ' The click handler runs once right away, then btnBack_Click runs; both get Nothing as
            ' their event arguments.
            btn_click(SelBtn, Nothing)

            btnBack_Click(btnBack, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try
    End Sub

#Region " Windows Form Designer generated code "

#End Region

End Class
