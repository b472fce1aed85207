Imports DevExpress.XtraReports.UI

''' <summary>
''' The built-in layout of the report classes whose designer files did not come down with the
''' parts: a report header with the company, title and period, a row of captions on each page, one
''' detail row with a cell for each field, and the sums of the total fields under each group and at
''' the end of the report. A layout file chosen in the report's window replaces it (LoadLayout).
''' </summary>
Public Module ReportBands

    ''' <summary>The company columns that GetCompanyXReportHeader adds to the rows of a report.</summary>
    Private ReadOnly CompanyColumns As String() = {"GROUPNAME", "CIN", "BNK_DETAIL1", "BNK_DETAIL2", "OWNER_MOB", "CA_MOB"}

    ''' <summary>
    ''' Lays the bands out over the table pDataMember. pHeader: the lines above the captions, each a
    ''' field of the rows ("FIELD" or "FIELD|BOOK {0:0.00}") or, in quotes ('TRIAL BALANCE'), a text of
    ''' its own; pFields: each field as "FIELD" or "FIELD|format" ("0.00", "dd/MM/yyyy"), or
    ''' "FIELD|format|CAPTION"; pTotals: the fields summed; pGroup: a field whose value heads each group
    ''' of rows (the rows are sorted by it, keeping their order within a group); pBalance: a name and the
    ''' fields ("FIELD|format") of a balance that every row carries, shown once under the columns at the end.
    ''' </summary>
    Public Sub AddBands(ByVal pReport As XtraReport, ByVal pDataMember As String, ByVal pHeader As String(), ByVal pFields As String(),
                        Optional ByVal pTotals As String() = Nothing, Optional ByVal pGroup As String = "", Optional ByVal pBalance As String() = Nothing)
        Dim fields As String()() = pFields.Select(Function(f) f.Split("|"c)).ToArray()
        Dim totals As String() = If(pTotals, New String() {})
        pReport.DataMember = pDataMember
        pReport.Font = New Font("Tahoma", 8.0!)
        pReport.Landscape = fields.Length > 8
        Dim width As Single = If(pReport.Landscape, Math.Max(pReport.PageWidth, pReport.PageHeight), Math.Min(pReport.PageWidth, pReport.PageHeight)) - pReport.Margins.Left - pReport.Margins.Right

        Dim header As New ReportHeaderBand() With {.Name = "ReportHeader", .HeightF = 20 * pHeader.Length + 5}
        For i As Integer = 0 To pHeader.Length - 1
            header.Controls.Add(LineLabel("XrHeader" & i, pDataMember, pHeader(i), 20 * i, width, If(i = 0, 11.0!, 9.0!)))
        Next

        Dim pageHeader As New PageHeaderBand() With {.Name = "PageHeader", .HeightF = 20}
        pageHeader.Controls.Add(RowTable("XrCaptions", width, fields.Select(Function(f) New XRTableCell() With {.Text = If(f.Length > 2, f(2), f(0).Trim("_"c).Replace("_", " ")), .Weight = CellWeight(f)})))
        pageHeader.Controls(0).Font = New Font("Tahoma", 8.0!, FontStyle.Bold)

        Dim detail As New DetailBand() With {.Name = "Detail", .HeightF = 20}
        detail.Controls.Add(RowTable("XrDetail", width, fields.Select(Function(f) BoundCell(pDataMember, f, SummaryRunning.None))))

        Dim bands As New List(Of Band) From {header, pageHeader, detail}
        If pGroup.Length > 0 Then
            Dim groupHeader As New GroupHeaderBand() With {.Name = "GroupHeader1", .HeightF = 20}
            groupHeader.GroupFields.Add(New GroupField(pGroup, XRColumnSortOrder.Ascending))
            groupHeader.Controls.Add(New XRLabel() With {.Name = "XrGroup", .SizeF = New SizeF(width, 20), .Font = New Font("Tahoma", 8.0!, FontStyle.Bold)})
            groupHeader.Controls(0).DataBindings.Add(New XRBinding("Text", Nothing, pDataMember & "." & pGroup))
            bands.Add(groupHeader)
            If totals.Length > 0 Then bands.Add(TotalBand(New GroupFooterBand() With {.Name = "GroupFooter1"}, "XrGroupTotals", pDataMember, width, fields, totals, SummaryRunning.Group))
        End If
        If totals.Length > 0 Then bands.Add(TotalBand(New ReportFooterBand() With {.Name = "ReportFooter"}, "XrTotals", pDataMember, width, fields, totals, SummaryRunning.Report))
        If pBalance IsNot Nothing Then bands.Add(TotalBand(New ReportFooterBand() With {.Name = "ReportFooter"}, "XrBalance", pDataMember, width, pBalance.Select(Function(f) f.Split("|"c)).ToArray(),
                                                           pBalance.Skip(1).Select(Function(f) f.Split("|"c)(0)).ToArray(), SummaryRunning.None, pBalance(0)))
        pReport.Bands.AddRange(bands.ToArray())
    End Sub

    ''' <summary>
    ''' The two-sided layout of a final account (trading account, profit and loss account, balance
    ''' sheet) over the tables Finalize Accounts hands over: the company and the account's title and
    ''' period from the row of HEADER (coname, pPrefix_TITLE, pPrefix_PERIOD), the rows of the tables
    ''' pLeft and pRight side by side (each a group, account and amount), and under them the two
    ''' totals of HEADER (pPrefix_DR_TOTAL, pPrefix_CR_TOTAL).
    ''' </summary>
    Public Sub AddTwoSidedBands(ByVal pReport As XtraReport, ByVal pPrefix As String, ByVal pLeft As String, ByVal pRight As String)
        pReport.DataMember = "HEADER"
        pReport.Font = New Font("Tahoma", 8.0!)
        Dim width As Single = Math.Min(pReport.PageWidth, pReport.PageHeight) - pReport.Margins.Left - pReport.Margins.Right
        Dim header As New ReportHeaderBand() With {.Name = "ReportHeader", .HeightF = 85}
        header.Controls.Add(LineLabel("XrHeader0", "HEADER", "coname", 0, width, 11.0!))
        header.Controls.Add(LineLabel("XrHeader1", "HEADER", pPrefix & "_TITLE", 20, width, 9.0!))
        header.Controls.Add(LineLabel("XrHeader2", "HEADER", pPrefix & "_PERIOD", 40, width, 9.0!))
        Dim captions As XRTable = RowTable("XrCaptions", width, {pLeft, pRight}.SelectMany(Function(t) {New XRTableCell() With {.Text = t, .Weight = 3.2}, New XRTableCell() With {.Text = "AMOUNT", .Weight = 1.0}}))
        captions.LocationFloat = New DevExpress.Utils.PointFloat(0, 62)
        captions.Font = New Font("Tahoma", 8.0!, FontStyle.Bold)
        header.Controls.Add(captions)

        ' Each side is a subreport over its own table of the report's DataSet.
        Dim detail As New DetailBand() With {.Name = "Detail", .HeightF = 20}
        For Each side As String In {pLeft, pRight}
            Dim part As New XtraReport() With {.DataMember = side, .Font = pReport.Font}
            Dim rows As New DetailBand() With {.Name = "Detail", .HeightF = 20}
            rows.Controls.Add(RowTable("Xr" & side, width / 2, {"ACGROUP", "ACCOUNT", "AMOUNT|0.00"}.Select(Function(f) BoundCell(side, f.Split("|"c), SummaryRunning.None))))
            part.Bands.Add(rows)
            Dim subreport As New XRSubreport() With {.Name = "XrSub" & side, .ReportSource = part, .SizeF = New SizeF(width / 2, 20),
                                                     .LocationFloat = New DevExpress.Utils.PointFloat(If(side = pLeft, 0, width / 2), 0)}
            AddHandler subreport.BeforePrint, Sub(sender, e) part.DataSource = pReport.DataSource
            detail.Controls.Add(subreport)
        Next

        Dim footer As New ReportFooterBand() With {.Name = "ReportFooter", .HeightF = 20}
        footer.Controls.Add(RowTable("XrTotals", width, {pPrefix & "_DR_TOTAL", pPrefix & "_CR_TOTAL"}.SelectMany(Function(f) {New XRTableCell() With {.Text = "TOTAL", .Weight = 3.2},
                                                                                                                           BoundCell("HEADER", {f, "0.00"}, SummaryRunning.None)})))
        footer.Controls(0).Font = New Font("Tahoma", 8.0!, FontStyle.Bold)
        pReport.Bands.AddRange(New Band() {header, detail, footer})
    End Sub

    ''' <summary>
    ''' The same layout over the columns of a table the report is given: the company, title and
    ''' period columns of the rows (CO_NAME, CO_ADD_JOINED, REP_TITLE, REP_PERIOD...) head it with
    ''' the lines given (texts, or fields of the rows as in pHeader above), and pFields (Nothing:
    ''' every other column; "_*": the columns starting with "_") get a cell each, numbers with two
    ''' decimals and dates day first; pTotals Nothing sums the numbers among them.
    ''' </summary>
    Public Sub AddBands(ByVal pReport As XtraReport, ByVal pData As DataTable, ByVal pLines As String(), Optional ByVal pFields As String() = Nothing,
                        Optional ByVal pTotals As String() = Nothing, Optional ByVal pGroup As String = "")
        Dim header As List(Of String) = {"CO_NAME", "CO_ADD_JOINED", "REP_TITLE", "REPO_TITLE", "REP_PERIOD", "REPO_PERIOD", "PERIOD"}.Where(Function(c) pData.Columns.Contains(c)).ToList()
        header.AddRange(pLines.Where(Function(l) Not String.IsNullOrEmpty(l) AndAlso l.Trim.Length > 0).Select(Function(l) If(pData.Columns.Contains(l.Split("|"c)(0)), l, "'" & l.Trim & "'")))
        Dim names As IEnumerable(Of String) = If(pFields, pData.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).Where(
            Function(n) Not (n.StartsWith("CO_", StringComparison.OrdinalIgnoreCase) OrElse CompanyColumns.Contains(n.ToUpper) OrElse header.Contains(n) OrElse n = pGroup)))
        Dim fields As New List(Of String)
        Dim numbers As New List(Of String)
        names = names.SelectMany(Function(n) If(n.EndsWith("*"), pData.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).Where(Function(c) c.StartsWith(n.TrimEnd("*"c))), {n}))
        For Each name As String In names.Where(Function(n) pData.Columns.Contains(n))
            Dim type As Type = pData.Columns(name).DataType
            If type Is GetType(Date) Then
                fields.Add(name & "|dd/MM/yyyy")
            ElseIf type Is GetType(Decimal) OrElse type Is GetType(Double) OrElse type Is GetType(Single) Then
                fields.Add(name & "|0.00")
                numbers.Add(name)
            Else
                fields.Add(name)
            End If
        Next
        AddBands(pReport, pData.TableName, header.ToArray(), fields.ToArray(), If(pTotals, numbers.ToArray()), pGroup)
    End Sub

    ''' <summary>
    ''' The layout of a voucher print (082 frmPreview) over its table pData, in the bands of a
    ''' report class that keeps named controls of its own there (the caption xInvType and barcode
    ''' xBarCode in its report header, the add/less subreport XrSubreport1 and the amount in words
    ''' xRupees in its report footer): on top the header's own controls, then the lines pHeader and
    ''' the captions of the columns; a detail row per line with pFields (as in AddBands; "_*" or
    ''' "TAKANO_##" stand for the columns whose names fit them); then the sums of pTotals, the
    ''' footer's subreports, the lines pFooter and the footer's other controls, one below the other.
    ''' Lines and fields that pData lacks are left out.
    ''' </summary>
    Public Sub AddVoucherBands(ByVal pReport As XtraReport, ByVal pData As DataTable, ByVal pHeader As String(), ByVal pFields As String(),
                               Optional ByVal pTotals As String() = Nothing, Optional ByVal pFooter As String() = Nothing)
        Dim has As Func(Of String, Boolean) = Function(l) If(l.StartsWith("'"), l.Trim("'"c).Trim.Length > 0, pData.Columns.Contains(l.Split("|"c)(0)))
        Dim expand As Func(Of String, IEnumerable(Of String)) = Function(f) If(f.Split("|"c)(0).IndexOfAny({"*"c, "#"c}) >= 0, pData.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).Where(
            Function(c) c Like f.Split("|"c)(0)).Select(Function(c) c & f.Substring(f.Split("|"c)(0).Length)), {f})
        Dim own As List(Of XRControl) = pReport.Bands.OfType(Of ReportHeaderBand).SelectMany(Function(b) b.Controls.Cast(Of XRControl)).ToList()
        Dim ownFooter As List(Of XRControl) = pReport.Bands.OfType(Of ReportFooterBand).SelectMany(Function(b) b.Controls.Cast(Of XRControl)).ToList()
        pReport.Bands.Clear()
        AddBands(pReport, pData.TableName, pHeader.Where(has).ToArray(), pFields.SelectMany(expand).Where(has).ToArray(), If(pTotals, New String() {}).SelectMany(expand).Where(has).ToArray())
        Dim header As Band = pReport.Bands.OfType(Of ReportHeaderBand).First()
        Dim captions As Band = pReport.Bands.OfType(Of PageHeaderBand).First()
        Dim width As Single = captions.Controls(0).WidthF
        For Each c As XRControl In own
            c.Font = New Font("Tahoma", 9.0!, FontStyle.Bold)
            c.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Next
        Stack(header, own.Concat(header.Controls).Concat(captions.Controls).ToList(), width)
        pReport.Bands.Remove(captions)
        Dim footer As Band = pReport.Bands.OfType(Of ReportFooterBand).FirstOrDefault()
        If footer Is Nothing Then
            footer = New ReportFooterBand() With {.Name = "ReportFooter"}
            pReport.Bands.Add(footer)
        End If
        ' The sums and subreports go in a footer band of their own, printed before the report footer,
        ' as a subreport grows its band but moves no control below it.
        Dim sums As New GroupFooterBand() With {.Name = "GroupFooter1"}
        Stack(sums, footer.Controls.Concat(ownFooter.Where(Function(c) TypeOf c Is XRSubreport)).ToList(), width)
        If sums.Controls.Count > 0 Then pReport.Bands.Add(sums)
        Dim lines As IEnumerable(Of XRControl) = If(pFooter, New String() {}).Where(has).Select(Function(l, i) CType(LineLabel("XrFooter" & i, pData.TableName, l, 0, width, 9.0!), XRControl))
        Stack(footer, lines.Concat(ownFooter.Where(Function(c) Not TypeOf c Is XRSubreport)).ToList(), width)
    End Sub

    ''' <summary>Puts the controls one below the other across the band.</summary>
    Private Sub Stack(ByVal pBand As Band, ByVal pControls As List(Of XRControl), ByVal pWidth As Single)
        pBand.Controls.Clear()
        Dim y As Single = 0
        For Each c As XRControl In pControls
            c.LocationFloat = New DevExpress.Utils.PointFloat(0, y)
            c.SizeF = New SizeF(pWidth, 20)
            pBand.Controls.Add(c)
            y += 20
        Next
        pBand.HeightF = y + 5
    End Sub

    ''' <summary>A line of the header or footer: a field of the rows ("FIELD" or "FIELD|format") or a text in quotes.</summary>
    Private Function LineLabel(ByVal pName As String, ByVal pDataMember As String, ByVal pLine As String, ByVal pTop As Single, ByVal pWidth As Single, ByVal pSize As Single) As XRLabel
        Dim lbl As New XRLabel() With {.Name = pName, .LocationFloat = New DevExpress.Utils.PointFloat(0, pTop), .SizeF = New SizeF(pWidth, 20),
                                       .TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter, .Font = New Font("Tahoma", pSize, FontStyle.Bold)}
        If pLine.StartsWith("'") Then
            lbl.Text = pLine.Trim("'"c)
        Else
            lbl.DataBindings.Add(New XRBinding("Text", Nothing, pDataMember & "." & pLine.Split("|"c)(0), If(pLine.Contains("|"), pLine.Split("|"c)(1), "")))
        End If
        Return lbl
    End Function

    Private Function BoundCell(ByVal pDataMember As String, ByVal pField As String(), ByVal pRunning As SummaryRunning) As XRTableCell
        Dim cell As New XRTableCell() With {.Weight = CellWeight(pField)}
        Dim format As String = If(pField.Length > 1, "{0:" & pField(1) & "}", "")
        cell.DataBindings.Add(New XRBinding("Text", Nothing, pDataMember & "." & pField(0), format))
        If pRunning <> SummaryRunning.None Then cell.Summary = New XRSummary(pRunning, SummaryFunc.Sum, If(format.Length > 0, format, "{0:0.00}"))
        If format.Contains("0.00") OrElse pRunning <> SummaryRunning.None Then cell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Return cell
    End Function

    ''' <summary>A footer band with pCaption and the sums of the total fields under their columns (SummaryRunning.None: the last row's values).</summary>
    Private Function TotalBand(ByVal pBand As Band, ByVal pName As String, ByVal pDataMember As String, ByVal pWidth As Single, ByVal pFields As String()(),
                               ByVal pTotals As String(), ByVal pRunning As SummaryRunning, Optional ByVal pCaption As String = "TOTAL") As Band
        pBand.HeightF = 20
        pBand.Controls.Add(RowTable(pName, pWidth, pFields.Select(Function(f, i) If(pTotals.Contains(f(0)), BoundCell(pDataMember, f, pRunning),
                                                                                      New XRTableCell() With {.Text = If(i = 0, pCaption, ""), .Weight = CellWeight(f)}))))
        pBand.Controls(0).Font = New Font("Tahoma", 8.0!, FontStyle.Bold)
        Return pBand
    End Function

    ''' <summary>Texts get wider cells than dates, and dates than amounts (the fields with a format).</summary>
    Private Function CellWeight(ByVal pField As String()) As Double
        Return If(pField.Length = 1, 1.6, If(pField(1).Contains("yyyy"), 1.3, 1.0))
    End Function

    Private Function RowTable(ByVal pName As String, ByVal pWidth As Single, ByVal pCells As IEnumerable(Of XRTableCell)) As XRTable
        Dim table As New XRTable() With {.Name = pName, .SizeF = New SizeF(pWidth, 20), .Borders = DevExpress.XtraPrinting.BorderSide.All,
                                         .Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)}
        Dim row As New XRTableRow() With {.Name = pName & "Row"}
        Dim n As Integer = 0
        For Each cell As XRTableCell In pCells
            cell.Name = pName & "Cell" & n
            row.Cells.Add(cell)
            n += 1
        Next
        table.Rows.Add(row)
        Return table
    End Function

End Module
