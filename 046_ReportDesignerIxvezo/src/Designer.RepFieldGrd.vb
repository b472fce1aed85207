' Manages the Designer form's report-field grid and its report templates. Clicking a cell button
' in the grid opens a formula editor or a master picker and writes the result back into that row.
' The Insert and Delete keys add and remove expression rows, which are named from a form-level
' counter. Loading a template first checks the master table by name and type, then either clears
' the column captions and reloads the report, or fills each caption from its field text. Font
' strings from text boxes are parsed into preview-label fonts, and the two query helpers pass any
' error message to Exceptions rather than letting it propagate.
Imports System.Math
Imports MySql.Data.MySqlClient

Partial Public Class Designer
    Inherits System.Windows.Forms.Form

#Region "Set MasterPopup"
#End Region

#Region "Private Enums"
    Private Enum EnumHeaderTypes
        Company
        Account
        ReportType
        Body
        Header
        TopHedMaster
        TopHedtxt
        RepType
        TopHeadFoot
        Footer
    End Enum
#End Region

#Region "Private Structures"
    ''' <summary>
    ''' Holds one Int32 per grid column; the code reads column positions from FlxCols members that
    ''' carry these same names.
    ''' </summary>
    Structure RepFieldGrd   'Report Field Grid
        Dim SrNo As Int32
        Dim FieldText As Int32
        Dim FieldName As Int32
        Dim ColumnText As Int32
        Dim ColWidth As Int32
        Dim ColumnNo As Int32
        Dim ShowTotal As Int32
        Dim Quries As Int32
        Dim Groups As Int32
        Dim AlignMent As Int32
        Dim ShowCol As Int32
        Dim FieldDataType As Int32   'Column Field Data Type
        Dim Formula As Int32
        Dim DBFormula As Int32
        Dim IsThisFormulaFld As Int32
        Dim InsertPress As Int32
        Dim masterfields As Int32
        Dim supress1 As Int32
        Dim supress2 As Int32
        Dim Summary As Int32
        Dim RepParam As Int32
        Dim Visible As Int32
        Dim ContSum As Int32
        Dim AcGrp As Int32
        Dim Selected As Int32
        Dim OrgField As Int32
        Dim MenuId As Int32
    End Structure
#End Region

    Private Sub _flex_CellButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _flex.CellButtonClick
        Dim StrRtn As String = ""
        Try
            ' Only the Formula, masterfields and AcGrp columns react to a cell button; clicks on
            ' any other column do nothing.
            If e.Col = FlxCols.Formula Then
                Cursor = Cursors.WaitCursor
                Dim cBtnForm As New Formulafrm
                Dim st() As String = Nothing
                ' Passes the grid, the row, the connected database name and the row's current
                ' formula, with DBNull and Nothing both sent as an empty string.
                Dim CalcText As String = cBtnForm.ShowMeNow((_flex), e.Row,
                                Services.GetConnectedDatabaseName,
                                IIf(IsDBNull((_flex)(e.Row, FlxCols.Formula)), "",
                                    IIf(IsNothing((_flex)(e.Row, FlxCols.Formula)), "",
                                        (_flex)(e.Row, FlxCols.Formula))))
                If CalcText <> "" Then
                    ' The returned text is "dbformula|displayformula". For example, "qty *
                    ' rate|Qty * Rate" puts "Qty * Rate" in Formula and "qty*rate", with every
                    ' space removed, in DBFormula.
                    st = CalcText.Split("|")
                    _flex(e.Row, FlxCols.Formula) = st(1)
                    _flex(e.Row, FlxCols.DBFormula) = st(0).Replace(" ", "")
                End If

            ElseIf e.Col = FlxCols.masterfields Then
                Dim sName As String = (_flex)(e.Row, FlxCols.FieldText).ToString
                ' Only field texts beginning with "@" have a picker. The two characters after "@"
                ' choose the master, so "@ACName" opens the Account lister, and a code not in the
                ' list passes an empty string as the master.
                If sName.Substring(0, 1) = "@" Then
                    Dim sList As New mstListerFrm
                    StrRtn = sList.LoadLister(Me.MdiParent,
                        IIf(sName.Substring(1, 2) = "AC", mstListerFrm.EnumMasters.Account,
                        IIf(sName.Substring(1, 2) = "AG", mstListerFrm.EnumMasters.AccountGroup,
                        IIf(sName.Substring(1, 2) = "CT", mstListerFrm.EnumMasters.City,
                        IIf(sName.Substring(1, 2) = "ST", mstListerFrm.EnumMasters.State,
                        IIf(sName.Substring(1, 2) = "HT", mstListerFrm.EnumMasters.Haste,
                        IIf(sName.Substring(1, 2) = "IT", mstListerFrm.EnumMasters.ItemMaster,
                        IIf(sName.Substring(1, 2) = "TR", mstListerFrm.EnumMasters.Transporter,
                        IIf(sName.Substring(1, 2) = "CO", mstListerFrm.EnumMasters.CompanyMaster,
                        IIf(sName.Substring(1, 2) = "DG", mstListerFrm.EnumMasters.DesignMaster,
                        IIf(sName.Substring(1, 2) = "MN", mstListerFrm.EnumMasters.MenuMaster,
                        IIf(sName.Substring(1, 2) = "GR", mstListerFrm.EnumMasters.GroupName,
                        IIf(sName.Substring(1, 2) = "BR", mstListerFrm.EnumMasters.Broker,
                        IIf(sName.Substring(1, 2) = "GP", mstListerFrm.EnumMasters.AcGpName,
                        IIf(sName.Substring(1, 2) = "AM", mstListerFrm.EnumMasters.AreaMaster, "")))))))))))))),
                        conn, CStr((_flex)(e.Row, FlxCols.masterfields)), _DatabaseName, "")
                    ' An empty result clears the cell instead of keeping the earlier selection.
                    If StrRtn <> "" Then
                        _flex(e.Row, FlxCols.masterfields) = StrRtn
                    Else
                        _flex(e.Row, FlxCols.masterfields) = ""
                    End If
                End If

            ElseIf e.Col = FlxCols.AcGrp Then
                Dim sName As String = (_flex)(e.Row, FlxCols.FieldText).ToString
                If sName.Substring(0, 1) = "@" Then
                    ' The codes AC, AG, GR, BR and GP all share the AcGrp lister. MN uses the
                    ' MenuName lister instead and also passes the row's current MenuId list.
                    If sName.Substring(1, 2) = "AC" OrElse sName.Substring(1, 2) = "AG" OrElse sName.Substring(1, 2) = "GR" OrElse sName.Substring(1, 2) = "BR" OrElse sName.Substring(1, 2) = "GP" Then
                        Dim sList As New mstListerFrm
                        StrRtn = sList.LoadLister(Me.MdiParent, mstListerFrm.EnumMasters.AcGrp, conn, (_flex)(e.Row, FlxCols.AcGrp), _DatabaseName, "")
                        If StrRtn <> "" Then
                            _flex(e.Row, FlxCols.AcGrp) = StrRtn
                        Else
                            _flex(e.Row, FlxCols.AcGrp) = ""
                        End If
                    ElseIf sName.Substring(1, 2) = "MN" Then
                        Dim sList As New mstListerFrm
                        StrRtn = sList.LoadLister(Me.MdiParent, mstListerFrm.EnumMasters.MenuName, conn, (_flex)(e.Row, FlxCols.AcGrp), _DatabaseName, (_flex)(e.Row, FlxCols.MenuId))

                        If StrRtn <> "" Then
                            _flex(e.Row, FlxCols.AcGrp) = "" : _flex(e.Row, FlxCols.MenuId) = ""
                            ' StrRtn holds comma-separated "id;name" pairs, which are split into
                            ' two parallel lists. For example, "5;Sales,9;Stock" gives AcGrp
                            ' "Sales,Stock" and MenuId "5,9", and the single-line If adds the
                            ' comma to both lists between items only.
                            For i = 0 To StrRtn.Split(",").Length - 1
                                _flex(e.Row, FlxCols.AcGrp) += StrRtn.Split(",")(i).Split(";")(1)
                                _flex(e.Row, FlxCols.MenuId) += StrRtn.Split(",")(i).Split(";")(0)
                                If i <> StrRtn.Split(",").Length - 1 Then _flex(e.Row, FlxCols.AcGrp) += "," : _flex(e.Row, FlxCols.MenuId) += ","
                            Next
                        Else
                            _flex(e.Row, FlxCols.AcGrp) = "" : _flex(e.Row, FlxCols.MenuId) = ""
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "_flex_CellButtonClick")
        Finally
            ' Resets the cursor on every path, including branches that never set the wait cursor.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub _flex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _flex.KeyDown
        With _flex
            ' Insert adds a row only when the current row has field text, and either it is the
            ' last row or the next row also has field text.
            If e.KeyCode = Keys.Insert Then
                If (.Item(.Row, FlxCols.FieldText)) = "" Then
                    Exit Sub
                ElseIf (.Item(.Row, FlxCols.FieldText)).ToString.Trim <> "" Then
                    If (.Row + 1) = .Rows.Count Then

                    ElseIf (.Item(.Row + 1, FlxCols.FieldText)) = "" Then
                        Exit Sub
                    End If
                End If

                ' The new row is always appended at the end of the grid, not at the cursor
                ' position.
                Dim row1 As Integer = .Rows.Add().Index
                ' The counter numbers the generated names EXPRESSION_1, EXPRESSION_2 and so on.
                ' Deleting the highest-numbered expression row lowers it again.
                iExpCount = iExpCount + 1

                .Item(row1, FlxCols.ColWidth) = 100
                ' The "YES" marker is what allows the Delete key to remove the row later; rows
                ' loaded from a field list lack it and cannot be deleted this way.
                .Item(row1, FlxCols.InsertPress) = "YES"
                .Item(row1, FlxCols.FieldText) = "EXPRESSION_" & iExpCount.ToString
                .Item(row1, FlxCols.FieldDataType) = "EXPR"
                ' A ComboList of "..." gives the Formula cells an ellipsis button, which raises
                ' CellButtonClick so the formula editor can be opened.
                .Cols(FlxCols.Formula).ComboList = "..."

                ' Renumbers every row, because the new row changes the count.
                SetSrNo()
                .Row = row1 : .Focus()

            ElseIf e.KeyCode = Keys.Delete Then
                If (.Item(.Row, FlxCols.InsertPress)) = "YES" Then
                    If MessageBox.Show("Are you sure you want to delete this Expression Row?", My.Application.Info.Title & " - Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        ' The counter is lowered only for the top-numbered name. With EXPRESSION_1
                        ' to EXPRESSION_3, deleting EXPRESSION_2 leaves the counter at 3, so the
                        ' next insert is named EXPRESSION_4.
                        If (.Item(.Row, FlxCols.FieldText)) = "EXPRESSION_" & iExpCount.ToString Then iExpCount = iExpCount - 1
                        .RemoveItem(.Row)
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Starts at row 1 because row 0 is the header row. Numbers are zero-padded to two digits, so
    ''' row 7 shows "07" and row 100 shows "100".
    ''' </summary>
    Private Sub SetSrNo()
        With _flex
            For i As Integer = 1 To .Rows.Count - 1
                .Item(i, FlxCols.SrNo) = i.ToString("00")
            Next
        End With
    End Sub

    Private Sub cmb_Rep_Names_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_Rep_Names.KeyDown
        If e.KeyCode = Keys.Enter Then
            LoadRepTemplate()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the Load button usable only while the report name has non-blank text.
    ''' </summary>
    Private Sub cmb_Rep_Names_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Rep_Names.TextChanged
        If cmb_Rep_Names.Text.Trim.Length = 0 Then
            btn_Load.Enabled = False
        Else
            btn_Load.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' A template counts as existing when repdsg_master has a row matching both the trimmed name
    ''' and the report type held in cmb_Rep_Type.Tag. Both values are escaped before they go into
    ''' the condition that EntryExist builds.
    ''' </summary>
    Private Sub LoadRepTemplate()
        If cmb_Rep_Names.Text.Trim.Length > 0 Then
            If EntryExist("repdsg_master", "rep_name='" & MySqlHelper.EscapeString(cmb_Rep_Names.Text.Trim) & "' AND rep_tag='" & MySqlHelper.EscapeString(cmb_Rep_Type.Tag.ToString) & "'", conn) > 0 Then
                ' Captions are cleared first so that LoadReport fills them in from the stored
                ' template.
                BlankReport()
                LoadReport(cmb_Rep_Names.Text)

                ' Refreshes the four preview labels from the font strings that the loaded report
                ' placed in the text boxes.
                SetFont(txt_Co_font.Text, lbl_Co_Preview)
                SetFont(txt_RepType_font.Text, lbl_RepType_Preview)
                SetFont(txt_body_font.Text, lbl_body_Preview)
                SetFont(txt_Header_font.Text, lbl_Header_Preview)
                btn_Delete.Visible = True
            Else
                ' When no template with this name exists, the grid is prepared as a new report.
                NewReport()
            End If
        Else
            MessageBox.Show("There is no Report Template referred to load.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Resets mRec and makes each column caption default to its field text.
    ''' </summary>
    Private Sub NewReport()
        mRec = 0
        With FlxCols
            For R As Int32 = 1 To _flex.Rows.Count - 1
                _flex(R, .ColumnText) = _flex(R, .FieldText)
            Next
        End With
    End Sub

    Private Sub BlankReport()
        With FlxCols
            For R As Int32 = 1 To _flex.Rows.Count - 1
                _flex(R, .ColumnText) = ""
            Next
        End With
    End Sub

    ''' <summary>
    ''' Handles both checking and unchecking. Summary mode shows the RepParam and Summary columns
    ''' and narrows the Alignment, ShowTotal and Formula columns to make room; Details mode hides
    ''' them again and widens those three columns.
    ''' </summary>
    Private Sub rbSummary_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSummary.CheckedChanged
        With _flex
            If CType(sender, RadioButton).Checked Then
                'Summary
                .Cols(FlxCols.RepParam).Visible = True
                .Cols(FlxCols.Summary).Visible = True
                .Cols(FlxCols.AlignMent).Width = 45
                .Cols(FlxCols.ShowTotal).Width = 55
                .Cols(FlxCols.Formula).Width = 100
            Else
                'Details
                .Cols(FlxCols.RepParam).Visible = False
                .Cols(FlxCols.Summary).Visible = False
                .Cols(FlxCols.AlignMent).Width = 75
                .Cols(FlxCols.ShowTotal).Width = 85
                .Cols(FlxCols.Formula).Width = 135
            End If
        End With
    End Sub

    ''' <summary>
    ''' Expects "name;size;style[,style...];argbcolor". For example, "Arial;10;Bold,Italic" gives
    ''' Arial at size 10 with style 1 + 2 = 3, which is Bold and Italic.
    ''' </summary>
    Private Sub SetFont(ByVal textFont As String, ByVal lblfont As Label)
        If textFont.ToString.Split(";").Length > 0 Then
            Dim sfontName As String = ""
            Dim sfontsize As Single
            Dim sfontstyle As FontStyle
            For C = 0 To textFont.ToString.Split(";").Length - 1
                ' Only the first four parts are read, and any parts after them are ignored.
                If C = 0 Then
                    sfontName = textFont.ToString.Split(";")(C)
                ElseIf C = 1 Then
                    sfontsize = textFont.ToString.Split(";")(C)
                ElseIf C = 2 Then
                    ' A style part with commas is a list of names: the first name sets the style,
                    ' and each later name adds its FontStyle value.
                    If textFont.ToString.Split(";")(C).Contains(",") Then
                        For C1 As Int16 = 0 To textFont.ToString.Split(";")(C).Split(",").Length - 1
                            If C1 = 0 Then
                                If textFont.ToString.Split(";")(C).Split(",")(C1).ToUpper = "BOLD" Then
                                    sfontstyle = FontStyle.Bold
                                ElseIf textFont.ToString.Split(";")(C).Split(",")(C1).ToUpper = "ITALIC" Then
                                    sfontstyle = FontStyle.Italic
                                ElseIf textFont.ToString.Split(";")(C).Split(",")(C1).ToUpper = "REGULAR" Then
                                    sfontstyle = FontStyle.Regular
                                ElseIf textFont.ToString.Split(";")(C).Split(",")(C1).ToUpper = "STRIKEOUT" Then
                                    sfontstyle = FontStyle.Strikeout
                                ElseIf textFont.ToString.Split(";")(C).Split(",")(C1).ToUpper = "UNDERLINE" Then
                                    sfontstyle = FontStyle.Underline
                                End If
                            Else
                                If textFont.ToString.Split(";")(C).Split(",")(C1).ToUpper = "BOLD" Then
                                    ' The values added here match FontStyle: Bold is 1, Italic 2,
                                    ' Underline 4 and Strikeout 8. Because they are added rather
                                    ' than combined with Or, a name listed twice adds its value
                                    ' twice.
                                    sfontstyle += 1
                                ElseIf textFont.ToString.Split(";")(C).Split(",")(C1).ToUpper = "ITALIC" Then
                                    sfontstyle += 2
                                ElseIf textFont.ToString.Split(";")(C).Split(",")(C1).ToUpper = "REGULAR" Then
                                    sfontstyle += 0
                                ElseIf textFont.ToString.Split(";")(C).Split(",")(C1).ToUpper = "STRIKEOUT" Then
                                    sfontstyle += 8
                                ElseIf textFont.ToString.Split(";")(C).Split(",")(C1).ToUpper = "UNDERLINE" Then
                                    sfontstyle += 4
                                End If
                            End If
                        Next
                    Else
                        If textFont.ToString.Split(";")(C).ToUpper = "BOLD" Then
                            sfontstyle = FontStyle.Bold
                        ElseIf textFont.ToString.Split(";")(C).ToUpper = "ITALIC" Then
                            sfontstyle = FontStyle.Italic
                        ElseIf textFont.ToString.Split(";")(C).ToUpper = "REGULAR" Then
                            sfontstyle = FontStyle.Regular
                        ElseIf textFont.ToString.Split(";")(C).ToUpper = "STRIKEOUT" Then
                            sfontstyle = FontStyle.Strikeout
                        ElseIf textFont.ToString.Split(";")(C).ToUpper = "UNDERLINE" Then
                            sfontstyle = FontStyle.Underline
                        End If
                    End If

                ElseIf C = 3 Then
                    ' Val reads the fourth part as an integer, and FromArgb turns it into the
                    ' label's text colour.
                    lblfont.ForeColor = Color.FromArgb(Val(textFont.ToString.Split(";")(C)))
                End If
            Next
            ' The font is built only after every part has been read, so an unrecognised style name
            ' leaves the style at its default of Regular.
            lblfont.Font = New Font(sfontName, sfontsize, sfontstyle)
        End If
    End Sub

    Private Sub GpBox_4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GpBox_4.Enter

    End Sub

    ''' <summary>
    ''' Letter formatting can be opened only while the checkbox is ticked.
    ''' </summary>
    Private Sub chkLetterFormat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLetterFormat.CheckedChanged
        If chkLetterFormat.Checked Then
            btnLetter.Enabled = True
        Else
            btnLetter.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the letter-format form without waiting for it, as a child of the same MDI parent. It
    ''' receives this form's database name and its dTable.
    ''' </summary>
    Private Sub btnLetter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLetter.Click
        Dim frm As New frmLetterFormat
        frm._DatabaseName = _DatabaseName
        frm.dTable = dTable
        frm.MdiParent = Me.MdiParent
        frm.Show()
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If btn_Delete.Visible Then
            If MessageBox.Show("Are Sure you want to delete this file ?", "GARRETRA Message", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                ' cmb_Rep_Names.Tag supplies the id for both tables: it matches trnasid in the
                ' master table and rep_id in the child table.
                Services.ExecuteQuery(" delete from repdsg_master where trnasid = " & cmb_Rep_Names.Tag, True, conn)
                Services.ExecuteQuery(" delete from repdsg_child where rep_id = " & cmb_Rep_Names.Tag, True, conn)
                ' The form is closed before the confirmation message box is shown.
                Me.Close()
                MessageBox.Show("Data are Deleted...")
            End If
        End If
    End Sub


#Region "Validation Function Start"
    ''' <summary>
    ''' Returns the TrnasID from the last non-null row read. It returns 0 when nothing matches, when
    ''' no connection is given, or when the query fails, so callers treat any value above 0 as
    ''' "exists". WhereCondition is inserted into the SQL exactly as given.
    ''' </summary>
    Public Function EntryExist( _
        ByVal tableName As String, _
        ByVal WhereCondition As String, _
        ByVal Optional mysqlConn As MySqlConnection = Nothing _
        ) As Integer
        Dim tempReturn As Integer = 0

        Dim sdr As MySqlDataReader = Nothing
        Dim Sqlstr As String = "SELECT TrnasID FROM " & tableName.Trim & " WHERE " & WhereCondition & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                Using cmd As New MySqlCommand(Sqlstr, mysqlConn)

                    sdr = cmd.ExecuteReader

                    If sdr.HasRows = True Then
                        Do While sdr.Read
                            If sdr.IsDBNull(0) = False Then
                                tempReturn = sdr.Item("TrnasID")
                            End If
                        Loop
                    End If
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "EntryExist Constructor 3")
        Finally
            ' The reader is closed in Finally, so it is released even when reading fails partway
            ' through.
            If Not IsNothing(sdr) Then
                sdr.Close()
            End If
        End Try
        Return tempReturn
    End Function


#End Region

#Region "Getting Report Menu"

    Public Function GetReportMenu(ByVal Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dset As New DataSet
        ' Selects rows from sqlq in the prefixed defaultsas database. The CASE maps both NULL and
        ' an empty rep_id to '0', so only rows with a real rep_id are returned, ordered by rep_Id.
        Dim Sqlstr As String = "SELECT * from " & Services.GetDBPrefix & "defaultsas.sqlq where case when ifnull(rep_id,'0') = '' then '0' else ifnull(rep_id,'0') end " & " <> '0' order by rep_Id " & " ;"
        Try
            Using da As New MySqlDataAdapter(Sqlstr, mysqlConn)
                da.Fill(dset)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetReportMenu")
        Finally
        End Try
        ' On error, the DataSet comes back with no tables, because Fill never ran to completion.
        Return dset
    End Function

#End Region

    Private Sub _flex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _flex.Click

    End Sub
End Class
