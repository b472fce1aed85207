' Loads a saved report design into the designer form and prepares the grid's field rows.
' LoadReport fetches the design rows for the chosen report type and name. It copies the first
' row's report-level settings (detail or summary mode, page setup, print options, grouping, letter
' header and footer, fonts) into form controls. It then writes each row's column settings into the
' _flex grid, finding fields in rows already in the grid, such as those LoadReportsFields builds
' from the report type's column schema. The save button persists the design and resets the form.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports C1.Win.C1FlexGrid

Partial Public Class Designer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' strRep names the report to load; the report type comes from the Tag of the report-type
    ''' combo, not from an argument.
    ''' </summary>
    Private Sub LoadReport(ByVal strRep As String)
        ' Acts as a first-row flag: only while it is 1 are report-level settings applied, and it
        ' is raised after that first pass so later rows only fill grid columns.
        Dim i As Integer = 1
        Dim DT As New DataTable()
        ' Tag is an Object, so a Nothing tag becomes a Nothing string, which VB treats as equal to
        ' "" and also exits here before the cursor changes.
        Dim repType As String = cmb_Rep_Type.Tag

        If repType = "" Then
            Return
        End If

        Try
            ' Restored in Finally, so the cursor returns to default whether the load succeeds or
            ' fails.
            Me.Cursor = Cursors.WaitCursor
            DT = Services.GetReportDesign(repType, strRep, conn)


            ' Both group combos are refilled below with the headings of grouped columns only, so
            ' stale entries from a previous report must go first.
            cmbGroup1.Items.Clear()
            cmbGroup2.Items.Clear()

            With _flex

                Dim target As Integer

                ' Each row overwrites mRec with its TrnasId, so after the loop it holds the last
                ' row's id; with no rows it stays 0.
                mRec = 0
                ' Expression rows are appended rather than matched by name, so rows left from an
                ' earlier load must be removed or reloading would duplicate them.
                RemoveExpressionFields()

                For Each dRw As DataRow In DT.Rows
                    ' CLng on a DBNull value throws, which ends the load in the Catch block.
                    mRec = CLng(dRw("TrnasId"))
                    If i = 1 Then

                        ''for frst time load report template values
                        cmb_Rep_Names.Tag = dRw("repid")
                        txt_Tips.Text = dRw("rep_tip")
                        ' Summary mode shows the parameter and summary columns and narrows three
                        ' others to make room: Alignment 45, ShowTotal 55, Formula 100, against
                        ' 75, 85 and 135 in detail mode.
                        If dRw("rep_DetailSumm") = "S" Then
                            rbDetail.Checked = False
                            rbSummary.Checked = True
                            .Cols(FlxCols.RepParam).Visible = True
                            .Cols(FlxCols.Summary).Visible = True
                            .Cols(FlxCols.AlignMent).Width = 45
                            .Cols(FlxCols.ShowTotal).Width = 55
                            .Cols(FlxCols.Formula).Width = 100
                        Else
                            rbDetail.Checked = True
                            rbSummary.Checked = False
                            .Cols(FlxCols.RepParam).Visible = False
                            .Cols(FlxCols.Summary).Visible = False
                            .Cols(FlxCols.AlignMent).Width = 75
                            .Cols(FlxCols.ShowTotal).Width = 85
                            .Cols(FlxCols.Formula).Width = 135
                        End If

                        ''''------------------------Page Setup Start

                        cmb_options_sfilter.SelectedIndex = dRw("opt_src_fltr")
                        ' Val reads the leading number and the format fixes three decimals, so 0.5
                        ' shows as "0.500" and a non-numeric value as "0.000".
                        lbl_ps_magn_top.Text = Val(dRw("pg_mrg_top")).ToString("0.000")
                        lbl_ps_magn_bottom.Text = Val(dRw("pg_mrg_bot")).ToString("0.000")
                        lbl_ps_magn_left.Text = Val(dRw("pg_mrg_lft")).ToString("0.000")
                        lbl_ps_magn_right.Text = Val(dRw("pg_mrg_rgt")).ToString("0.000")
                        lbl_ps_paper_Name.Text = dRw("pg_pap_name")
                        lbl_ps_paper_height.Text = dRw("pg_pap_ht")
                        lbl_ps_page_width.Text = dRw("pg_pap_wd")
                        ' Only 1 means portrait; any other stored value displays as Landscape.
                        lbl_ps_Orientation.Text = IIf(dRw("pg_ornt") = 1, "Portrait", "Landscape")

                        ' Option flags are compared with the number 1, while PrintLineGrp1 below
                        ' is compared with the string "1".
                        chkBox_options_rpt_aaa_pages.Checked = IIf(dRw("opt_pr_1") = 1, True, False)
                        chkBox_options_pagebordrs.Checked = IIf(dRw("opt_sp_2") = 1, True, False)
                        chkBox_options_hightlightST.Checked = IIf(dRw("opt_hs_3") = 1, True, False)
                        chkBox_options_hightlightCHdrs.Checked = IIf(dRw("opt_hc_4") = 1, True, False)
                        chkBox_options_showNavigation.Checked = IIf(dRw("opt_sn_5") = 1, True, False)
                        chkBox_options_Outlines.Checked = IIf(dRw("opt_co_6") = 1, True, False)
                        chkBox_options_actualsize.Checked = IIf(dRw("opt_sa_7") = 1, True, False)

                        chkCompAddr.Checked = IIf(dRw("PrintCompAddr") = 1, True, False)
                        chkMstComp.Checked = IIf(dRw("PrintMstComp") = 1, True, False)
                        chkSubComp.Checked = IIf(dRw("PrintSubComp") = 1, True, False)

                        chkLetterFormat.Checked = IIf(dRw("LetterFormat") = 1, True, False)
                        chkCurrComp.Checked = IIf(dRw("CurrComp") = 1, True, False)

                        chk_PrintLineGrp1.Checked = IIf(dRw("PrintLineGrp1") = "1", True, False)

                        ' Codes map B to normal, SB to small and EL to big; any other code leaves
                        ' the three buttons as they were.
                        If dRw("PrintGrp1Type") = "B" Then
                            rb_SMALLGrp1.Checked = False
                            rb_BIGGrp1.Checked = False
                            rb_NORMALGrp1.Checked = True
                        ElseIf dRw("PrintGrp1Type") = "SB" Then
                            rb_SMALLGrp1.Checked = True
                            rb_BIGGrp1.Checked = False
                            rb_NORMALGrp1.Checked = False
                        ElseIf dRw("PrintGrp1Type") = "EL" Then
                            rb_SMALLGrp1.Checked = False
                            rb_BIGGrp1.Checked = True
                            rb_NORMALGrp1.Checked = False
                        End If

                        If dRw("PrintGrp2Type") = "B" Then
                            rb_SMALLGrp2.Checked = False
                            rb_BIGGrp2.Checked = False
                            rb_NORMALGrp2.Checked = True
                        ElseIf dRw("PrintGrp2Type") = "SB" Then
                            rb_SMALLGrp2.Checked = True
                            rb_BIGGrp2.Checked = False
                            rb_NORMALGrp2.Checked = False
                        ElseIf dRw("PrintGrp2Type") = "EL" Then
                            rb_SMALLGrp2.Checked = False
                            rb_BIGGrp2.Checked = True
                            rb_NORMALGrp2.Checked = False
                        End If


                        ''''------------------------Page Setup END
                        txtHeight.Text = dRw("Height")
                        txtGroupChar.Text = dRw("GroupChar")
                        cmbGroup1.Text = dRw("Group1")
                        cmbGroup2.Text = dRw("Group2")
                        ' The letter table is reset to a single row holding the header in column 0
                        ' and the footer in column 1, with DBNull turned into an empty string; the
                        ' other text fields are assigned directly.
                        dTable.Rows.Clear()
                        dTable.Rows.Add()
                        dTable.Rows(0)(0) = IIf(dRw("LetterHeader") Is DBNull.Value, "", dRw("LetterHeader"))
                        dTable.Rows(0)(1) = IIf(dRw("LetterFooter") Is DBNull.Value, "", dRw("LetterFooter"))
                        txtOrderBy.Text = dRw("OrderBy")
                        txtWhereClause.Text = dRw("WhereClause")

                        ''---------------------- format setting
                        txt_Co_font.Text = dRw("co_font")
                        cmb_Co_Alignment.Text = dRw("co_alignment")
                        txt_Account_font.Text = dRw("ac_font")
                        cmb_Account_Alignment.Text = dRw("ac_alignment")
                        txt_RepType_font.Text = dRw("reptype_font")
                        cmb_RepType_Alignment.Text = dRw("reptype_alignment")
                        txt_RepType_Caption.Text = dRw("reptype_text")

                        txt_body_font.Text = dRw("body_font")

                        txt_Header_font.Text = dRw("header_font")
                        cmb_Header_Alignment.Text = dRw("header_alignment")
                        txt_Header_Caption.Text = dRw("header_text")
                        ''---------------------- format setting

                        i += 1
                        GpBox_2.Text = "Report Column Captions [Press Ctrl+Delete to Delete RPT]"

                    End If

                    ' Field names containing "EXPRESSION" (case-sensitive) have no prepared row,
                    ' so a new one is appended, flagged "YES" in InsertPress and counted in
                    ' iExpCount; other fields are looked up among existing rows by name.
                    If InStr(dRw("fld_name"), "EXPRESSION") > 0 Then
                        target = .Rows.Add().Index
                        .Item(target, FlxCols.InsertPress) = "YES"
                        .Item(target, FlxCols.FieldText) = dRw("fld_name")
                        iExpCount += 1
                    Else
                        target = FindRow(dRw("fld_name"))
                    End If

                    ' From here on the same cells are written whether the row was appended or
                    ' found.
                    .Item(target, FlxCols.ColWidth) = dRw("col_wdth")
                    .Item(target, FlxCols.ColumnText) = dRw("col_head")
                    .Item(target, FlxCols.ShowTotal) = dRw("show_sum")
                    .Item(target, FlxCols.Quries) = dRw("quries")

                    ' L, R and C become the words shown in the grid; any other code leaves the
                    ' alignment cell unchanged.
                    If dRw("txt_align") = "L" Then
                        .Item(target, FlxCols.AlignMent) = "Left"
                    ElseIf dRw("txt_align") = "R" Then
                        .Item(target, FlxCols.AlignMent) = "Right"
                    ElseIf dRw("txt_align") = "C" Then
                        .Item(target, FlxCols.AlignMent) = "Center"
                    End If

                    .Item(target, FlxCols.ColumnNo) = dRw("col_position")
                    .Item(target, FlxCols.Formula) = dRw("db_fldname")
                    .Item(target, FlxCols.DBFormula) = dRw("db_expr")
                    .Item(target, FlxCols.FieldDataType) = dRw("dbfldtype")

                    .Item(target, FlxCols.masterfields) = dRw("masters")
                    .Item(target, FlxCols.AcGrp) = dRw("AcGrp")
                    .Item(target, FlxCols.Selected) = dRw("Selected")
                    .Item(target, FlxCols.MenuId) = dRw("MenuId")

                    ' Stored "1" checks a box and anything else unchecks it, so every flag cell
                    ' ends in a definite state.
                    If dRw("groups") = "1" Then
                        .SetCellCheck(target, FlxCols.Groups, CheckEnum.Checked)
                    Else
                        .SetCellCheck(target, FlxCols.Groups, CheckEnum.Unchecked)
                    End If

                    If dRw("suppress1") = "1" Then
                        .SetCellCheck(target, FlxCols.supress1, CheckEnum.Checked)
                    Else
                        .SetCellCheck(target, FlxCols.supress1, CheckEnum.Unchecked)
                    End If

                    If dRw("suppress2") = "1" Then
                        .SetCellCheck(target, FlxCols.supress2, CheckEnum.Checked)
                    Else
                        .SetCellCheck(target, FlxCols.supress2, CheckEnum.Unchecked)
                    End If

                    If dRw("Summary") = "1" Then
                        .SetCellCheck(target, FlxCols.Summary, CheckEnum.Checked)
                    Else
                        .SetCellCheck(target, FlxCols.Summary, CheckEnum.Unchecked)
                    End If

                    ' This flag is checked when the stored value is "N".
                    If dRw("REPPARAM") = "N" Then
                        .SetCellCheck(target, FlxCols.RepParam, CheckEnum.Checked)
                    Else
                        .SetCellCheck(target, FlxCols.RepParam, CheckEnum.Unchecked)
                    End If

                    ' ShowCol, Visible and ContSum use "Y" as their checked value.
                    If dRw("ShowCol") = "Y" Then
                        .SetCellCheck(target, FlxCols.ShowCol, CheckEnum.Checked)
                    Else
                        .SetCellCheck(target, FlxCols.ShowCol, CheckEnum.Unchecked)
                    End If

                    If dRw("Visible") = "Y" Then
                        .SetCellCheck(target, FlxCols.Visible, CheckEnum.Checked)
                    Else
                        .SetCellCheck(target, FlxCols.Visible, CheckEnum.Unchecked)
                    End If

                    If dRw("ContSum") = "Y" Then
                        .SetCellCheck(target, FlxCols.ContSum, CheckEnum.Checked)
                    Else
                        .SetCellCheck(target, FlxCols.ContSum, CheckEnum.Unchecked)
                    End If

                    ' A grouped column's heading goes into both group combos, so each combo lists
                    ' exactly the grouped columns loaded so far.
                    If dRw("groups") = 1 Then
                        cmbGroup1.Items.Add(.Item(target, FlxCols.ColumnText))
                        cmbGroup2.Items.Add(.Item(target, FlxCols.ColumnText))
                    End If


                    ' In C1FlexGrid a ComboList of "..." gives the Formula cells an ellipsis
                    ' button instead of a drop-down list.
                    .Cols(FlxCols.Formula).ComboList = "..."

                    ' Serial numbers are redone and the preview gets the column with its ShowCol
                    ' flag, heading and width after every row.
                    SetSrNo()
                    AddColumnToPreview(target, FlxCols.ShowCol, .Item(target, FlxCols.ColumnText), .Item(target, FlxCols.ColWidth))
                Next

                ' The close button reads Cancel only after a load completes; an error sets it back
                ' to Close.
                btn_Close.Text = "&Cancel"
                ' Row 0 is the header, so this selects the first data row and scrolls it to the
                ' top.
                .Row = 1
                .TopRow = 1

            End With



        Catch ex As Exception
            btn_Close.Text = "&Close"
            Exceptions(ex.Message, "LoadReport")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every data row whose field type is EXPR in any letter case, starting at row 1 so the
    ''' header is never tested.
    ''' </summary>
    Private Sub RemoveExpressionFields()
        Try
            With _flex
                ' Rows are only marked in this pass, so indexes do not shift while the counted
                ' loop is running.
                For r As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(r, FlxCols.FieldDataType).ToUpper = "EXPR" Then
                        .Rows(r).Selected = True
                    End If
                Next
                ' Deletion happens in a second pass over the selected rows.
                For Each it As C1.Win.C1FlexGrid.Row In .Rows.Selected
                    .Rows.Remove(it)
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveExpressionFields")
        End Try
    End Sub

    Private Sub SetStyles(ByVal pfontStyle As String, ByVal pHeaderStyleEnum As EnumHeaderTypes, Optional pCaption As String = "")

        Select Case pHeaderStyleEnum


            Case EnumHeaderTypes.TopHedMaster


            Case EnumHeaderTypes.TopHedtxt


            Case EnumHeaderTypes.Account


            Case EnumHeaderTypes.RepType


            Case EnumHeaderTypes.TopHeadFoot


            Case EnumHeaderTypes.Header


            Case EnumHeaderTypes.Body


            Case EnumHeaderTypes.Footer


        End Select


    End Sub

    Private Function GetFontStyle(ByVal pStyle1 As String, ByVal pStyle2 As String) As System.Drawing.FontStyle


    End Function

    ''' <summary>
    ''' Rebuilds the grid's field list for the report type with id oTag, one row per column of that
    ''' type's schema, mapped to source fields through the stored query text.
    ''' </summary>
    Private Sub LoadReportsFields(ByVal oTag As Integer)
        Dim i As Integer
        Dim DT As New DataTable

        Try
            Me.Cursor = Cursors.WaitCursor
            With _flex
                ' Cutting the row count to 1 drops every data row and keeps only the header;
                ' redraw stays off until all rows are added.
                .Rows.Count = 1
                .Redraw = False

                ' The database prefix is joined into the SQL text, while rep_id is passed as a
                ' parameter.
                Dim sSql = " select * from " & Services.GetDBPrefix & "defaultsas.sqlq where rep_id = @rep_id order by id"
                Using da As New MySqlDataAdapter(sSql, conn)
                    da.SelectCommand.Parameters.AddWithValue("@rep_id", oTag.ToString)
                    da.Fill(DT)
                End Using

                ' With no query row for this type, the grid is left holding only its header.
                If DT.Rows.Count > 0 Then
                    'Load Available Columns

                    For Each col As DataColumn In frmReportDesign.GetReportTypeSchema(oTag, conn, " 1 = -1 ", _DatabaseName, "", "").Columns
                        i = .Rows.Add().Index

                        ' Q_1 is split on "/"; the segment after the first one containing the
                        ' column name, minus its first and last characters, becomes OrgField, e.g.
                        ' "amt/[a.amount]/qty/[b.qty]" gives "b.qty" for column qty.
                        For j = 0 To DT.Rows(0)("Q_1").ToString.Split("/").Length - 1
                            If DT.Rows(0)("Q_1").ToString.Split("/")(j).Contains(col.ColumnName) Then
                                .Item(i, FlxCols.OrgField) = DT.Rows(0)("Q_1").ToString.Split("/")(j + 1).Substring(1, DT.Rows(0)("Q_1").ToString.Split("/")(j + 1).Length - 2)
                                Exit For
                            End If
                        Next

                        ' The serial number is the grid row index in two digits, so row 7 shows
                        ' "07".
                        .Item(i, FlxCols.SrNo) = i.ToString("00")
                        .Item(i, FlxCols.FieldText) = col.ColumnName
                        .Item(i, FlxCols.ColWidth) = 100
                        .SetCellCheck(i, FlxCols.ShowCol, CheckEnum.Unchecked)
                        .Item(i, FlxCols.FieldDataType) = col.DataType.Name
                        ' Type names beginning DOU, INT or DEC (Double, Int16/32/64, Decimal) keep
                        ' the ShowTotal choices; every other type gets an empty per-cell combo
                        ' list so no total can be picked.
                        If Mid(col.DataType.Name.ToUpper, 1, 3) = "DOU" Or Mid(col.DataType.Name.ToUpper, 1, 3) = "INT" Or Mid(col.DataType.Name.ToUpper, 1, 3) = "DEC" Then


                        Else
                            With .GetCellRange(i, FlxCols.ShowTotal)
                                .StyleNew.ComboList = ""
                            End With


                        End If

                    Next
                End If
                .Redraw = True
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "LoadReportsFields")
        Finally
            ' Turned on again here so the grid repaints even when an error stopped the loop before
            ' the line above.
            _flex.Redraw = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Only a True result from SaveReport_Template shows the message, clears the form and resets
    ''' both button captions; on False nothing changes here.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click

        If SaveReport_Template() = True Then
            MessageBox.Show("Report Template has been saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ClearData()
            cmb_Rep_Names.Refresh()
            btn_Save.Text = "&Save"
            btn_Close.Text = "&Close"
        End If
    End Sub

End Class
