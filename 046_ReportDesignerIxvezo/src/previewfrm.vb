''' <summary>
''' Builds a C1PrintDocument print preview of the rows and visible columns of an Xceed grid, with a
''' company page header drawn from dtComp and layout and font settings drawn from dttable. LoadMe
''' drives it: PrepareLoading counts visible columns into iTotCols, RenderCompanyDetails fills the
''' page-header table, and GenerateDoc renders the column headers and then either every data row or
''' one block per grid group. The four RenderTable fields are shared state that GenerateDoc refills
''' on each pass, and cdoc_GenerateDocument clears them and runs GenerateDoc again when the document
''' regenerates. dtComp, dttable, OgrpName and OcompanyDecimals are read during LoadMe, so callers
''' must set them before calling it.
''' </summary>
Public Class previewfrm
    ''' <summary>
    ''' Count of visible grid columns, set by PrepareLoading. GenerateDoc uses it to size the
    ''' details table, so PrepareLoading must run first.
    ''' </summary>
    Private iTotCols As Integer
    ''' <summary>
    ''' Grid whose columns, rows and groups are printed. LoadMe sets it, and every rendering method
    ''' reads it.
    ''' </summary>
    Private grdXced As Xceed.Grid.GridControl

    ''' <summary>
    ''' Page-header table. RendertDetailHeader makes it the document's repeating page header.
    ''' </summary>
    Dim RTble_PageHeader1 As C1.C1PrintDocument.RenderTable
    Dim RTble_Details As C1.C1PrintDocument.RenderTable
    Dim RTble_Details_Headers As C1.C1PrintDocument.RenderTable
    Dim RTble_Group_Header As C1.C1PrintDocument.RenderTable
    ''' <summary>
    ''' When non-empty, GenerateDoc prints the grid's groups instead of a flat list. Only the empty
    ''' or non-empty state is tested.
    ''' </summary>
    Public OgrpName As String = ""
    Public OgrpName2 As String = ""
    ''' <summary>
    ''' Format pattern for Decimal and Double cells. For example, 1234.5 with "0.00" prints as
    ''' "1234.50".
    ''' </summary>
    Public OcompanyDecimals As String = "0.00"
    Public OShowSummery As Boolean = True
    ''' <summary>
    ''' Company row read by RenderCompanyDetails. Row 0 supplies names, address, PAN and phone. When
    ''' it is Nothing, no page header content is built.
    ''' </summary>
    Public dtComp As DataTable
    ''' <summary>
    ''' Print settings table. Row 0 holds the flags, alignment and body font. Rows 0 and 2 are also
    ''' read by BodyHeaderStyle for header fonts.
    ''' </summary>
    Public dttable As DataTable
    Public Header As String = ""

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        iTotCols = 0
        ' All four tables are created against cdoc, so they can only be rendered into that
        ' document.
        RTble_PageHeader1 = New C1.C1PrintDocument.RenderTable(cdoc)
        RTble_Details = New C1.C1PrintDocument.RenderTable(cdoc)
        RTble_Details_Headers = New C1.C1PrintDocument.RenderTable(cdoc)
        RTble_Group_Header = New C1.C1PrintDocument.RenderTable(cdoc)
    End Sub

    ''' <summary>
    ''' Entry point: sizes and parents the form, stores the grid, builds the document and then shows
    ''' the form. The order matters, because the column count and page header must exist before
    ''' GenerateDoc runs.
    ''' </summary>
    Public Sub LoadMe(ByVal mdiParent As Form, ByVal grdXceed As Xceed.Grid.GridControl)
        Me.MdiParent = mdiParent
        ' Places the form 78 pixels below the screen top, 5 pixels narrower than the screen and
        ' 133 pixels shorter than it.
        Me.Top = My.Computer.Screen.Bounds.Top + 78
        Me.Width = My.Computer.Screen.Bounds.Width - 5
        Me.Height = My.Computer.Screen.Bounds.Height - 133
        grdXced = grdXceed
        PrepareLoading()
        RenderCompanyDetails()
        GenerateDoc()
        Me.Text = grdXced.Title
        Me.Show()
    End Sub

    ''' <summary>
    ''' Releases the form's resources as soon as it closes and skips finalization, since disposal
    ''' has already happened.
    ''' </summary>
    Private Sub previewfrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Fills the single-column page-header table with the company lines and the report title.
    ''' Errors are shown in a message box rather than thrown, and the cursor is restored in Finally
    ''' either way.
    ''' </summary>
    Private Sub RenderCompanyDetails()
        Try

            Me.Cursor = Cursors.WaitCursor
            If dtComp IsNot Nothing Then

                With RTble_PageHeader1
                    .AutoWidth = False
                    .AutoHeight = False
                    .StyleTableCell.BorderTableHorz.Empty = True
                    .StyleTableCell.BorderTableVert.Empty = True
                    .Style.Borders.AllEmpty = True
                    ' One column holds every header line. Each line is a separate body row.
                    .Columns.AddSome(1)

                    If dttable IsNot Nothing Then

                        ' When both the master and sub-company flags are 1, the header height is
                        ' fixed at 100000 twips instead of sized automatically.
                        If dttable.Rows(0).Item("PrintMstComp") = 1 AndAlso dttable.Rows(0).Item("PrintSubComp") = 1 Then
                            .AutoHeight = False
                            .HeightUnit(C1.C1PrintDocument.UnitTypeEnum.Twips) = 100000
                        End If
                        ' Row count: with PrintMstComp = 1 there are four lines (master name,
                        ' company name, address, title). Otherwise there are three (company name,
                        ' address, title).
                        If dttable.Rows(0).Item("PrintMstComp") = 1 Then
                            .Body.Rows.AddSome(4)
                        Else
                            .Body.Rows.AddSome(3)
                        End If


                    Else
                        .Body.Rows.AddSome(3)
                    End If


                    ' This printable-width setting is later replaced by the sum of the visible
                    ' column widths in RendertDetailHeader.
                    .Columns.AllWidths = cdoc.PrintableAreaSize.Width
                    ' Row 0 of dttable is read here, so a non-Nothing dttable must have at least
                    ' one row.
                    If dttable IsNot Nothing AndAlso dttable.Rows(0).Item("PrintMstComp") = 1 Then

                        CType(.Body.Cell(0, 0), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = IIf(dtComp.Rows(0).Item("MstCoName") Is DBNull.Value, "", dtComp.Rows(0).Item("MstCoName"))
                        CType(.Body.Cell(0, 0), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = IIf(dtComp.Rows(0).Item("MstCoName") Is DBNull.Value, "", dtComp.Rows(0).Item("MstCoName"))
                        CType(.Body.Cell(1, 0), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = dtComp.Rows(0).Item("CoName")


                        ' Address line: Address1 and Address2 are joined directly, then "Pan No"
                        ' and "Phone No" parts are added only when those fields are non-empty.
                        ' When PrintCompAddr is not 1, the line is left blank.
                        CType(.Body.Cell(2, 0), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = _
                                                   IIf(dttable.Rows(0).Item("PrintCompAddr") = 1, dtComp.Rows(0).Item("Address1") & dtComp.Rows(0).Item("Address2") & _
                                                                                                  IIf(dtComp.Rows(0).Item("CoPan").ToString = "", "", "  Pan No : " & dtComp.Rows(0).Item("CoPan")) & _
                                                                                                  IIf(dtComp.Rows(0).Item("CoPhone").ToString = "", "", " Phone No: " & dtComp.Rows(0).Item("CoPhone")), "")
                        ' The report title comes from the grid's report settings and is
                        ' upper-cased. It goes in the last row, which is row 3 or row 2 depending
                        ' on the branch.
                        CType(.Body.Cell(3, 0), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = grdXced.ReportSettings.Title.ToUpper
                    Else
                        CType(.Body.Cell(0, 0), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = dtComp.Rows(0).Item("CoName")
                        If dttable IsNot Nothing Then
                            CType(.Body.Cell(1, 0), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = _
                                                           IIf(dttable.Rows(0).Item("PrintCompAddr") = 1, dtComp.Rows(0).Item("Address1") & dtComp.Rows(0).Item("Address2") & _
                                                                                                          IIf(dtComp.Rows(0).Item("CoPan").ToString = "", "", "  Pan No : " & dtComp.Rows(0).Item("CoPan")) & _
                                                                                                          IIf(dtComp.Rows(0).Item("CoPhone").ToString = "", "", " Phone No: " & dtComp.Rows(0).Item("CoPhone")), "")
                        Else
                            ' Without dttable there is no PrintCompAddr flag, so the address line
                            ' is always printed.
                            CType(.Body.Cell(1, 0), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = _
                                                           dtComp.Rows(0).Item("Address1") & dtComp.Rows(0).Item("Address2") & _
                                                             IIf(dtComp.Rows(0).Item("CoPan").ToString = "", "", "  Pan No : " & dtComp.Rows(0).Item("CoPan")) & _
                                                             IIf(dtComp.Rows(0).Item("CoPhone").ToString = "", "", " Phone No: " & dtComp.Rows(0).Item("CoPhone"))
                        End If
                        CType(.Body.Cell(2, 0), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = grdXced.ReportSettings.Title.ToUpper
                    End If

                    .Columns(0).StyleTableCell.TextAlignVert = C1.C1PrintDocument.AlignVertEnum.Top
                    ' Co_Alignment sets the alignment of the whole column. "RIGHT" or "LEFT" (any
                    ' case) pick that side, and any other value centers the text.
                    If dttable IsNot Nothing AndAlso dttable.Rows.Count > 0 Then
                        If dttable.Rows(0).Item("Co_Alignment").ToString.ToUpper = "RIGHT" Then
                            .Columns(0).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Right
                        ElseIf dttable.Rows(0).Item("Co_Alignment").ToString.ToUpper = "LEFT" Then
                            .Columns(0).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Left
                        Else
                            .Columns(0).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Center
                        End If


                        ' Row 1 always uses Tahoma 8 regular. Rows 0 and 2 take their fonts from
                        ' the Co_font and RepType_Font settings below.
                        .Body.Rows(1).StyleTableCell.Font = New Font("Tahoma", 8, FontStyle.Regular)

                        ' The second argument is both the dttable row the spec is read from and
                        ' the page-header row it styles. Co_font therefore comes from dttable row
                        ' 0, and RepType_Font from dttable row 2.
                        BodyHeaderStyle("Co_font", 0)
                        BodyHeaderStyle("RepType_Font", 2)
                    Else
                        .Columns(0).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Center
                        .Body.Rows(0).StyleTableCell.Font = New Font("Tahoma", 10, FontStyle.Bold)
                        .Body.Rows(1).StyleTableCell.Font = New Font("Tahoma", 8, FontStyle.Regular)
                        .Body.Rows(2).StyleTableCell.Font = New Font("Tahoma", 8, FontStyle.Regular)
                    End If


                End With

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Preview [RenderCompanyDetails]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Parses a font spec of the form "family;size;styles;color" from column cColumn of dttable row
    ''' nRows and applies it to the same row of the page-header table. Parts beyond the fourth are
    ''' ignored.
    ''' </summary>
    Private Sub BodyHeaderStyle(ByVal cColumn As String, ByVal nRows As Integer)
        Dim cfont As String
        Dim fSize As Integer
        Dim fStyle As FontStyle
        Dim oRep As C1.C1PrintDocument.RenderTable = RTble_PageHeader1
        With oRep
            ' For example, "Arial;12;Bold,Underline" yields Arial, size 12, and Bold + Underline
            ' (1 + 4 = 5).
            If dttable.Rows(nRows).Item(cColumn).ToString.Split(";").Length > 0 Then
                cfont = ""

                ' The part index decides meaning: 0 is the family, 1 is the size, 2 is the styles,
                ' and 3 is the color.
                For i As Integer = 0 To dttable.Rows(nRows).Item(cColumn).ToString.Split(";").Length - 1
                    If i = 0 Then
                        cfont = dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i)
                    ElseIf i = 1 Then

                        ' CInt throws on a non-numeric size. If the spec has no size part, fSize
                        ' stays 0, and the Font constructor at the end throws for a size of 0.
                        ' Either error reaches the catch in RenderCompanyDetails.
                        fSize = CInt(dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i))
                    ElseIf i = 2 Then
                        ' Comma-separated styles are combined. The first name sets fStyle, and
                        ' each later name adds its flag value. Unknown names are ignored.
                        If dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Contains(",") Then
                            For t As Int16 = 0 To dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Split(",").Length - 1
                                If t = 0 Then
                                    If dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Split(",")(t).ToUpper = "BOLD" Then
                                        fStyle = FontStyle.Bold
                                    ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Split(",")(t).ToUpper = "ITALIC" Then
                                        fStyle = FontStyle.Italic
                                    ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Split(",")(t).ToUpper = "REGULAR" Then
                                        fStyle = FontStyle.Regular
                                    ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Split(",")(t).ToUpper = "STRIKEOUT" Then
                                        fStyle = FontStyle.Strikeout
                                    ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Split(",")(t).ToUpper = "UNDERLINE" Then
                                        fStyle = FontStyle.Underline
                                    End If
                                Else
                                    If dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Split(",")(t).ToUpper = "BOLD" Then
                                        ' FontStyle values are bit flags (Bold 1, Italic 2,
                                        ' Underline 4, Strikeout 8), so adding a flag sets that
                                        ' bit. Adding Regular adds 0 and changes nothing.
                                        fStyle = fStyle + FontStyle.Bold
                                    ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Split(",")(t).ToUpper = "ITALIC" Then
                                        fStyle = fStyle + FontStyle.Italic
                                    ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Split(",")(t).ToUpper = "REGULAR" Then
                                        fStyle = fStyle + FontStyle.Regular
                                    ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Split(",")(t).ToUpper = "STRIKEOUT" Then
                                        fStyle = fStyle + FontStyle.Strikeout
                                    ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).Split(",")(t).ToUpper = "UNDERLINE" Then
                                        fStyle = fStyle + FontStyle.Underline
                                    End If
                                End If

                            Next
                        Else

                            If dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).ToUpper = "BOLD" Then
                                fStyle = FontStyle.Bold
                            ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).ToUpper = "ITALIC" Then
                                fStyle = FontStyle.Italic
                            ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).ToUpper = "REGULAR" Then
                                fStyle = FontStyle.Regular
                            ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).ToUpper = "STRIKEOUT" Then
                                fStyle = FontStyle.Strikeout
                            ElseIf dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i).ToUpper = "UNDERLINE" Then
                                fStyle = FontStyle.Underline
                            End If
                        End If
                    ElseIf i = 3 Then
                        ' Val reads the leading number, which is taken as a 32-bit ARGB value.
                        ' Non-numeric text gives 0.
                        .Body.Rows(nRows).StyleTableCell.TextColor = Color.FromArgb(CInt(Val(dttable.Rows(nRows).Item(cColumn).ToString.Split(";")(i))))
                    End If
                Next
                ' The font is built only after every part has been read, so the parts affect the
                ' result in any order within the loop.
                .Body.Rows(nRows).StyleTableCell.Font = New Font(cfont, fSize, fStyle)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds the group-header, column-header and details tables, then renders the whole document
    ''' between StartDoc and EndDoc. It runs from LoadMe and again from cdoc_GenerateDocument, which
    ''' clears the tables first.
    ''' </summary>
    Private Sub GenerateDoc()
        Dim cTableFont As String = ""
        Dim fSize As Int32
        Dim fStyle As FontStyle

        ' These hold table indices and are used as row and column positions. nRepCol counts only
        ' visible columns and is reset after each row.
        Dim nRepRow As Object = 0
        Dim nRepCol As Object = 0
        Dim nRepRow1 As Object = 0
        Dim nRepRow2 As Object = 0

        'Prepare Group Header
        With RTble_Group_Header

            .AutoWidth = False
            .StyleTableCell.BorderTableHorz.Empty = True
            .StyleTableCell.BorderTableVert.Empty = True
            .Style.Borders.AllEmpty = True
            ' The group header is one cell wide. RenderGroupHeader sets its text and width before
            ' each render.
            .Columns.Add()
            .Body.Rows.Add()

        End With

        'Prepare Details Headers
        With RTble_Details_Headers
            .AutoWidth = False
            .StyleTableCell.BorderTableHorz.Empty = True
            .StyleTableCell.BorderTableVert.Empty = True
            ' Unlike the other tables, the column-header table keeps its outer borders, so the
            ' header row appears boxed.
            .Style.Borders.AllEmpty = False
            .Body.StyleTableCell.Font = New Font("Tahoma", 8, FontStyle.Bold)
        End With

        'Prepare Details
        With RTble_Details

            .AutoWidth = False
            .StyleTableCell.BorderTableHorz.Empty = True
            .StyleTableCell.BorderTableVert.Empty = True
            .Style.Borders.AllEmpty = True
            .StyleTableCell.Font = New Font("Tahoma", 8, FontStyle.Regular)

            ' The Body_Font spec uses the same "family;size;styles;color" format that
            ' BodyHeaderStyle parses. Without dttable, the Tahoma 8 regular font set above stays
            ' in effect.
            If dttable IsNot Nothing Then
                If dttable.Rows(0).Item("Body_Font").ToString.Split(";").Length > 0 Then
                    cTableFont = ""
                    For i As Integer = 0 To dttable.Rows(0).Item("Body_Font").ToString.Split(";").Length - 1

                        If i = 0 Then
                            cTableFont = dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i)
                        ElseIf i = 1 Then

                            fSize = CInt(dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i))
                        ElseIf i = 2 Then
                            If dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Contains(",") Then
                                For t As Int16 = 0 To dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Split(",").Length - 1
                                    If t = 0 Then
                                        If dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Split(",")(t).ToUpper = "BOLD" Then
                                            fStyle = FontStyle.Bold
                                        ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Split(",")(t).ToUpper = "ITALIC" Then
                                            fStyle = FontStyle.Italic
                                        ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Split(",")(t).ToUpper = "REGULAR" Then
                                            fStyle = FontStyle.Regular
                                        ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Split(",")(t).ToUpper = "STRIKEOUT" Then
                                            fStyle = FontStyle.Strikeout
                                        ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Split(",")(t).ToUpper = "UNDERLINE" Then
                                            fStyle = FontStyle.Underline
                                        End If
                                    Else
                                        If dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Split(",")(t).ToUpper = "BOLD" Then
                                            fStyle = fStyle + FontStyle.Bold
                                        ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Split(",")(t).ToUpper = "ITALIC" Then
                                            fStyle = fStyle + FontStyle.Italic
                                        ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Split(",")(t).ToUpper = "REGULAR" Then
                                            fStyle = fStyle + FontStyle.Regular
                                        ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Split(",")(t).ToUpper = "STRIKEOUT" Then
                                            fStyle = fStyle + FontStyle.Strikeout
                                        ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).Split(",")(t).ToUpper = "UNDERLINE" Then
                                            fStyle = fStyle + FontStyle.Underline
                                        End If
                                    End If

                                Next
                            Else

                                If dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).ToUpper = "BOLD" Then
                                    fStyle = FontStyle.Bold
                                ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).ToUpper = "ITALIC" Then
                                    fStyle = FontStyle.Italic
                                ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).ToUpper = "REGULAR" Then
                                    fStyle = FontStyle.Regular
                                ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).ToUpper = "STRIKEOUT" Then
                                    fStyle = FontStyle.Strikeout
                                ElseIf dttable.Rows(0).Item("Body_Font").ToString.Split(";")(i).ToUpper = "UNDERLINE" Then
                                    fStyle = FontStyle.Underline
                                End If
                            End If
                        ElseIf i = 3 Then
                            ' The color part sets the text color of the whole details body. Val of
                            ' non-numeric text gives 0.
                            .Body.StyleTableCell.TextColor = Color.FromArgb(CInt(Val(dttable.Rows(0).Item("Body_font").ToString.Split(";")(i))))

                        End If

                    Next
                    .Body.StyleTableCell.Font = New Font(cTableFont, fSize, fStyle)
                Else
                    .Body.StyleTableCell.Font = New Font("Tahoma", 8, FontStyle.Regular)
                End If
            End If

            ' Adds one details column per visible grid column. Cell indexes below address only
            ' these columns.
            .Columns.AddSome(iTotCols)

        End With
        ' Every block rendered between StartDoc and EndDoc becomes part of the document. The
        ' column headers go first, then the data.
        cdoc.StartDoc()
        RendertDetailHeader()
        ' Grouped output handles two levels. Each top group gets a header, then either one header
        ' and row block per subgroup, or a single row block for itself.
        If OgrpName <> "" Then
            For i As Integer = 0 To grdXced.Groups.Count - 1

                RenderGroupHeader(grdXced.Groups(i).Title)
                If grdXced.Groups(i).Groups.Count > 0 Then
                    For i2 As Integer = 0 To grdXced.Groups(i).Groups.Count - 1
                        RenderGroupHeader(grdXced.Groups(i).Groups(i2).Title)
                        ' For subgroups, both the subgroup and parent group-by values must match,
                        ' so a row prints only under its own pair of groups.
                        RenderRowData(grdXced.Groups(i).Groups(i2).GroupByRowTitle, grdXced.Groups(i).Groups(i2).Title, grdXced.Groups(i).GroupByRowTitle, grdXced.Groups(i).Title)
                    Next
                Else
                    RenderRowData(grdXced.Groups(i).GroupByRowTitle, grdXced.Groups(i).Title)
                End If
            Next
        Else
            With RTble_Details

                ' Flat output: every grid data row goes into one details table, which is rendered
                ' as a single block after the loop.
                .Body.Rows.Clear()
                For iRows As Integer = 0 To grdXced.DataRows.Count - 1
                    nRepRow = .Body.Rows.Add
                    For iCols As Integer = 0 To grdXced.Columns.Count - 1
                        ' Hidden grid columns are skipped and nRepCol does not advance. For
                        ' example, grid columns A (shown), B (hidden), C (shown) fill print
                        ' columns 0 and 1.
                        If grdXced.Columns(iCols).Visible Then
                            ' The grid column width is used as the width in twips, which keeps the
                            ' details columns aligned with the header columns set the same way.
                            .Columns(nRepCol).WidthUnit(C1.C1PrintDocument.UnitTypeEnum.Twips) = grdXced.Columns(iCols).Width
                            Dim cCol As String = "STRING"
                            ' The cell's runtime type name chooses the formatting. A Nothing value
                            ' keeps "STRING" and falls to the plain-text case.
                            If Not IsNothing(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value) Then
                                cCol = CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value.GetType.Name.ToUpper
                            End If

                            ' Matching uses the first three letters of the upper-cased type name:
                            ' DECIMAL and DOUBLE give "DEC" and "DOU", INT16, INT32 and INT64 give
                            ' "INT", and DATETIME gives "DAT". Any other type prints its ToString
                            ' text.
                            Select Case Mid(cCol, 1, 3)
                                Case "DEC", "DOU"
                                    If CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value IsNot Nothing Then

                                        ' Floating values use OcompanyDecimals. A missing value
                                        ' prints as zero in the same format, and numbers are
                                        ' right-aligned.
                                        CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = Format(Val(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value), OcompanyDecimals)
                                        ' A bold grid cell marks a total row, which
                                        ' FormatTotalRows boxes. This applies to the whole print
                                        ' row, even if only one of its cells is bold.
                                        If CType(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols), Xceed.Grid.GridElement).Font.Bold Then
                                            FormatTotalRows(nRepRow, nRepCol)
                                        End If
                                    Else
                                        CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = Format(0, OcompanyDecimals)
                                    End If
                                    .Body.Cell(nRepRow, nRepCol).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Right

                                Case "INT"
                                    If CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value IsNot Nothing Then
                                        CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = Format(Val(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value), "0")
                                        If CType(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols), Xceed.Grid.GridElement).Font.Bold Then
                                            FormatTotalRows(nRepRow, nRepCol)
                                        End If
                                    Else
                                        CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = Format(0, "0")
                                    End If
                                    .Body.Cell(nRepRow, nRepCol).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Right
                                Case "DAT"
                                    If CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value IsNot Nothing Then
                                        ' The value is turned back into a date with Date.Parse and
                                        ' printed as day/month/year. A value Date.Parse cannot
                                        ' read throws.
                                        CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = Format(Date.Parse(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value), "dd/MM/yyyy")
                                        If CType(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols), Xceed.Grid.GridElement).Font.Bold Then
                                            FormatTotalRows(nRepRow, nRepCol)
                                        End If
                                    Else
                                        ' Empty dates and texts print as a single space rather
                                        ' than nothing.
                                        CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = " "
                                    End If
                                    .Body.Cell(nRepRow, nRepCol).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Left
                                Case Else

                                    If CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value IsNot Nothing Then
                                        CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value.ToString
                                        If CType(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols), Xceed.Grid.GridElement).Font.Bold Then
                                            FormatTotalRows(nRepRow, nRepCol)
                                        End If
                                    Else
                                        CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = " "
                                    End If
                                    .Body.Cell(nRepRow, nRepCol).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Left


                            End Select
                            ' Only visible columns advance the print column, so it stays in step
                            ' with the columns added from iTotCols.
                            nRepCol = nRepCol + 1

                        End If

                    Next
                    nRepCol = 0
                Next
                ' The whole flat table is rendered once, after all rows have been filled.
                cdoc.RenderBlock(RTble_Details)
            End With
        End If

        ' Closes the document. Blocks rendered after this call would not be part of it.
        cdoc.EndDoc()


    End Sub


    ''' <summary>
    ''' Renders one details block holding only the grid rows whose pFiledName cell text equals
    ''' pGroupName, ignoring case. When pGroupName1 is given, the pFiledName1 cell must also equal
    ''' it. Cell formatting matches GenerateDoc's flat branch.
    ''' </summary>
    Private Sub RenderRowData(ByVal pFiledName As String, ByVal pGroupName As String, Optional ByVal pFiledName1 As String = "", Optional ByVal pGroupName1 As String = "")
        Dim nRepRow As Integer = 0
        Dim nRepCol As Integer = 0
        Dim m_OKtoStart As Boolean = True

        Try
            With RTble_Details
                'Clearing the Old Data
                .Body.Rows.Clear()
                For iRows As Integer = 0 To grdXced.DataRows.Count - 1
                    ' A non-empty pGroupName1 switches to the two-level match used for subgroups.
                    If pGroupName1 <> "" Then

                        If CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(pFiledName).Value Is Nothing Then
                            m_OKtoStart = False
                        Else
                            ' Comparison is on upper-cased ToString text, so "north" and "NORTH"
                            ' match. A Nothing first-field value excludes the row.
                            m_OKtoStart = CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(pFiledName).Value.ToString.ToUpper = pGroupName.ToUpper AndAlso CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(pFiledName1).Value.ToString.ToUpper = pGroupName1.ToUpper
                        End If
                    Else
                        If CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(pFiledName).Value Is Nothing Then
                            m_OKtoStart = False
                        Else
                            m_OKtoStart = CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(pFiledName).Value.ToString.ToUpper = pGroupName.ToUpper
                        End If
                    End If
                    ' Non-matching rows add no print row, so the block contains only this group's
                    ' rows, in grid order.
                    If m_OKtoStart Then
                        nRepRow = .Body.Rows.Add
                        For iCols As Integer = 0 To grdXced.Columns.Count - 1
                            If grdXced.Columns(iCols).Visible Then
                                .Columns(nRepCol).WidthUnit(C1.C1PrintDocument.UnitTypeEnum.Twips) = grdXced.Columns(iCols).Width
                                Dim cCol As String = "STRING"
                                If Not IsNothing(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value) Then
                                    cCol = CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value.GetType.Name.ToUpper
                                End If

                                Select Case Mid(cCol, 1, 3)
                                    Case "DEC", "DOU"
                                        If CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value IsNot Nothing Then

                                            CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = Format(Val(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value), OcompanyDecimals)
                                            If CType(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols), Xceed.Grid.GridElement).Font.Bold Then
                                                FormatTotalRows(nRepRow, nRepCol)

                                            End If
                                        Else
                                            CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = Format(0, OcompanyDecimals)
                                        End If
                                        .Body.Cell(nRepRow, nRepCol).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Right

                                    Case "INT"
                                        If CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value IsNot Nothing Then
                                            CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = Format(Val(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value), "0")
                                            If CType(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols), Xceed.Grid.GridElement).Font.Bold Then
                                                FormatTotalRows(nRepRow, nRepCol)
                                            End If
                                        Else
                                            CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = Format(0, "0")
                                        End If
                                        .Body.Cell(nRepRow, nRepCol).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Right
                                    Case "DAT"
                                        If CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value IsNot Nothing Then
                                            CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = Format(Date.Parse(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value), "dd/MM/yyyy")
                                            If CType(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols), Xceed.Grid.GridElement).Font.Bold Then
                                                FormatTotalRows(nRepRow, nRepCol)
                                            End If
                                        Else
                                            CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = " "
                                        End If
                                        .Body.Cell(nRepRow, nRepCol).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Left
                                    Case Else

                                        If CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value IsNot Nothing Then
                                            CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols).Value.ToString
                                            If CType(CType(grdXced.DataRows.Item(iRows), Xceed.Grid.CellRow).Cells(iCols), Xceed.Grid.GridElement).Font.Bold Then
                                                FormatTotalRows(nRepRow, nRepCol)
                                            End If
                                        Else
                                            CType(.Body.Cell(nRepRow, nRepCol), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = " "
                                        End If
                                        .Body.Cell(nRepRow, nRepCol).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Left


                                End Select
                                nRepCol = nRepCol + 1

                            End If
                        Next
                        nRepCol = 0
                    End If
                Next
                ' Rendered once per group, immediately after that group's header in GenerateDoc.
                cdoc.RenderBlock(RTble_Details)
            End With
        Catch ex As Exception
            ' An error stops the current group and is shown in a message box. GenerateDoc then
            ' continues with the next group.
            MessageBox.Show(ex.Message & " - ")
        End Try

    End Sub

    ''' <summary>
    ''' Draws a black border of width 1 on all four sides of details row pRow and sets its font to
    ''' Tahoma 8 regular.
    ''' </summary>
    Private Sub FormatTotalRows(ByVal pRow As Integer, ByVal pCol As Integer)
        'Changing Style for Group Total Row's
        Dim NewStyle As New C1.C1PrintDocument.C1DocStyle(cdoc)

        NewStyle.Borders.Top = New C1.C1PrintDocument.LineDef(System.Drawing.Color.Black, 1)
        NewStyle.Borders.Bottom = New C1.C1PrintDocument.LineDef(System.Drawing.Color.Black, 1)
        NewStyle.Borders.Left = New C1.C1PrintDocument.LineDef(System.Drawing.Color.Black, 1)
        NewStyle.Borders.Right = New C1.C1PrintDocument.LineDef(System.Drawing.Color.Black, 1)
        ' The font is reset to regular here, so bold in the grid shows on paper as a boxed row
        ' rather than bold text.
        RTble_Details.Body.Rows(pRow).StyleTableCell.Font = New Font("Tahoma", 8, FontStyle.Regular)
        ' The style is assigned to the row, then the local style object is disposed once the
        ' assignment is done.
        RTble_Details.Body.Rows(pRow).Style = NewStyle
        NewStyle.Dispose()
    End Sub

    ''' <summary>
    ''' Renders the one-cell group header. A non-empty name also sets the cell text and adds a
    ''' level-1 outline entry. An empty name still renders the table with whatever text the cell
    ''' last held.
    ''' </summary>
    Private Sub RenderGroupHeader(ByVal pGroupName As String)
        'Prepare the Group Header and Render it
        If pGroupName <> "" Then
            With RTble_Group_Header

                CType(.Body.Cell(0, 0), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = pGroupName
                .Body.Cell(0, 0).StyleTableCell.Font = New Font("Tahoma", 8, FontStyle.Regular)
            End With

            ' The outline entry uses proper case, so "NORTH ZONE" appears as "North Zone" in the
            ' document outline.
            cdoc.AddOutlineEntry(1, StrConv(pGroupName, VbStrConv.ProperCase))
        End If
        ' iTotColWidth is set by RendertDetailHeader, so that method must run first. GenerateDoc
        ' calls it before any group header is rendered.
        RTble_Group_Header.Columns.Item(0).WidthUnit(C1.C1PrintDocument.UnitTypeEnum.Twips) = iTotColWidth
        cdoc.RenderBlock(RTble_Group_Header)

    End Sub
    ''' <summary>
    ''' Sum of the visible column widths in twips. It is shared by the page header, the group header
    ''' and the column-header table.
    ''' </summary>
    Dim iTotColWidth As Integer = 0
    ''' <summary>
    ''' Rebuilds the column-header row from the visible grid columns, totals their widths, installs
    ''' the page header, and renders the column headers once at the start of the document.
    ''' </summary>
    Private Sub RendertDetailHeader()
        Dim nDetHead As Integer = 0

        iTotColWidth = 0
        With RTble_Details_Headers
            .Columns.Clear()
            .Body.Rows.Clear()
            .Body.Rows.Add()

            ' Each visible column adds one header column. The loop adds to iTotColWidth, which was
            ' reset to 0 at the start.
            For Col As Integer = 0 To grdXced.Columns.Count - 1
                If grdXced.Columns(Col).Visible Then
                    nDetHead = .Columns.Add()

                    .Columns(nDetHead).WidthUnit(C1.C1PrintDocument.UnitTypeEnum.Twips) = grdXced.Columns(Col).Width
                    iTotColWidth += .Columns(nDetHead).WidthUnit(C1.C1PrintDocument.UnitTypeEnum.Twips)
                    .Columns(nDetHead).StyleTableCell.TextAlignVert = C1.C1PrintDocument.AlignVertEnum.Center
                    'Checking the for The DataType
                    Select Case Mid(grdXced.Columns(Col).DataType.Name, 1, 3).ToUpper
                        ' Numeric column types are right-aligned, matching how GenerateDoc aligns
                        ' numeric cells.
                        Case "DEC", "DOU", "INT"
                            .Body.Cell(0, nDetHead).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Right
                        Case Else
                            .Body.Cell(0, nDetHead).StyleTableCell.TextAlignHorz = C1.C1PrintDocument.AlignHorzEnum.Left
                    End Select

                    ' The header text is the column's FieldName in proper case, so "ITEM NAME"
                    ' prints as "Item Name".
                    CType(.Body.Cell(0, nDetHead), C1.C1PrintDocument.DocumentElementWithRO).RenderText.Text = StrConv(grdXced.Columns(Col).FieldName, VbStrConv.ProperCase)

                End If
            Next
        End With

        If cdoc.PrintableAreaSize.WidthUnit(C1.C1PrintDocument.UnitTypeEnum.Twips) > iTotColWidth Then
        End If


        ' The page header spans exactly the visible columns' total width, replacing the
        ' printable-area width set earlier.
        RTble_PageHeader1.Columns(0).WidthUnit(C1.C1PrintDocument.UnitTypeEnum.Twips) = iTotColWidth


        ' Makes the company table the document's page header. It depends on RenderCompanyDetails
        ' having filled it in LoadMe.
        CType(cdoc.PageHeader, C1.C1PrintDocument.DocumentElementWithRO).RenderObject = RTble_PageHeader1
        ' This renders the column headers on the first page. cdoc_NewPageStarted repeats them on
        ' later pages.
        cdoc.RenderBlock(RTble_Details_Headers)
        cdoc.PageHeader.HeightUnit(C1.C1PrintDocument.UnitTypeEnum.Twips) = 70
    End Sub

    ''' <summary>
    ''' Counts the visible grid columns into iTotCols. It must run before GenerateDoc, which sizes
    ''' the details table from this count.
    ''' </summary>
    Private Sub PrepareLoading()
        Try

            iTotCols = 0

            'Checking only visible 
            For col As Integer = 0 To grdXced.Columns.Count - 1
                If grdXced.Columns(col).Visible Then
                    iTotCols += 1
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - PrepareLoading", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' On document regeneration, all three rebuilt tables are emptied first, so the columns and
    ''' rows GenerateDoc adds are not stacked on top of the previous pass.
    ''' </summary>
    Private Sub cdoc_GenerateDocument(ByVal sender As C1.C1PrintDocument.C1PrintDocument, ByVal e As C1.C1PrintDocument.GenerateEventArgs) Handles cdoc.GenerateDocument
        RTble_Details_Headers.Columns.Clear()
        RTble_Group_Header.Columns.Clear()
        RTble_Details.Columns.Clear()
        With RTble_Details_Headers
            .Body.Rows.Clear()
        End With
        With RTble_Group_Header
            .Body.Rows.Clear()
        End With
        With RTble_Details
            .Body.Rows.Clear()
        End With
        ' The page-header table is not cleared here. It keeps the content RenderCompanyDetails set
        ' in LoadMe.
        GenerateDoc()
    End Sub


    ''' <summary>
    ''' Repeats the column-header table at the top of each new page so that continued data stays
    ''' labelled.
    ''' </summary>
    Private Sub cdoc_NewPageStarted(ByVal sender As C1.C1PrintDocument.C1PrintDocument, _
                                      ByVal e As C1.C1PrintDocument.NewPageStartedEventArgs) _
                               Handles cdoc.NewPageStarted

        ' The check runs only when CurrentPage is above zero. The first page already gets its
        ' headers from RendertDetailHeader.
        If sender.CurrentPage > 0 Then
            cdoc.RenderBlock(RTble_Details_Headers)
        End If

    End Sub
End Class
