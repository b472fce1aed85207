' Saves the designer's report template to MySQL and handles the form events around that save.
' SaveReport_Template first runs CheckDetails and, when saving under another name, rejects a
' duplicate name. It then writes, inside one transaction, a master row through the insert_rep_dsg
' stored procedure and one child row per qualifying grid line through Insert_rep_dsg_child. The
' form-level mRec holds the current template's master id. Zero or the "another name" box gives a
' new id; otherwise the old rows are deleted and rewritten under the same id, and ClearData sets
' mRec back to zero.
Imports C1.Win.C1FlexGrid
Imports RaldaDor.Services
Imports RaldaDor.EmailLibrary
Imports C1.C1PrintDocument
Imports System.Drawing

Imports MySql.Data.MySqlClient

Imports MIVOTOR.utilities

Partial Public Class Designer
  Inherits System.Windows.Forms.Form

#Region " Track Master "


  ''' <summary>
  ''' Returns True only after the commit. Failed checks, a duplicate name and any caught exception
  ''' all leave mok False. Finally runs on every path, including the Exit Function ones, so the wait
  ''' cursor is always reset.
  ''' </summary>
  Private Function SaveReport_Template() As Boolean
    Dim mok As Boolean = False
    ' Used both as the master row's id and as prep_id on every child row, which ties the children
    ' to their master.
    Dim mTransID As Integer = 0 'Master record Id
    Dim trans As MySqlTransaction = Nothing

    Try
      Cursor = Cursors.WaitCursor

      If CheckDetails() = False Then
        Exit Function
      End If

      ' Saving under another name stops if a master row with the current mRec already carries the
      ' typed name. The name is escaped before it is placed in the SQL text.
      If chkAnothername.Checked = True Then
        Dim dtum As DataTable = New DataTable
        dtum = Services.ExecuteQuery(" select * FROM REPDSG_MASTER WHERE TrnasID = " & mRec & " and rep_name = '" & MySqlHelper.EscapeString(Me.cmb_Rep_Names.Text) & "'", conn).Tables(0)

        'Check if exist 
        If dtum.Rows.Count > 0 Then
          MessageBox.Show("Report Name Aleready Exsist ", "GARRETRA Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
          Exit Function

        End If

      End If



      ' The transaction opens only after validation has passed. Both stored procedure commands are
      ' enlisted in it, so the master and child inserts are committed together at the end.
      trans = conn.BeginTransaction()
      Using Command As New MySqlCommand("insert_rep_dsg", conn)

        Command.CommandType = CommandType.StoredProcedure
        Command.Transaction = trans


        ' For example, mRec = 0 takes a fresh id and stores it in mRec, so a second Save rewrites
        ' this template instead of adding another. mRec = 12 with the box unticked keeps id 12 and
        ' rewrites its rows.
        If mRec = 0 OrElse Me.chkAnothername.Checked = True Then
          mTransID = Services.GetMaxNo("repdsg_master", "TrnasID", "", conn)
          mRec = mTransID
        Else
          mTransID = mRec
          'Delete master table and child 
          Services.ExecuteQuery("DELETE FROM REPDSG_MASTER WHERE TrnasID = " & mRec, True, conn)
          Services.ExecuteQuery("DELETE FROM REPDSG_CHILD WHERE rep_id = " & mRec, True, conn)
        End If

        ' AddWithValue binds by name, so each name here must match a parameter of the stored
        ' procedure.
        Command.Parameters.AddWithValue("prep_id", mTransID)
        Command.Parameters.AddWithValue("prep_name", cmb_Rep_Names.Text)
        Command.Parameters.AddWithValue("prep_tag", cmb_Rep_Type.Tag)
        Command.Parameters.AddWithValue("prep_tip", txt_Tips.Text)
        ' Val reads only the leading number of the label text. For example, "0.5 in" gives 0.5,
        ' and text without a leading number gives 0.
        Command.Parameters.AddWithValue("ppg_mrg_top", Val(lbl_ps_magn_top.Text))
        Command.Parameters.AddWithValue("ppg_mrg_bot", Val(lbl_ps_magn_bottom.Text))
        Command.Parameters.AddWithValue("ppg_mrg_lft", Val(lbl_ps_magn_left.Text))
        Command.Parameters.AddWithValue("ppg_mrg_rgt", Val(lbl_ps_magn_right.Text))
        Command.Parameters.AddWithValue("ppg_pap_name", lbl_ps_paper_Name.Text)
        Command.Parameters.AddWithValue("ppg_pap_ht", Val(lbl_ps_paper_height.Text))
        Command.Parameters.AddWithValue("ppg_pap_wd", Val(lbl_ps_page_width.Text))
        ' Stores 1 when the text is "portrait" in any letter case, and 2 for any other text,
        ' including empty.
        Command.Parameters.AddWithValue("ppg_ornt", IIf(lbl_ps_Orientation.Text.ToUpper = "PORTRAIT", 1, 2))
        Command.Parameters.AddWithValue("popt_src_fltr", cmb_options_sfilter.SelectedIndex)
        ' The CheckState value itself is passed; its underlying values are 0 unchecked, 1 checked
        ' and 2 indeterminate.
        Command.Parameters.AddWithValue("popt_pr_1", chkBox_options_rpt_aaa_pages.CheckState)
        Command.Parameters.AddWithValue("popt_sp_2", chkBox_options_pagebordrs.CheckState)
        Command.Parameters.AddWithValue("popt_hs_3", chkBox_options_hightlightST.CheckState)
        Command.Parameters.AddWithValue("popt_hc_4", chkBox_options_hightlightCHdrs.CheckState)
        Command.Parameters.AddWithValue("popt_sn_5", chkBox_options_showNavigation.CheckState)
        Command.Parameters.AddWithValue("popt_co_6", chkBox_options_Outlines.CheckState)
        Command.Parameters.AddWithValue("popt_sa_7", chkBox_options_actualsize.CheckState)
        Command.Parameters.AddWithValue("pco_font", txt_Co_font.Text.Trim)
        Command.Parameters.AddWithValue("pco_alignment", cmb_Co_Alignment.Text)
        Command.Parameters.AddWithValue("pac_font", txt_Account_font.Text.Trim)
        Command.Parameters.AddWithValue("pac_alignment", cmb_Account_Alignment.Text)
        Command.Parameters.AddWithValue("preptype_font", txt_RepType_font.Text.Trim)
        Command.Parameters.AddWithValue("preptype_alignment", cmb_RepType_Alignment.Text)
        Command.Parameters.AddWithValue("preptype_text", txt_RepType_Caption.Text.Trim)
        Command.Parameters.AddWithValue("pbody_font", txt_body_font.Text.Trim)
        Command.Parameters.AddWithValue("pheader_font", txt_Header_font.Text.Trim)
        Command.Parameters.AddWithValue("pheader_alignment", cmb_Header_Alignment.Text)
        Command.Parameters.AddWithValue("pheader_text", txt_Header_Caption.Text.Trim)
        ' "S" when the Summary radio is checked, otherwise "D".
        Command.Parameters.AddWithValue("prep_DetailSumm", IIf(Me.rbSummary.Checked, "S", "D"))
        Command.Parameters.AddWithValue("pPrintCompAddr", Me.chkCompAddr.CheckState)
        Command.Parameters.AddWithValue("pPrintMstComp", Me.chkMstComp.CheckState)
        Command.Parameters.AddWithValue("pPrintSubComp", Me.chkSubComp.CheckState)
        Command.Parameters.AddWithValue("pLetterFormat", Me.chkLetterFormat.CheckState)
        Command.Parameters.AddWithValue("pCurrComp", Me.chkCurrComp.CheckState)
        Command.Parameters.AddWithValue("pGroup1", Me.cmbGroup1.Text)
        Command.Parameters.AddWithValue("pGroup2", Me.cmbGroup2.Text)
        Command.Parameters.AddWithValue("pHeight", Me.txtHeight.Text)
        Command.Parameters.AddWithValue("pGroupChar", Me.txtGroupChar.Text)
        Command.Parameters.AddWithValue("pPrintLineGrp1", Me.chk_PrintLineGrp1.CheckState)
        ' "EL" for the big option, "SB" for the small one, "B" when neither is checked. The big
        ' check is tested first.
        Command.Parameters.AddWithValue("pPrintGrp1Type", IIf(Me.rb_BIGGrp1.Checked, "EL", IIf(Me.rb_SMALLGrp1.Checked, "SB", "B")))
        Command.Parameters.AddWithValue("pPrintGrp2Type", IIf(Me.rb_BIGGrp2.Checked, "EL", IIf(Me.rb_SMALLGrp2.Checked, "SB", "B")))
        Command.Parameters.AddWithValue("pOrderBy", Me.txtOrderBy.Text)
        Command.Parameters.AddWithValue("pWhereClause", Me.txtWhereClause.Text)

        'Letter Format
        Dim mLetterHeader As String = ""
        Dim mLetterFooter As String = ""

        ' dTable is form-level state. Its first row's first two cells supply the letter header and
        ' footer; with no rows, both stay empty strings.
        If dTable.Rows.Count > 0 Then
          mLetterHeader = dTable.Rows.Item(0).Item(0)
          mLetterFooter = dTable.Rows.Item(0).Item(1)
        End If

        Command.Parameters.AddWithValue("pLetterHeader", mLetterHeader)
        Command.Parameters.AddWithValue("pLetterFooter", mLetterFooter)

        ' The master row is written before any child, and every child carries the id mTransID.
        Command.ExecuteNonQuery()
      End Using

      Using ChildCmd As New MySqlCommand("Insert_rep_dsg_child", conn)
        ChildCmd.CommandType = CommandType.StoredProcedure
        ChildCmd.Transaction = trans
        ' Row 0 is skipped as the header row. Only lines with ShowCol or RepParam ticked are
        ' written.
        For i = 1 To _flex.Rows.Count - 1

          If _flex.GetCellCheck(i, FlxCols.ShowCol) = CheckEnum.Checked OrElse _flex.GetCellCheck(i, FlxCols.RepParam) = CheckEnum.Checked Then
            ' A new child id is requested for each row, after the previous row's insert, rather
            ' than once before the loop.
            ChildCmd.Parameters.AddWithValue("ptrnid", Services.GetMaxNo("repdsg_child", "TrnasID", "", conn))
            ChildCmd.Parameters.AddWithValue("prep_id", mTransID)
            ChildCmd.Parameters.AddWithValue("pfld_name", _flex(i, FlxCols.FieldText))
            ChildCmd.Parameters.AddWithValue("pcol_head", _flex(i, FlxCols.ColumnText))
            ChildCmd.Parameters.AddWithValue("pcol_wdth", _flex(i, FlxCols.ColWidth))
            ' IIf always evaluates both branches; here an empty total cell stays empty, and any
            ' other value is passed through.
            ChildCmd.Parameters.AddWithValue("pshow_sum", IIf(_flex(i, FlxCols.ShowTotal) = "", "", _flex(i, FlxCols.ShowTotal)))
            ' Only the first letter of the alignment is stored, so "Center" becomes "C"; an empty
            ' cell defaults to "L".
            ChildCmd.Parameters.AddWithValue("ptxt_align", IIf(_flex(i, FlxCols.AlignMent) = "", "L", Strings.Left(_flex(i, FlxCols.AlignMent), 1)))
            ChildCmd.Parameters.AddWithValue("pcol_position", _flex(i, FlxCols.ColumnNo))
            ' A cell holding Nothing is replaced by an empty string. The same pattern is used for
            ' the other optional text cells below.
            ChildCmd.Parameters.AddWithValue("pdb_fldname", IIf(IsNothing(_flex(i, FlxCols.Formula)), "", _flex(i, FlxCols.Formula)))
            ChildCmd.Parameters.AddWithValue("pdb_expr", IIf(IsNothing(_flex(i, FlxCols.DBFormula)), "", _flex(i, FlxCols.DBFormula)))
            ' An empty data type marks the line as a computed expression, stored as "EXPR".
            If _flex(i, FlxCols.FieldDataType) = "" Then
              ChildCmd.Parameters.AddWithValue("pdbfldtype", "EXPR")
            Else
              ChildCmd.Parameters.AddWithValue("pdbfldtype", _flex(i, FlxCols.FieldDataType))
            End If

            ' Only lines with Formula text get an expression id; all other lines store 0.
            If _flex(i, FlxCols.Formula) <> "" Then
              ChildCmd.Parameters.AddWithValue("pexpr_id", Services.GetMaxNo("repdsg_child", "expr_id", "", conn))
            Else
              ChildCmd.Parameters.AddWithValue("pexpr_id", 0)
            End If
            ChildCmd.Parameters.AddWithValue("pquries", IIf(IsNothing(_flex(i, FlxCols.Quries)), "", _flex(i, FlxCols.Quries)))
            ' Group, suppress and summary ticks are stored as "1"/"0", while the flags further
            ' down use "Y"/"N". Code reading these columns must expect the matching encoding.
            ChildCmd.Parameters.AddWithValue("pgroups", IIf(_flex.GetCellCheck(i, FlxCols.Groups) = CheckEnum.Checked, "1", "0"))
            ChildCmd.Parameters.AddWithValue("pmasters", IIf(IsNothing(_flex(i, FlxCols.masterfields)), "", _flex(i, FlxCols.masterfields)))
            ChildCmd.Parameters.AddWithValue("psuppress1", IIf(_flex.GetCellCheck(i, FlxCols.supress1) = CheckEnum.Checked, "1", "0"))
            ChildCmd.Parameters.AddWithValue("psuppress2", IIf(_flex.GetCellCheck(i, FlxCols.supress2) = CheckEnum.Checked, "1", "0"))
            ChildCmd.Parameters.AddWithValue("psummary", IIf(_flex.GetCellCheck(i, FlxCols.Summary) = CheckEnum.Checked, "1", "0"))
            ' RepParam holds whether the row prints as a column (frmReportDesign reads it as Visible,
            ' LoadReport ticks the box on N), so a parameter-only row stores N.
            ChildCmd.Parameters.AddWithValue("pRepParam", IIf(_flex.GetCellCheck(i, FlxCols.RepParam) = CheckEnum.Checked, "N", "Y"))
            ChildCmd.Parameters.AddWithValue("pShowCol", IIf(_flex.GetCellCheck(i, FlxCols.ShowCol) = CheckEnum.Checked, "Y", "N"))
            ChildCmd.Parameters.AddWithValue("pVisible", IIf(_flex.GetCellCheck(i, FlxCols.Visible) = CheckEnum.Checked, "Y", "N"))
            ChildCmd.Parameters.AddWithValue("pContSum", IIf(_flex.GetCellCheck(i, FlxCols.ContSum) = CheckEnum.Checked, "Y", "N"))
            ChildCmd.Parameters.AddWithValue("pAcGrp", IIf(IsNothing(_flex(i, FlxCols.AcGrp)), "", _flex(i, FlxCols.AcGrp)))
            ChildCmd.Parameters.AddWithValue("pSelected", IIf(IsNothing(_flex(i, FlxCols.Selected)), "", _flex(i, FlxCols.Selected)))
            ChildCmd.Parameters.AddWithValue("pOrgField", IIf(IsNothing(_flex(i, FlxCols.OrgField)), "", _flex(i, FlxCols.OrgField)))
            ChildCmd.Parameters.AddWithValue("pMenuId", IIf(IsNothing(_flex(i, FlxCols.MenuId)), "", _flex(i, FlxCols.MenuId)))
            ChildCmd.ExecuteNonQuery()

            ' AddWithValue appends to the collection, so without this clear the next row would add
            ' a second set of parameters with the same names.
            ChildCmd.Parameters.Clear()

          End If

        Next
        ' Commit happens only after every child row has been written, and mok turns True only
        ' after it.
        trans.Commit()
        mok = True

      End Using
    Catch ex As Exception
      ' The message is passed to Exceptions with this method's name, and the function returns
      ' False.
      Call Exceptions(ex.Message, "SaveReport_Template")
    Finally
      Cursor = Cursors.Default
      ' The transaction object is disposed on every path, whether or not it was committed.
      If trans IsNot Nothing Then trans.Dispose()
    End Try

    Return mok
  End Function

  ''' <summary>
  ''' Returns True only when all three checks pass. Each failing check shows a warning, moves focus
  ''' to the field concerned and leaves mok False.
  ''' </summary>
  Private Function CheckDetails() As Boolean
    Dim mok As Boolean = False
    Dim mRep_name As Integer


    If cmb_Rep_Names.Text.Trim = "" Then
      MessageBox.Show("Invalid Report Template Name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      cmb_Rep_Names.Focus()
      Exit Function
    End If

    ' The result is treated as a count of matching rows. Excluding the current mRec lets a
    ' template be resaved under its own name, and the rep_tag filter allows the same name under
    ' another report type. For example, with mRec = 5 and tag 3, id 5 named "Sales" does not
    ' count, but id 8 named "Sales" with tag 3 does.
    mRep_name = EntryExist("repdsg_master", "rep_name='" & MySqlHelper.EscapeString(cmb_Rep_Names.Text) & "'" &
                          " and TrnasID <> " & mRec &
                          " and rep_tag=" & Val(cmb_Rep_Type.Tag), conn)

    If mRep_name >= 1 Then
      MessageBox.Show("Report Template already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      cmb_Rep_Names.Focus()
      Exit Function
    End If

    ' The preview grid must have at least one column, otherwise nothing would print.
    If flxPreview.Cols.Count <= 0 Then
      MessageBox.Show("This RPT having no columns.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      _flex.Focus()
      Exit Function
    End If

    mok = True
    Return mok
  End Function

  ''' <summary>
  ''' One handler serves all nine buttons; sender tells ChangeBtnColorOnEnter which button to
  ''' recolor.
  ''' </summary>
  Private Sub btn_Load_Enter(sender As Object, e As EventArgs) Handles btn_Load.Enter,
                                                                       btn_Header_Font.Enter,
                                                                       btn_co_Font.Enter,
                                                                       btn_account_Font.Enter,
                                                                       btn_RepType_Font.Enter,
                                                                       btn_PageSetUp.Enter,
                                                                       btn_Restore.Enter,
                                                                       btn_Save.Enter,
                                                                       btn_Close.Enter
    ChangeBtnColorOnEnter(sender)
  End Sub
  ''' <summary>
  ''' This is the Leave counterpart for the same nine buttons, passing sender to
  ''' ChangeBtnColorOnLeave.
  ''' </summary>
  Private Sub btn_Load_Leave(sender As Object, e As EventArgs) Handles btn_Load.Leave,
                                                                         btn_Header_Font.Leave,
                                                                         btn_co_Font.Leave,
                                                                         btn_account_Font.Leave,
                                                                         btn_RepType_Font.Leave,
                                                                         btn_PageSetUp.Leave,
                                                                         btn_Restore.Leave,
                                                                         btn_Save.Leave,
                                                                         btn_Close.Leave
    ChangeBtnColorOnLeave(sender)
  End Sub
  ''' <summary>
  ''' Outlines are usable only with navigation. Unticking navigation disables and unticks outlines,
  ''' and ticking it ticks them again.
  ''' </summary>
  Private Sub chkBox_options_showNavigation_CheckedChanged(sender As Object, e As EventArgs) Handles chkBox_options_showNavigation.CheckedChanged
    chkBox_options_Outlines.Enabled = chkBox_options_showNavigation.Checked
    chkBox_options_Outlines.Checked = chkBox_options_showNavigation.Checked
  End Sub

  ''' <summary>
  ''' Button2 (No) is the default, so pressing Enter on the prompt cancels. CommonSettings(True)
  ''' runs only on Yes.
  ''' </summary>
  Private Sub btn_Restore_Click(sender As Object, e As EventArgs) Handles btn_Restore.Click
    'Code to Restore defult settings
    If MessageBox.Show("This action restores all your settings to default system settings." & vbCrLf &
                       "Are you sure you want to restore?", My.Application.Info.Title,
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                       MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

    CommonSettings(True)
  End Sub

  Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
    ' The caption doubles as a mode flag. "&Close" closes the form; any other caption clears the
    ' data and resets both captions, so the next click closes.
    If btn_Close.Text = "&Close" Then Me.Close() : Exit Sub
    ClearData()
    Me.btn_Save.Text = "&Save"
    Me.btn_Close.Text = "&Close"
  End Sub

  ''' <summary>
  ''' Setting mRec to 0 makes the next save create a new master id. The grid fields are reloaded for
  ''' the current report type tag. The preview columns are emptied, so CheckDetails rejects a save
  ''' until columns exist again.
  ''' </summary>
  Private Sub ClearData()
    Me.cmb_Rep_Names.Text = ""
    Me.cmb_Rep_Names.Tag = 0
    Me.txtOrderBy.Text = ""
    Me.txtWhereClause.Text = ""
    mRec = 0
    LoadReportsFields(cmb_Rep_Type.Tag)
    flxPreview.Cols.Count = 0
    cmb_Rep_Names.Focus()
  End Sub
#End Region

End Class
