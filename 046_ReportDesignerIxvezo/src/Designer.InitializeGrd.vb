' Sets up the report-field grid and preview grid, and handles the font pickers, the report-type
' choice, live caption previews, page setup and lookups of field rows on the Designer form.
' InitializeGrd fixes the index of every logical column in FlxCols, and all later column access on
' _flex goes through those indexes, including FindRow's search on FlxCols.FieldText. Picking a
' report type stores its code in the combo's Tag, then reloads the field rows and the list of
' saved template names for that code. Failures in most routines go to Exceptions along with the
' routine's name.
Imports BelrotixBase.SlMySqlClass
Imports BelrotixBase.SLProperties
Imports C1.Win.C1FlexGrid

Partial Public Class Designer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the whole setup finishes; any exception is passed to Exceptions and
    ''' the function returns False.
    ''' </summary>
    Private Function InitializeGrd() As Boolean
        Dim xRet As Boolean = False
        Try
            ' Gives each logical column a fixed index from 0 to 26; these must stay unique and
            ' below the Cols.Count of 27 set below, so a new column needs both a new index here
            ' and a higher count.
            With FlxCols
                .SrNo = 0
                .FieldText = 1
                .FieldName = 2
                .ColumnText = 3
                .ColWidth = 4
                .Formula = 5
                .ShowTotal = 6
                .Quries = 7
                .AlignMent = 8
                .ShowCol = 9
                .Groups = 10
                .ColumnNo = 11
                .FieldDataType = 12
                .DBFormula = 13
                .IsThisFormulaFld = 14
                .InsertPress = 15
                .masterfields = 16
                .supress1 = 17
                .supress2 = 18
                .Summary = 19
                .RepParam = 20
                .Visible = 21
                .ContSum = 22
                .AcGrp = 23
                .Selected = 24
                .OrgField = 25
                .MenuId = 26
            End With
            With _flex
                .SelectionMode = SelectionModeEnum.Row
                .AllowEditing = True
                ' One row that is also fixed leaves only the header row, so the grid starts with
                ' no field rows; data rows begin at index 1.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Rows(0).Height = 30
                .Cols.Count = 27
                ' One fixed column makes index 0, the serial-number column, a row header that
                ' cannot be edited.
                .Cols.Fixed = 1
                ' Header captions for row 0; MenuId gets no caption here and is hidden further
                ' down.
                .Item(0, FlxCols.SrNo) = "Sr. No."
                .Item(0, FlxCols.FieldText) = "Report Fields"
                .Item(0, FlxCols.FieldName) = "DB Fields Name"
                .Item(0, FlxCols.ColumnText) = "Column Head"
                .Item(0, FlxCols.ColWidth) = "Column Width"
                .Item(0, FlxCols.ShowCol) = "Show"
                .Item(0, FlxCols.Groups) = "Group"
                .Item(0, FlxCols.ColumnNo) = "Col. No."
                .Item(0, FlxCols.ShowTotal) = "Totals"
                .Item(0, FlxCols.Quries) = "Option"
                .Item(0, FlxCols.FieldDataType) = "DataType"
                .Item(0, FlxCols.Formula) = "Formula"
                .Item(0, FlxCols.DBFormula) = "Exp. With DBField"
                .Item(0, FlxCols.AlignMent) = "Text Align"
                .Item(0, FlxCols.IsThisFormulaFld) = "IsFormlaFld"
                .Item(0, FlxCols.InsertPress) = "Insert"
                .Item(0, FlxCols.masterfields) = "Master Detail"
                .Item(0, FlxCols.supress1) = "Print Once 1"
                .Item(0, FlxCols.supress2) = "Print Once 2"
                .Item(0, FlxCols.Summary) = "Summary"
                .Item(0, FlxCols.RepParam) = "RepParam"
                .Item(0, FlxCols.Visible) = "Visible"
                .Item(0, FlxCols.ContSum) = "Cont. Sum"
                .Item(0, FlxCols.AcGrp) = "Account grp"
                .Item(0, FlxCols.Selected) = "Selected"
                .Item(0, FlxCols.OrgField) = "OrgField"
                ' Hidden columns still exist and keep their cell values, so code can still read
                ' and write them by index.
                .Cols(FlxCols.Summary).Visible = False
                .Cols(FlxCols.RepParam).Visible = False
                .Cols(FlxCols.Visible).Visible = False
                .Cols(FlxCols.Selected).Visible = False
                .Cols(FlxCols.OrgField).Visible = True
                .Cols(FlxCols.MenuId).Visible = False
                .Cols(FlxCols.SrNo).Width = 40
                .Cols(FlxCols.FieldName).Width = 60
                .Cols(FlxCols.Formula).Width = 135
                .Cols(FlxCols.Quries).Width = 85
                .Cols(FlxCols.masterfields).Width = 60
                .Cols(FlxCols.supress1).Width = 47
                .Cols(FlxCols.supress2).Width = 47
                .Cols(FlxCols.Summary).Width = 47
                .Cols(FlxCols.RepParam).Width = 47
                .Cols(FlxCols.Visible).Width = 47
                .Cols(FlxCols.Selected).Width = 47
                .Cols(FlxCols.ContSum).Width = 37
                .Cols(FlxCols.AcGrp).Width = 60
                ' Three width tiers picked from _ScreenWidth: 800 to 999 gets narrow widths, 1024
                ' to 1099 gets medium widths, and every other value goes to the wide Else branch.
                ' That includes widths below 800 and from 1000 to 1023. For example, 1280 gives
                ' FieldText 260 and ColumnText 170, and it also replaces the Formula width of 135
                ' set above with 460.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols(FlxCols.FieldText).Width = 89
                    .Cols(FlxCols.ColumnText).Width = 70
                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    .Cols(FlxCols.FieldText).Width = 120
                    .Cols(FlxCols.ColumnText).Width = 109
                Else
                    .Cols(FlxCols.FieldText).Width = 260
                    .Cols(FlxCols.ColumnText).Width = 170
                    .Cols(FlxCols.Formula).Width = 460
                End If
                .Cols(FlxCols.ShowCol).Width = 50
                .Cols(FlxCols.Groups).Width = 45
                .Cols(FlxCols.ColWidth).Width = 50
                .Cols(FlxCols.ColumnNo).Width = 50
                .Cols(FlxCols.FieldDataType).Width = 100
                .Cols(FlxCols.DBFormula).Width = 250
                ' Summary was hidden a few lines above, so as written the Else widths apply,
                ' Alignment 75 and ShowTotal 85; the narrower pair is used only if Summary is
                ' visible when this runs.
                If .Cols(FlxCols.Summary).Visible = True Then
                    .Cols(FlxCols.AlignMent).Width = 35
                    .Cols(FlxCols.ShowTotal).Width = 45
                Else
                    .Cols(FlxCols.AlignMent).Width = 75
                    .Cols(FlxCols.ShowTotal).Width = 85
                End If
                ' Typed columns make C1FlexGrid convert the edited text to that type; Boolean
                ' columns appear as check boxes, and Double and Int32 columns accept only numbers.
                .Cols(FlxCols.ColumnText).DataType = GetType(System.String)
                .Cols(FlxCols.ColWidth).DataType = GetType(System.Double)
                .Cols(FlxCols.ColumnNo).DataType = GetType(System.Int32)
                .Cols(FlxCols.ShowCol).DataType = GetType(System.Boolean)
                .Cols(FlxCols.ContSum).DataType = GetType(System.Boolean)
                .Cols(FlxCols.Groups).DataType = GetType(System.Boolean)
                .Cols(FlxCols.masterfields).DataType = GetType(System.String)
                .Cols(FlxCols.supress1).DataType = GetType(System.Boolean)
                .Cols(FlxCols.supress2).DataType = GetType(System.Boolean)
                .Cols(FlxCols.Summary).DataType = GetType(System.Boolean)
                .Cols(FlxCols.RepParam).DataType = GetType(System.Boolean)
                .Cols(FlxCols.Visible).DataType = GetType(System.Boolean)
                .Cols(FlxCols.Selected).DataType = GetType(System.String)
                .Cols(FlxCols.AcGrp).DataType = GetType(System.String)
                .Cols(FlxCols.MenuId).DataType = GetType(System.String)
                ' A pipe-separated ComboList turns the cell editor into a drop-down list, so
                ' Alignment, Option and Totals accept only the listed words.
                .Cols(FlxCols.AlignMent).ComboList = "Left|Center|Right"
                .Cols(FlxCols.Quries).ComboList = "Nothing|Selection|Radiobutton|Between|Check|Perc|Like|Distinct"
                .Cols(FlxCols.ShowTotal).ComboList = "Nothing|Sum|Average|Count"
                ' A ComboList of "..." shows an ellipsis button in the cell instead of a list, and
                ' the grid raises a button-click event when it is pressed.
                .Cols(FlxCols.masterfields).ComboList = "..."
                .Cols(FlxCols.AcGrp).ComboList = "..."
                .Cols(FlxCols.FieldName).Visible = False
                .Cols(FlxCols.ColumnNo).Visible = False
                .Cols(FlxCols.FieldDataType).Visible = False
                .Cols(FlxCols.Formula).Visible = True
                .Cols(FlxCols.ContSum).Visible = True
                .Cols(FlxCols.DBFormula).Visible = False
                .Cols(FlxCols.IsThisFormulaFld).Visible = False
                .Cols(FlxCols.InsertPress).Visible = False
                Dim strColHead As String = ""
                strColHead = "Report Data fields." & vbCrLf & "To Insert formula, Press Formula Button." & vbCrLf & "To Edit existed Formula, Double Click or Press Return Key in Expression Field." & vbCrLf & "To Remove the Expression Field, Press Shift+DEL." & vbCrLf & "The maximum length of a Column Header is 10 Chars., balance Chars. will be omitted."
                ' Word wrap in the fixed style lets these longer header captions break onto a
                ' second line within the 30-pixel header row.
                .Cols(FlxCols.ShowCol).StyleFixedNew.WordWrap = True
                .Cols(FlxCols.ShowTotal).StyleFixedNew.WordWrap = True
            End With
            ' The preview grid starts with a header row and no columns at all.
            With flxPreview
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0
                .Cols.Fixed = 0
            End With
            xRet = True
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeGrd")
        End Try
        Return xRet
    End Function
    ''' <summary>
    ''' Gives the button a red, bold Tahoma 8 look; ChangeBtnColorOnLeave restores black regular
    ''' text, and each call creates a new Font.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Dim F2 As New Font("tahoma", 8, FontStyle.Bold)
        Try
            btn.ForeColor = Color.Red
            btn.Font = F2
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        End Try
    End Sub
    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Dim F2 As New Font("tahoma", 8, FontStyle.Regular)
        Try
            btn.ForeColor = Color.Black
            btn.Font = F2
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        End Try
    End Sub


    ''' <summary>
    ''' One handler serves five font buttons and picks its branch from the sender's Name through a
    ''' late-bound call. Each branch loads the shared dialog with its preview label's current font
    ''' and color. On OK it updates the label and writes "Name;Size;Style;ARGB" to the matching text
    ''' box, so Tahoma 8 bold red becomes "Tahoma;8;Bold;-65536".
    ''' </summary>
    Private Sub btn_co_Font_Click(sender As Object, e As EventArgs) Handles btn_co_Font.Click, btn_account_Font.Click, btn_RepType_Font.Click, btn_Header_Font.Click, btn_body_Font.Click
        Try
            Select Case sender.name
                Case "btn_co_Font"
                    With fntDialog
                        .ShowColor = True
                        .Font = lbl_Co_Preview.Font
                        .Color = lbl_Co_Preview.ForeColor
                        ' The dialog is shown with the MDI parent as its owner window.
                        If .ShowDialog(Me.MdiParent) = Windows.Forms.DialogResult.OK Then
                            ' The font is rebuilt in points, so the label shows the same point
                            ' size that is written to the text box.
                            Dim fnt As New Font(.Font.FontFamily, .Font.Size, .Font.Style, GraphicsUnit.Point)
                            lbl_Co_Preview.Font = fnt
                            lbl_Co_Preview.ForeColor = .Color
                            txt_Co_font.Text = .Font.Name + ";" + .Font.Size.ToString + ";" + .Font.Style.ToString + ";" + .Color.ToArgb.ToString
                        End If
                    End With
                Case "btn_account_Font"
                    With fntDialog
                        .ShowColor = True
                        .Font = lbl_account_Preview.Font
                        .Color = lbl_account_Preview.ForeColor
                        If .ShowDialog(Me.MdiParent) = Windows.Forms.DialogResult.OK Then
                            Dim fnt As New Font(.Font.FontFamily, .Font.Size, .Font.Style, GraphicsUnit.Point)
                            lbl_account_Preview.Font = fnt
                            lbl_account_Preview.ForeColor = .Color
                            txt_Account_font.Text = .Font.Name + ";" + .Font.Size.ToString + ";" + .Font.Style.ToString + ";" + .Color.ToArgb.ToString
                        End If
                    End With
                Case "btn_RepType_Font"
                    With fntDialog
                        .ShowColor = True
                        .Color = lbl_RepType_Preview.ForeColor
                        .Font = lbl_RepType_Preview.Font
                        If .ShowDialog(Me.MdiParent) = Windows.Forms.DialogResult.OK Then
                            Dim fnt As New Font(.Font.FontFamily, .Font.Size, .Font.Style, GraphicsUnit.Point)
                            lbl_RepType_Preview.Font = fnt
                            lbl_RepType_Preview.ForeColor = .Color
                            txt_RepType_font.Text = .Font.Name + ";" + .Font.Size.ToString + ";" + .Font.Style.ToString + ";" + .Color.ToArgb.ToString
                        End If
                    End With
                Case "btn_Header_Font"
                    With fntDialog
                        .ShowColor = True
                        .Color = lbl_Header_Preview.ForeColor
                        .Font = lbl_Header_Preview.Font
                        If .ShowDialog(Me.MdiParent) = Windows.Forms.DialogResult.OK Then
                            Dim fnt As New Font(.Font.FontFamily, .Font.Size, .Font.Style, GraphicsUnit.Point)
                            lbl_Header_Preview.Font = fnt
                            lbl_Header_Preview.ForeColor = .Color
                            txt_Header_font.Text = .Font.Name + ";" + .Font.Size.ToString + ";" + .Font.Style.ToString + ";" + .Color.ToArgb.ToString
                        End If
                    End With
                Case "btn_body_Font"
                    With fntDialog
                        .ShowColor = True
                        .Color = lbl_body_Preview.ForeColor
                        .Font = lbl_body_Preview.Font
                        If .ShowDialog(Me.MdiParent) = Windows.Forms.DialogResult.OK Then
                            Dim fnt As New Font(.Font.FontFamily, .Font.Size, .Font.Style, GraphicsUnit.Point)
                            lbl_body_Preview.Font = fnt
                            lbl_body_Preview.ForeColor = .Color
                            txt_body_font.Text = .Font.Name + ";" + .Font.Size.ToString + ";" + .Font.Style.ToString + ";" + .Color.ToArgb.ToString
                        End If
                    End With
            End Select
        Catch ex As Exception
            ' Errors here are shown in a message box tagged with the button's name instead of
            ' going to Exceptions.
            MessageBox.Show(ex.Message & vbCrLf & "[Style Selection # " & sender.name & "]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Combo items are ItemData2 objects; the chosen Code goes into Tag and is passed as Integer to
    ''' LoadReportsFields and as String to LoadReportNames. Clearing the template name and setting
    ''' its Tag to 0 makes sure no earlier template stays selected for the new type.
    ''' </summary>
    Private Sub cmb_Rep_Type_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Rep_Type.SelectedIndexChanged
        Dim _ItemData2 As ItemData2 = CType(Me.cmb_Rep_Type.Items(Me.cmb_Rep_Type.SelectedIndex), ItemData2)
        cmb_Rep_Type.Tag = _ItemData2.Code
        txt_RepType_Caption.Text = cmb_Rep_Type.Text
        cmb_Rep_Names.Text = ""
        cmb_Rep_Names.Tag = 0
        GpBox_2.Text = "Report Column Captions"
        LoadReportsFields(CInt(cmb_Rep_Type.Tag))
        LoadReportNames(CStr(cmb_Rep_Type.Tag))
    End Sub
    ''' <summary>
    ''' An empty code returns early and leaves the template list as it was. Otherwise the list is
    ''' refilled from the rep_name column of the saved templates for that code, and mRec is reset to
    ''' 0. BeginUpdate and EndUpdate stop the combo repainting once for every added item.
    ''' </summary>
    Private Sub LoadReportNames(ByVal strTag As String)
        Dim dtNames As New DataTable
        If strTag = "" Then Return
        dtNames = Services.GetSavedReportTemplates(strTag, conn)
        Me.cmb_Rep_Names.BeginUpdate()
        cmb_Rep_Names.Items.Clear()
        mRec = 0
        For Each row As DataRow In dtNames.Rows
            cmb_Rep_Names.Items.Add(row.Item("rep_name"))
        Next
        cmb_Rep_Names.EndUpdate()
        ' Autocomplete suggests matches drawn only from the names just loaded.
        cmb_Rep_Names.AutoCompleteMode = AutoCompleteMode.Suggest
        cmb_Rep_Names.AutoCompleteSource = AutoCompleteSource.ListItems
    End Sub

    ''' <summary>
    ''' Selecting all text on entry means typing replaces the caption rather than adding to it.
    ''' </summary>
    Private Sub txt_RepType_Caption_Enter(sender As Object, e As EventArgs) Handles txt_RepType_Caption.Enter
        txt_RepType_Caption.SelectAll()
    End Sub
    ''' <summary>
    ''' Copies the caption into the preview label on every keystroke.
    ''' </summary>
    Private Sub txt_RepType_Caption_TextChanged(sender As Object, e As EventArgs) Handles txt_RepType_Caption.TextChanged
        lbl_RepType_Preview.Text = txt_RepType_Caption.Text
    End Sub
    Private Sub txt_Header_Caption_Enter(sender As Object, e As EventArgs) Handles txt_Header_Caption.Enter
        txt_Header_Caption.SelectAll()
    End Sub
    ''' <summary>
    ''' Works like the report-type caption, copying into the header preview label.
    ''' </summary>
    Private Sub txt_Header_Caption_TextChanged(sender As Object, e As EventArgs) Handles txt_Header_Caption.TextChanged
        lbl_Header_Preview.Text = txt_Header_Caption.Text
    End Sub

    ''' <summary>
    ''' Draws a silver rule after each of the three section headings. Each rule runs from 2 pixels
    ''' right of the heading label to 10 pixels short of the group box's right edge, at the label's
    ''' top plus 8, and is redrawn on every paint.
    ''' </summary>
    Private Sub GpBox_4_Paint(sender As Object, e As PaintEventArgs) Handles GpBox_4.Paint
        e.Graphics.DrawLine(Pens.Silver, lbl_ps_margin.Left + lbl_ps_margin.Width + 2, lbl_ps_margin.Top + 8, GpBox_4.Width - 10, lbl_ps_margin.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_ps_Paper.Left + lbl_ps_Paper.Width + 2, lbl_ps_Paper.Top + 8, GpBox_4.Width - 10, lbl_ps_Paper.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_ps_Orientation_head.Left + lbl_ps_Orientation_head.Width + 2, lbl_ps_Orientation_head.Top + 8, GpBox_4.Width - 10, lbl_ps_Orientation_head.Top + 8)
    End Sub

    Private Sub btn_PageSetUp_Click(sender As Object, e As EventArgs) Handles btn_PageSetUp.Click
        Try
            ' New PageSettings and PrinterSettings each time mean an earlier choice is not carried
            ' over, and landscape is the starting orientation.
            pagsetpDialog.PageSettings = New System.Drawing.Printing.PageSettings
            pagsetpDialog.PrinterSettings = New System.Drawing.Printing.PrinterSettings
            pagsetpDialog.ShowNetwork = False
            pagsetpDialog.PageSettings.Landscape = True
            If pagsetpDialog.ShowDialog() = DialogResult.OK Then
                With pagsetpDialog
                    ' Margins and paper sizes come from System.Drawing.Printing in hundredths of
                    ' an inch, and the numbers are shown as they are.
                    lbl_ps_magn_top.Text = .PageSettings.Margins.Top
                    lbl_ps_magn_bottom.Text = .PageSettings.Margins.Bottom
                    lbl_ps_magn_left.Text = .PageSettings.Margins.Left
                    lbl_ps_magn_right.Text = .PageSettings.Margins.Right
                    lbl_ps_paper_Name.Text = .PageSettings.PaperSize.PaperName
                    lbl_ps_paper_height.Text = .PageSettings.PaperSize.Height
                    lbl_ps_page_width.Text = .PageSettings.PaperSize.Width
                    lbl_ps_Orientation.Text = IIf(.PageSettings.Landscape, "Landscape", "Portrait")
                End With
            End If
        Catch ex As Exception
            ' A missing printer is recognized only by the word "installed" in the exception
            ' message; any other error goes to Exceptions.
            If ex.Message.Contains("installed") Then
                MessageBox.Show("There is no Printer Installed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Exceptions(ex.Message, "PageSetUp")
            End If
        End Try
    End Sub
    Private Sub btn_Load_Click(sender As Object, e As EventArgs) Handles btn_Load.Click
        LoadRepTemplate()
    End Sub

    ''' <summary>
    ''' Searches data rows from 1, skipping the header, for the first row whose FieldText matches
    ''' sFld regardless of case. For example, "amount" matches "Amount" in row 3 and returns 3. With
    ''' no match, or with only the header row, it returns -1.
    ''' </summary>
    Private Function FindRow(ByVal sFld As String) As Integer
        Dim nRet As Integer = -1
        With _flex
            For i As Integer = 1 To .Rows.Count - 1
                If sFld.ToUpper = .Item(i, FlxCols.FieldText).ToString.ToUpper Then
                    nRet = i
                    Exit For
                End If
            Next
        End With
        Return nRet
    End Function

End Class
