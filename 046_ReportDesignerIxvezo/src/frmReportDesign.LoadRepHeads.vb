' Builds the report-parameter panel for one report design. LoadRepHeads reads the design with one
' joined query into the shared dTable and walks its rows in column order. For each row it adds a
' filter control by the row's query kind, and offers group columns through groups. FrmHeight is a
' running vertical cursor that each builder advances, so controls stack downward in row order.
' aSumm holds one string array per dynamic control, keyed by element 0, and sel accumulates chosen
' group columns as a comma-separated list. groups must have run before the saved Group1/Group2
' values are restored, because restoring looks up the aSumm entries that groups creates.
Imports System.Drawing
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Partial Public Class frmReportDesign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sized only when summary columns exist: ReDim aSum(cnt) gives upper bound cnt, so 3 summing
    ''' columns give slots 0 to 3.
    ''' </summary>
    Dim aSum()() As String
    
    ''' <summary>
    ''' Grown one slot at a time with ReDim Preserve, with iCtr as the count. Element 0 is the
    ''' lookup key (a combo Tag or a column heading) and the last element names the control kind.
    ''' </summary>
    Dim aSumm()() As String
    
    Private Sub LoadRepHeads()
        Dim sSQL As String = ""
        Dim cnt As Integer = 0
        Dim i As Int16
        Try
            ' The left join still returns the master row when the report has no child rows; the
            ' child columns are then null. Master fields repeat on every row. The CASE expressions
            ' return MenuId for fld_name values matching '@MN_%' and AcGrp for all others,
            ' blanking the other one. Ordering by col_position fixes the top-to-bottom order of
            ' the generated controls.
            sSQL = " select b.col_head, b.Quries, b.RepParam Visible, b.Groups, b.Masters," &
                " b.dbfldtype Datatype, b.db_fldname, b.db_expr,  b.fld_name, b.show_sum, b.`OrgField`, b.`summary`, b.`selected`, b.suppress1, b.suppress2," &
                " b.col_position, b.ContSum, " &
                " case when b.fld_name like '@MN_%' then b.MenuId else '' end MenuId, " &
                " case when b.fld_name like '@MN_%' then '' else  b.AcGrp end AcGrp," &
                " a.rep_name, a.co_font, a.co_Alignment,  " &
                " a.reptype_font, a.reptype_alignment, a.reptype_text, a.rep_tag, a.header_font, a.header_alignment, a.header_text, " &
                " a.body_font, a.`LetterFormat`, a.`LetterHeader`, a.`LetterFooter`, a.group1, a.group2, a.CurrComp, a.rep_detailsumm, " &
                " a.PrintSubComp, a.PrintGrp1Type, a.PrintGrp2Type, a.PrintMstComp, a.PrintCompAddr, a.Height, a.GroupChar, " &
                " a.PrintLineGrp1 , 0 SummOption, a.OrderBy, a.WhereClause " &
                " from " & dbprefix & "defaultsas.repdsg_master a " &
                " left join " & dbprefix & "defaultsas.repdsg_child b on a.TrnasId = b.rep_Id " &
                " where a.TrnasId = " & irepid.ToString & " order by b.col_position "
            ' Fills the form-level dTable, which RadioButton later reads by row index.
            Using objDA As New MySqlDataAdapter(sSQL, conn)
                objDA.Fill(dTable)
            End Using
            ' Report-level settings are taken from row 0 only, since the join repeats them on
            ' every row.
            If dTable.Rows.Count - 1 >= 0 Then
                Hieghts = dTable.Rows(0).Item("Height")
                GroupChar = dTable.Rows(0).Item("GroupChar")
                PrintLineGrp1 = dTable.Rows(0).Item("PrintLineGrp1")
                PrintGrp1Type = dTable.Rows(0).Item("PrintGrp1Type")
                PrintGrp2Type = dTable.Rows(0).Item("PrintGrp2Type")
                For i = 0 To dTable.Rows.Count - 1
                    If i = 0 Then
                        sRepName = CStr(dTable.Rows(i).Item("rep_name"))
                        Text = "Report Parameters for " & sRepName
                    End If

                    ' Overwritten on every row, so the last row's value stands, as with lMonthly
                    ' below.
                    lCurrComp = dTable.Rows(i).Item("CurrComp") = "1"
                    If dTable.Rows(i).Item("rep_tag") = 4012 Then 'Monthly Report
                        lMonthly = True
                        If i = 0 Then
                            ' Called only for the first row, so the date-range control is placed
                            ' above every column-specific control.
                            Between("BILLDATE", i, True, "")
                        End If
                    Else
                        lMonthly = False
                    End If

                    ' The query kind is compared upper-cased, so case does not matter. A null or
                    ' blank value, or any kind not listed, adds no control for the row. Each
                    ' builder receives the row index i so it can read more fields from dTable.
                    If dTable.Rows(i).Item("quries").ToString <> "" Then
                        If UCase(dTable.Rows(i).Item("quries")) = "SELECTION" OrElse UCase(dTable.Rows(i).Item("quries")) = "DISTINCT" Then
                            Dim mnid As String = ""
                            ' MenuId is null for non-menu rows; CStr of DBNull would throw, so the
                            ' row falls back to an empty string.
                            If Not dTable.Rows(i).Item("MenuId") Is DBNull.Value Then
                                mnid = CStr(dTable.Rows(i).Item("MenuId"))
                            End If
                            Selection(CStr(dTable.Rows(i).Item("col_head")), i, CStr(dTable.Rows(i).Item("AcGrp")), "", UCase(dTable.Rows(i).Item("quries")), CStr(dTable.Rows(i).Item("fld_name")), CStr(dTable.Rows(i).Item("OrgField")), mnid)
                        ElseIf UCase(dTable.Rows(i).Item("quries")) = "BETWEEN" Then
                            Between(CStr(dTable.Rows(i).Item("col_head")), i, False, CStr(dTable.Rows(i).Item("OrgField")))
                        ElseIf UCase(dTable.Rows(i).Item("quries")) = "RADIOBUTTON" Then
                            RadioButton(CStr(dTable.Rows(i).Item("col_head")), i, CStr(dTable.Rows(i).Item("OrgField")))
                        ElseIf UCase(dTable.Rows(i).Item("quries")) = "PERC" Then
                            Percentage(CStr(dTable.Rows(i).Item("col_head")), i, CStr(dTable.Rows(i).Item("OrgField")))
                        ElseIf UCase(dTable.Rows(i).Item("quries")) = "LIKE" Then
                            Likes(CStr(dTable.Rows(i).Item("col_head")), i, CStr(dTable.Rows(i).Item("OrgField")))
                        End If
                    End If
                    ' Only rows whose Groups flag is non-null and true become choices in the two
                    ' group combos.
                    If Not dTable.Rows(i).Item("Groups") Is DBNull.Value AndAlso CBool(dTable.Rows(i).Item("Groups")) Then
                        groups(CStr(dTable.Rows(i).Item("col_head")))
                    End If

                    ' Counts columns with a real summary. Example: show_sum values "SUM", "",
                    ' "nothing", "sum" give cnt = 2.
                    If Not dTable.Rows(i).Item("show_sum") Is DBNull.Value AndAlso UCase(dTable.Rows(i).Item("show_sum")) <> "" AndAlso UCase(dTable.Rows(i).Item("show_sum")) <> "NOTHING" Then
                        cnt = cnt + 1
                    End If
                Next

                ' By now FrmHeight has advanced past every generated control; the panel is sized
                ' to that height and a fixed width.
                Panel1.Height = FrmHeight + 2
                Panel1.Width = 306
                If dTable.Rows.Count > 0 Then
                    ' Restores the saved first grouping. The combo text is set, then the aSumm
                    ' entry keyed "cmbGrpOn1" gets it in slot 1. The label mirrors it, and the
                    ' column is appended to sel unless already listed.
                    If dTable.Rows(0).Item("Group1").ToString.Trim <> "" Then
                        cmbGrpOn1.Text = dTable.Rows(0).Item("Group1")
                        For m As Integer = 0 To aSumm.Length - 1
                            If Not aSumm(m) Is Nothing Then
                                If aSumm(m)(0) = cmbGrpOn1.Tag Then
                                    aSumm(m)(1) = cmbGrpOn1.Text
                                    lblGrp1.Text = cmbGrpOn1.Text
                                    ' Duplicate check over sel: with sel = "A,B", text "B" is
                                    ' skipped, while "C" makes "A,B,C".
                                    If sel <> "" Then
                                        For k As Int32 = 0 To sel.Split(",").Length - 1
                                            If sel.Split(",")(k) = cmbGrpOn1.Text Then
                                                lFlag = False
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If lFlag = True Then sel += IIf(sel <> "", ",", "") & cmbGrpOn1.Text
                                End If
                            End If
                        Next
                    End If
                    ' Same restore as above for the second grouping, keyed "cmbGrpOn2".
                    If dTable.Rows(0).Item("Group2").ToString.Trim <> "" Then
                        cmbGrpOn2.Text = dTable.Rows(0).Item("Group2")
                        For n As Integer = 0 To aSumm.Length - 1
                            If Not aSumm(n) Is Nothing Then
                                If aSumm(n)(0) = cmbGrpOn2.Tag Then
                                    aSumm(n)(1) = cmbGrpOn2.Text
                                    lblGrp2.Text = cmbGrpOn2.Text
                                    If sel <> "" Then
                                        For j As Int32 = 0 To sel.Split(",").Length - 1
                                            If sel.Split(",")(j) = cmbGrpOn2.Text Then
                                                lFlag = False
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If lFlag = True Then sel += IIf(sel <> "", ",", "") & cmbGrpOn2.Text
                                End If
                            End If
                        Next
                    End If
                End If
                If cnt - 1 >= 0 Then
                    ReDim aSum(cnt)
                    lFlag = True
                End If
                ' Only enlarges the form, to 320 wide and 80 pixels past the content; a taller
                ' form is left as is.
                If Size.Height < FrmHeight + 80 Then
                    Size = New Size(320, FrmHeight + 80)
                End If
            End If
        Catch ex As Exception
            ' Any error ends loading with a message; controls built before the failure stay on the
            ' panel.
            MessageBox.Show(ex.Message, "LoadRepHeads")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The first call (iGrp = 0) builds both group rows, registers their aSumm entries and attaches
    ''' handlers. Every call, the first included, adds the column heading to both combos. Layout
    ''' example: FrmHeight 100 puts row 1 at 110, row 2 at 145 and leaves the cursor at 180.
    ''' </summary>
    Private Sub groups(ByVal cCol As String)
        If iGrp = 0 Then
            Panel1.Controls.Add(lblGrpOn1)
            Panel1.Controls.Add(cmbGrpOn1)

            Panel1.Controls.Add(lblGrpOn2)
            Panel1.Controls.Add(cmbGrpOn2)
            Panel1.Controls.Add(lblGrp1)
            Panel1.Controls.Add(lblGrp2)
            FrmHeight += 10

            lblGrpOn1.Location = New Point(0, FrmHeight + 1)
            lblGrpOn1.Name = "cmbGrpOn1"
            lblGrpOn1.Size = New Size(110, 20)
            lblGrpOn1.Font = New System.Drawing.Font("Tahoma", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            lblGrpOn1.Text = "Group Heading 1"
            lblGrpOn1.ForeColor = Color.DarkBlue
            lblGrpOn1.TabIndex = 1

            lblGrp1.Location = New Point(210, FrmHeight + 1)
            lblGrp1.AutoSize = False
            lblGrp1.Name = "lblGrp1"
            lblGrp1.Size = New Size(200, 20)
            lblGrp1.Font = New System.Drawing.Font("Tahoma", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            lblGrp1.ForeColor = Color.DarkBlue
            lblGrp1.TabIndex = 1

            cmbGrpOn1.Location = New Point(110, FrmHeight)
            cmbGrpOn1.Name = "cmbGrpOn1"
            cmbGrpOn1.Font = New System.Drawing.Font("Tahoma", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            cmbGrpOn1.DropDownStyle = ComboBoxStyle.DropDownList
            cmbGrpOn1.Size = New Size(100, 20)
            cmbGrpOn1.Tag = "cmbGrpOn1"
            cmbGrpOn1.TabIndex = 1

            ' The blank first item lets the user pick no grouping.
            cmbGrpOn1.Items.Add("")
            FrmHeight += 35

            lblGrpOn2.Location = New Point(0, FrmHeight + 1)
            lblGrpOn2.Name = "lblsGrpOn2"
            lblGrpOn2.Size = New Size(110, 20)
            lblGrpOn2.Font = New System.Drawing.Font("Tahoma", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            lblGrpOn2.Text = "Group Heading 2"
            lblGrpOn2.ForeColor = Color.DarkBlue
            lblGrpOn2.TabIndex = 1

            cmbGrpOn2.Location = New Point(110, FrmHeight)
            cmbGrpOn2.Name = "cmbGrpOn2"
            cmbGrpOn2.Font = New System.Drawing.Font("Tahoma", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            cmbGrpOn2.DropDownStyle = ComboBoxStyle.DropDownList
            cmbGrpOn2.Size = New Size(100, 20)
            cmbGrpOn2.Tag = "cmbGrpOn2"
            cmbGrpOn2.TabIndex = 1

            lblGrp2.Location = New Point(210, FrmHeight + 1)
            lblGrp2.AutoSize = True
            lblGrp2.Name = "lblGrp2"
            lblGrp2.Size = New Size(300, 20)
            lblGrp2.Font = New System.Drawing.Font("Tahoma", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            lblGrp2.ForeColor = Color.DarkBlue
            lblGrp2.TabIndex = 1
            cmbGrpOn2.Items.Add("")
            FrmHeight += 35
            ' Raising iGrp makes later calls skip this block, so the controls, aSumm entries and
            ' handlers are created once.
            iGrp += 1
            iCtr += 1
            ReDim Preserve aSumm(iCtr - 1)
            ' The key matches cmbGrpOn1.Tag, which is how LoadRepHeads and cmbGrpOn_TextChange
            ' find this entry; slot 1 holds the chosen column.
            aSumm(iCtr - 1) = {"cmbGrpOn1", "", "COMBO"}
            iCtr += 1
            ReDim Preserve aSumm(iCtr - 1)
            aSumm(iCtr - 1) = {"cmbGrpOn2", "", "COMBO"}
            ' On validation the choice is recorded in aSumm and sel; on selection change only the
            ' label beside the combo is refreshed.
            AddHandler cmbGrpOn1.Validating, AddressOf cmbGrpOn_TextChange
            AddHandler cmbGrpOn2.Validating, AddressOf cmbGrpOn_TextChange
            AddHandler cmbGrpOn1.SelectedIndexChanged, AddressOf cmbGrp_TextCh
            AddHandler cmbGrpOn2.SelectedIndexChanged, AddressOf cmbGrp_TextCh
        End If
        cmbGrpOn1.Items.Add(cCol)
        cmbGrpOn2.Items.Add(cCol)
    End Sub
    ''' <summary>
    ''' Finds the aSumm entry whose key equals the sender's Tag. It stores the current text in slot
    ''' 1 and appends the text to sel when not already present. Entries are only ever added to sel
    ''' here, never removed.
    ''' </summary>
    Private Sub cmbGrpOn_TextChange(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        For i As Integer = 0 To aSumm.Length - 1
            If Not aSumm(i) Is Nothing Then
                If aSumm(i)(0) = CType(sender, ComboBox).Tag Then
                    ' Reset before each check so a previous duplicate result does not block a new
                    ' value.
                    lFlag = True
                    If sel <> "" Then
                        For k As Int32 = 0 To sel.Split(",").Length - 1
                            If sel.Split(",")(k) = CType(sender, ComboBox).Text Then
                                lFlag = False
                                Exit For
                            End If
                        Next
                    End If
                    If lFlag = True Then sel += IIf(sel <> "", ",", "") & CType(sender, ComboBox).Text
                    aSumm(i)(1) = CType(sender, ComboBox).Text
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Picks the label by the last character of the combo's Name: "cmbGrpOn1" matches "*1" and
    ''' updates lblGrp1.
    ''' </summary>
    Private Sub cmbGrp_TextCh(ByVal sender As Object, ByVal e As System.EventArgs)
        If CType(sender, ComboBox).Name Like "*1" Then
            lblGrp1.Text = CType(sender, ComboBox).Text
        ElseIf CType(sender, ComboBox).Name Like "*2" Then
            lblGrp2.Text = CType(sender, ComboBox).Text
        End If
    End Sub
    ''' <summary>
    ''' Adds a captioned group box with three radio buttons side by side at x = 6, 110 and 220, all
    ''' tagged with the column heading. The first button starts checked. The box is 50 high and the
    ''' cursor advances 55, leaving a 5-pixel gap before the next control.
    ''' </summary>
    Private Sub RadioButton(ByVal cCol As String, ByVal k As Integer, Optional ByVal OrgField As String = "")
        Try
            Dim GrpBx As New GroupBox
            Dim rb1 = New RadioButton()
            Dim rb2 = New RadioButton()
            Dim rb3 = New RadioButton()
            Panel1.Controls.Add(GrpBx)
            GrpBx.Controls.Add(rb1)
            GrpBx.Controls.Add(rb2)
            GrpBx.Controls.Add(rb3)
            GrpBx.Location = New Point(0, FrmHeight)
            GrpBx.Name = "grp" + cCol
            GrpBx.Size = New Size(300, 50)
            GrpBx.Font = New System.Drawing.Font("Tahoma", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            GrpBx.ForeColor = Color.Brown
            GrpBx.Text = StrConv(cCol, VbStrConv.ProperCase)
            GrpBx.TabIndex = 1

            rb1.Location = New Point(6, 20)
            rb1.Name = "rbWith" + cCol
            rb1.Size = New Size(100, 20)
            rb1.Tag = cCol
            rb1.Text = "Pending"
            rb1.Checked = True
            rb1.TabIndex = 1

            rb2.Location = New Point(110, 20)
            rb2.Name = "rbWithOut" + cCol
            rb2.Size = New Size(100, 20)
            rb2.Tag = cCol
            rb2.Text = "Dispatch"
            rb2.TabIndex = 2

            rb3.Location = New Point(220, 20)
            rb3.Name = "rbAll" + cCol
            rb3.Tag = cCol
            rb3.Size = New Size(100, 20)
            rb3.Text = "All"
            rb3.TabIndex = 3

            ' Row k is the dTable row passed from LoadRepHeads, so it must be a valid index.
            Dim rName As String = CStr(dTable.Rows(k).Item("fld_name"))
            iCtr += 1
            ReDim Preserve aSumm(iCtr - 1)
            ' The three flags after the key mirror the buttons' initial checked states, followed
            ' by field name, source field and kind.
            aSumm(iCtr - 1) = {cCol, True, False, False, rName, OrgField, "RADIOBUTTON"}
            FrmHeight += 55
            AddHandler rb1.Validating, AddressOf rb1_TextChange
            AddHandler rb2.Validating, AddressOf rb2_TextChange
            AddHandler rb3.Validating, AddressOf rb3_TextChange
        Catch ex As Exception
            ' On error the partly built group box stays on the panel and FrmHeight may not have
            ' advanced.
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

        End Try
    End Sub

End Class
