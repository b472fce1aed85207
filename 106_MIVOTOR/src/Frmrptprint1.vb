' Prints a tabular report from the DataTable oDosPrint, either as fixed-width text lines through
' DosPrint or through a grid report dialog. On load, each data column's name is split into name,
' width, type and a fourth part. These are merged with any saved ReportSetting row and shown as
' one row of DGVReport, where the user sets visibility, title, width and order. On OK the settings
' are saved. PrintReportHeader, PrintReportData and GroupTotal then walk DGVReport in its sorted
' order to build each text line, sharing nPrintPageCtr to decide page breaks and RptPrintLine to
' draw rules as wide as the header.
Imports MIVOTOR.Class1
Imports Xceed.Grid
Imports System.Math

Public Class FrmRptPrint1 : Inherits ParamDlg
    ''' <summary>
    ''' When set, lines are written in mode "S" instead of "N" or "B"; it is copied from the
    ''' oCondense checkbox just before printing.
    ''' </summary>
    Public lCondensePrint As Boolean = False
    Public oPrint As DosPrint
    Public oDosPrint As DataTable = New DataTable()
    Public oGrid As SLGrid
    Public aReportData As String()()
    ''' <summary>
    ''' Lines written on the current page; it is incremented beside each write and compared with 60
    ''' in PrintReportData to eject the page.
    ''' </summary>
    Private nPrintPageCtr As Integer = 1
    Public cRptCaption As String
    Public cRptCaption2 As String = ""
    Public cRptParamFrmName As String = ""
    ''' <summary>
    ''' Sum of the widths of visible columns, kept by Load and CellValueChanged for the width label
    ''' and the 90-character check; separators are not counted here.
    ''' </summary>
    Private nTotColWid As Integer
    Public oXceedGrid As GridControl = New GridControl()
    ''' <summary>
    ''' Highest sequence number handed out so far, so a clashing row can be moved to a fresh number
    ''' in CellValueChanged.
    ''' </summary>
    Private Nos As Integer = 0

    Private Sub FrmRptPrint_ReportOK() Handles MyBase.ReportOK
        If rbDOS.Checked Then
            ' Saving first means the print uses and stores the same choices; the silent save also
            ' hides the form.
            SaveSettings(True)
            Me.lCondensePrint = Me.oCondense.Checked
            If nTotColWid > 90 Then
                If MsgBox("Report printing width exceeds than 90 " + vbCrLf + _
                    " Do you still want to Print ?", MessageBoxButtons.YesNo, "GARRETRA", MessageBoxIcon.Asterisk) = MsgBoxResult.No Then Exit Sub
            End If
            ' A fresh DosPrint per run, so header, data and the final eject go to one job that
            ' Print then sends.
            oPrint = New DosPrint()
            PrintReportHeader()
            PrintReportData()
            oPrint.PageEject(0)
            oPrint.Print(True)
        Else
            ' The grid path ignores DGVReport's choices and hands oXceedGrid to the library's
            ' report form, titled with both caption lines.
            oXceedGrid.ReportSettings.Title = cRptCaption + cRptCaption2
            Using frm As Xceed.Grid.Reporting.GenerateReportForm = New Xceed.Grid.Reporting.GenerateReportForm(oXceedGrid)
                frm.ShowDialog(Me)
            End Using
        End If
        Me.Close()
        MsgBox("Report Printing Completed....", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)

    End Sub
    Public Sub PrintReportHeader()
        Dim nCtr As Integer
        Dim cFieldName, cCaption, cDataType As String
        Dim cPrnRow As String
        Dim nWidth As Integer
        Dim nTotColWid As Integer
        oPrint.PageLen(12)
        Me.PrintCompanyHeader()
        nPrintPageCtr += 1 : oPrint.WriteLine(Me.cRptCaption, "BC")
        nPrintPageCtr += 1 : oPrint.WriteLine(Me.cRptCaption2, "BC")
        nPrintPageCtr += 1 : oPrint.WriteLine("", "N")
        cPrnRow = "" : nTotColWid = 0
        ' Column 6 holds Chr(64 + sequence number), so sorting on it orders the columns by their
        ' sequence number; data lines sort the same way so captions sit over their values.
        DGVReport.Sort(DGVReport.Columns("colChra"), System.ComponentModel.ListSortDirection.Ascending)
        For nCtr = 0 To DGVReport.Rows.Count - 1
            ' Column 0 is the visibility checkbox, column 2 the title, column 3 the width and
            ' column 4 the type letter.
            If DGVReport.Item(0, nCtr).Value Then ' Visible Field
                cCaption = DGVReport.Item(2, nCtr).Value
                cDataType = DGVReport.Item(4, nCtr).Value
                nWidth = Convert.ToInt32(CDec(DGVReport.Item(3, nCtr).Value))
                If cDataType = "S" Or cDataType = "D" Then
                    ' Text and date captions are padded right and get a leading space except in
                    ' the first grid row; other types are right-aligned in width+1, the extra
                    ' place acting as the separator. Example: "Qty" at width 5 becomes "  Qty".
                    cPrnRow = cPrnRow + IIf(nCtr > 0, " ", "") + Padr(cCaption, nWidth)
                    nTotColWid += nWidth + IIf(nCtr > 0, 1, 0)
                Else
                    cPrnRow = cPrnRow + Padl(cCaption, nWidth + 1)
                    nTotColWid += (nWidth + 1)
                End If
            End If
        Next
        ' The caption row is framed by "=" rules whose length RptPrintLine derives from the same
        ' widths.
        nPrintPageCtr += 1 : Me.RptPrintLine("=")
        nPrintPageCtr += 1 : oPrint.WriteLine(cPrnRow, IIf(Me.lCondensePrint, "S", "N"))
        nPrintPageCtr += 1 : Me.RptPrintLine("=")
    End Sub
    Public Sub PrintReportData()
        Dim nRowCtr As Integer
        Dim nColCtr As Integer
        Dim nPrnCol As Integer
        Dim cTmpAutoWord As String = ""
        Dim cPrnRow As String
        ' Row loop upper bound below is Rows.Count - 2, so the last DataTable row is never reached
        ' by it.
        Dim cLastNdx As String = oDosPrint.Rows.Count - 1
        Dim cCaption As String = ""
        Dim nGroupSpos As Integer = 0
        Dim nNdx As Integer
        Dim nDecDigts As Integer = 0
        Me.DGVReport.Sort(DGVReport.Columns("colChra"), System.ComponentModel.ListSortDirection.Ascending)
        ' One entry per grid row, each later a 3-element array: accumulated value, divisor,
        ' decimal digits, read back by GroupTotal.
        Dim aTotal(DGVReport.Rows.Count)() As Double

        For nRowCtr = 0 To Me.oDosPrint.Rows.Count - 2
            Me.nPrintPageCtr += 1

            cTmpAutoWord = ""
            ' A non-blank Autoword value marks the row as a group start: a blank line and the
            ' heading are printed and every column's totals restart at zero.
            If (oDosPrint.Columns.Contains("Autoword")) Then
                cTmpAutoWord = IIf(IsDBNull(Me.oDosPrint.Rows(nRowCtr).Item("Autoword")), "", Me.oDosPrint.Rows(nRowCtr).Item("Autoword"))
                If (Alltrim(cTmpAutoWord) <> "") Then
                    nPrintPageCtr += 1 : oPrint.PrintLine("", 80, "N")
                    oPrint.WriteLine(cTmpAutoWord, IIf(Me.lCondensePrint, "S", "B"))
                    ' Clearing it lets the data columns of the same row print below the heading.
                    nPrintPageCtr += 1 : cTmpAutoWord = ""

                    If (Not (aTotal) Is Nothing) Then
                        For nNdx = 0 To (DGVReport.Rows.Count - 1)
                            aTotal(nNdx) = New Double(2) {}
                        Next nNdx
                    End If

                End If
            End If
            If (Alltrim(cTmpAutoWord) = "") Then
                For nColCtr = 0 To Me.DGVReport.Rows.Count - 1
                    ' Rows before the first group heading still need their arrays, so they are
                    ' created here on first use.
                    If aTotal(nColCtr) Is Nothing Then aTotal(nColCtr) = New Double(2) {}
                    If Me.DGVReport.Item(0, nColCtr).Value Then
                        ' Rebuilds the original DataTable column name from the grid values, e.g.
                        ' name Amount, original width 12, type N and fourth part 1 give
                        ' "Amount_120_N_1"; if the saved original width differs from the name,
                        ' IndexOf gives -1 and the column is left out of the line.
                        Dim oFld As Object = DGVReport.Item(1, nColCtr).Value & "_"

                        Dim nWid As Integer = (DGVReport.Item(7, nColCtr).Value * 10)
                        cCaption = oFld & nWid.ToString & "_" & DGVReport.Item(4, nColCtr).Value & "_" & DGVReport.Item(8, nColCtr).Value
                        nPrnCol = Me.oDosPrint.Columns.IndexOf(cCaption)
                        If (nPrnCol >= 0) Then
                            If (DGVReport.Item(4, nColCtr).Value = "N") Then
                                ' Inline Grouping for Numeric data only
                                nDecDigts = 0
                                ' Decimal places are counted from the text form of the value, e.g.
                                ' "15.50" gives 2; they are kept for the total's format.
                                If oDosPrint.Rows(nRowCtr).Item(nPrnCol).ToString.Split(New Char() {"."c}).Length > 1 Then
                                    nDecDigts = oDosPrint.Rows(nRowCtr).Item(nPrnCol).ToString.Split(New Char() {"."c})(1).Length
                                End If
                                ' Numeric values get a leading space and are right-aligned to the
                                ' column width, matching the width+1 caption slot.
                                cTmpAutoWord = cTmpAutoWord + " " + Padl(IIf(oDosPrint.Rows(nRowCtr).Item(nPrnCol) Is System.DBNull.Value, "", oDosPrint.Rows(nRowCtr).Item(nPrnCol)), DGVReport.Item(3, nColCtr).Value)
                                If (Val(DGVReport.Item("colSummary", nColCtr).Value) > 0) Then
                                    If Val(DGVReport.Item("colSummary", nColCtr).Value) = 1 Then '/// Sum
                                        ' For Sum the divisor stays 1, so GroupTotal prints the
                                        ' plain total; for Average the divisor counts rows, e.g.
                                        ' 10.5 and 20.25 give 30.75 / 2.
                                        aTotal(nColCtr)(0) += Val(IIf(oDosPrint.Rows(nRowCtr).Item(nPrnCol) Is DBNull.Value, 0, oDosPrint.Rows(nRowCtr).Item(nPrnCol)))
                                        aTotal(nColCtr)(1) = 1
                                        aTotal(nColCtr)(2) = nDecDigts
                                    ElseIf Val(DGVReport.Item("colSummary", nColCtr).Value) = 2 Then '/// Count
                                        aTotal(nColCtr)(0) += 1
                                        aTotal(nColCtr)(1) = 1
                                        aTotal(nColCtr)(2) = 0
                                    ElseIf Val(DGVReport.Item("colSummary", nColCtr).Value) = 3 Then '/// Average
                                        aTotal(nColCtr)(0) += Val(IIf(oDosPrint.Rows(nRowCtr).Item(nPrnCol) Is DBNull.Value, 0, oDosPrint.Rows(nRowCtr).Item(nPrnCol)))
                                        aTotal(nColCtr)(1) += 1
                                        aTotal(nColCtr)(2) = nDecDigts
                                    End If
                                End If

                            Else
                                ' Non-numeric values are left-aligned and can only be counted, not
                                ' summed.
                                cTmpAutoWord = cTmpAutoWord + IIf(nColCtr > 0, " ", "") + Padr(IIf(oDosPrint.Rows(nRowCtr).Item(nPrnCol) Is DBNull.Value, "", oDosPrint.Rows(nRowCtr).Item(nPrnCol)), DGVReport.Item(3, nColCtr).Value)
                                If Val(DGVReport.Item("colSummary", nColCtr).Value) = 2 Then '/// Count
                                    aTotal(nColCtr)(0) += 1
                                    aTotal(nColCtr)(1) = 1
                                    aTotal(nColCtr)(2) = 0
                                End If
                            End If
                        End If
                    End If
                Next
                oPrint.WriteLine(cTmpAutoWord, IIf(Me.lCondensePrint, "S", "N"))
            End If

            ' A non-blank Autolinefill value draws a rule with that character after the row.
            If (oDosPrint.Columns.Contains("Autolinefill")) Then
                cTmpAutoWord = IIf(IsDBNull(Me.oDosPrint.Rows(nRowCtr).Item("Autolinefill")), "", Me.oDosPrint.Rows(nRowCtr).Item("Autolinefill"))
                If (Alltrim(cTmpAutoWord) <> "") Then
                    RptPrintLine(cTmpAutoWord)
                    nPrintPageCtr += 1 : cTmpAutoWord = ""
                End If
            End If

            ' Looks ahead one row: if the next row starts a new group, the current group's totals
            ' are printed before it.
            If (nRowCtr + 1 <= (Me.oDosPrint.Rows.Count - 2)) Then
                If (oDosPrint.Columns.Contains("Autoword")) Then
                    cTmpAutoWord = IIf(IsDBNull(Me.oDosPrint.Rows(nRowCtr + 1).Item("Autoword")), "", Me.oDosPrint.Rows(nRowCtr + 1).Item("Autoword"))
                    If (Alltrim(cTmpAutoWord) <> "") Then
                        Dim cAVG As String = ""
                        If Not aTotal Is Nothing Then

                            cTmpAutoWord = GroupTotal(aTotal)
                        Else
                            cAVG = ""
                        End If
                        nPrintPageCtr += 1 : oPrint.WriteLine(cTmpAutoWord, IIf(Me.lCondensePrint, "S", "N"))
                    End If
                End If
            Else

                ' After the last iterated row the open group's totals are always printed.
                cTmpAutoWord = GroupTotal(aTotal)
                oPrint.WriteLine(cTmpAutoWord, IIf(Me.lCondensePrint, "S", "N"))
            End If
            ' After 60 counted lines the page is ejected, and the counter restarts at 1 before the
            ' header is printed again; after the last row the closing eject in ReportOK is enough.
            If (nPrintPageCtr >= 60) AndAlso nRowCtr < Me.oDosPrint.Rows.Count - 2 Then
                oPrint.PageEject(0)
                nPrintPageCtr = 1
                PrintReportHeader()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds one totals line in the same column layout as the data lines, dividing each
    ''' accumulator by its divisor (0 treated as 1) and formatting it with the column width and
    ''' stored decimal places. A "-" rule is drawn first. Columns whose grid column 8 is 0 get blank
    ''' padding of the same width.
    ''' </summary>
    Public Function GroupTotal(ByVal aTotal As Object)
        Dim nCtr As Integer = 0
        Dim cPrnRow As String = ""
        Me.RptPrintLine("-")
        For nCtr = 0 To Me.DGVReport.Rows.Count - 1
            If Not DGVReport.Item(0, nCtr).Value Then Continue For
            Dim cAVG As String
            If Me.DGVReport.Item(4, nCtr).Value = "N" Then
                If (DGVReport.Item(8, nCtr).Value <> 0) Then
                    ' Example: accumulator 30.75, divisor 2 and 2 decimals give 15.375 passed to
                    ' Str with width and 2 digits.
                    cAVG = Str(aTotal(nCtr)(0) / IIf(aTotal(nCtr)(1) = 0, 1, aTotal(nCtr)(1)), DGVReport.Item(3, nCtr).Value, aTotal(nCtr)(2))
                    cPrnRow = cPrnRow & " " & Padl(cAVG, Me.DGVReport.Item(3, nCtr).Value)
                Else
                    cPrnRow = cPrnRow & " " & Padl("", Me.DGVReport.Item(3, nCtr).Value)
                End If
            Else
                If (DGVReport.Item(8, nCtr).Value <> 0) Then
                    cAVG = Str(aTotal(nCtr)(0) / IIf(aTotal(nCtr)(1) = 0, 1, aTotal(nCtr)(1)), Me.DGVReport.Item(3, nCtr).Value, aTotal(nCtr)(2))
                    cPrnRow = cPrnRow & " " & Padl(cAVG, Me.DGVReport.Item(3, nCtr).Value)
                Else
                    cPrnRow = cPrnRow + IIf(nCtr > 0, " ", "") + Padr("", Me.DGVReport.Item(3, nCtr).Value)
                End If
            End If
        Next
        Return cPrnRow
    End Function

    ''' <summary>
    ''' Draws a rule of the given character across the report width, computed with the same per-type
    ''' separator rules as PrintReportHeader so rules line up with the caption row.
    ''' </summary>
    Public Sub RptPrintLine(Optional ByVal cLineChar As String = "=")
        Dim nCtr As Integer
        Dim cPrnRow As String = ""
        Dim cFieldName, cCaption, cDataType As String
        Dim nWidth As Double
        Dim nTotColWid As Double
        For nCtr = 0 To Me.DGVReport.Rows.Count - 1
            If DGVReport.Item(0, nCtr).Value Then ' Visible Field
                cCaption = DGVReport.Item(2, nCtr).Value
                cDataType = DGVReport.Item(4, nCtr).Value
                nWidth = Convert.ToDouble(CDec(DGVReport.Item(3, nCtr).Value))
                If cDataType = "S" Or cDataType = "D" Then
                    nTotColWid += nWidth + IIf(nCtr > 0, 1, 0)
                Else
                    nTotColWid += nWidth + 1
                End If
            End If
        Next
        oPrint.PrintLine(cLineChar, IIf(Me.lCondensePrint, nTotColWid, nTotColWid), IIf(Me.lCondensePrint, "S", "N"))
    End Sub
    Public Sub PrintCompanyHeader()
        ' Three company lines; with the caption, subtitle and blank line plus the three
        ' caption-row lines, each header adds 9 to nPrintPageCtr.
        nPrintPageCtr += 1 : oPrint.WriteLine(oCompany("CompanyName"), "BCM")
        nPrintPageCtr += 1 : oPrint.WriteLine(oCompany("Addr1") + oCompany("Addr2") + oCompany("Addr3"), "C")
        nPrintPageCtr += 1 : oPrint.WriteLine("Phone : " + oCompany("Phone") + " Mobile : " + oCompany("Mobile"), "C")
    End Sub
    Private Sub rbGIA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGUI.CheckedChanged
        Call PrtLoc()
    End Sub
    Private Sub rbDOS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDOS.CheckedChanged
        Call PrtLoc()
    End Sub
    ''' <summary>
    ''' The column-settings grid only matters for text printing, so it is shown and the form
    ''' enlarged only when rbDOS is checked.
    ''' </summary>
    Private Sub PrtLoc()
        If rbDOS.Checked Then
            pnlRptGrid.Visible = True
            Me.Size = New System.Drawing.Size(522, 308)
            rbDOS.Location = New System.Drawing.Point(96, 20)
        Else
            pnlRptGrid.Visible = False
            Me.Size = New System.Drawing.Size(300, 150)
            rbDOS.Location = New System.Drawing.Point(160, 20)
        End If
    End Sub
    Private Sub FrmRptPrint1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nCtr As Integer
        Dim cName, cAlias As String
        Dim nWidth As Integer = 0
        nTotColWid = 0
        Dim nAscNo As Integer
        Dim nOrgWidth As Integer
        Dim nRowNdx As Integer = 0
        Dim nColNdx As Integer = 0
        Nos = 0
        Dim oCur As sqlCursor
        Dim cSql As String
        Dim lVisible As Boolean
        Dim nOtherColNdx As Integer = 0
        For nCtr = 0 To oDosPrint.Columns.Count - 1
            ' The Autoword and Autolinefill control columns are not report columns and get no grid
            ' row.
            If ((oDosPrint.Columns.Item(nCtr).Caption <> "Autoword") AndAlso (oDosPrint.Columns.Item(nCtr).Caption <> "Autolinefill")) Then
                nAscNo = 0
                ' Column names must have at least four "_"-separated parts: name, width times 10,
                ' type letter and a fourth value; fewer parts make the split indexes fail.
                cName = oDosPrint.Columns.Item(nCtr).ColumnName.ToString.Split(New Char() {"_"c})(0)
                nWidth = Convert.ToInt32(CDec(oDosPrint.Columns.Item(nCtr).ColumnName.Split(New Char() {"_"c})(1)))
                nOrgWidth = Convert.ToInt32(CDec(oDosPrint.Columns.Item(nCtr).ColumnName.Split(New Char() {"_"c})(1)))
                cAlias = cName : lVisible = True
                cSql = " Select * From ReportSetting " & _
                " Where RptCaption = " & V2C(cRptParamFrmName) & _
                " And Colname = " & V2C(cName)
                oCur = odSystem.SqlCursor(cSql)
                ' A saved setting for this report and column overrides width, visibility, title,
                ' order and original width; a saved OrgWidth of 0 keeps the width from the name.
                If oCur.RecordCount > 0 Then
                    nWidth = oCur("Width") * 10
                    lVisible = IIf(Alltrim(oCur("Visible")) = "Y", True, False)
                    cAlias = Alltrim(oCur("Title"))
                    nAscNo = oCur("SrNo")
                    nOrgWidth = IIf(oCur("OrgWidth") = 0, nOrgWidth, oCur("OrgWidth") * 10)
                End If
                ' Unsaved columns are numbered after the column count, in DataTable order, e.g.
                ' with 5 columns none saved they get 5 to 9, letters E to I.
                If (nAscNo = 0) Then
                    nAscNo = oDosPrint.Columns.Count + nOtherColNdx
                    nOtherColNdx += 1
                End If
                oCur.Close()
                nRowNdx = DGVReport.Rows.Add
                DGVReport.Item(0, nRowNdx).Value = lVisible
                DGVReport.Item(1, nRowNdx).Value = cName
                DGVReport.Item(2, nRowNdx).Value = cAlias
                DGVReport.Item(3, nRowNdx).Value = nWidth / 10
                DGVReport.Item(4, nRowNdx).Value = oDosPrint.Columns.Item(nCtr).ColumnName.ToString.Split(New Char() {"_"c})(2)
                DGVReport.Item(5, nRowNdx).Value = nAscNo
                DGVReport.Item(6, nRowNdx).Value = Chr(64 + nAscNo)
                DGVReport.Item(7, nRowNdx).Value = nOrgWidth / 10
                DGVReport.Item(8, nRowNdx).Value = oDosPrint.Columns.Item(nCtr).ColumnName.ToString.Split(New Char() {"_"c})(3)
                If lVisible Then nTotColWid += nWidth / 10
                nColNdx += 1
                ' Keeps Nos at the largest number given out, for clash handling in
                ' CellValueChanged.
                Nos = IIf(Nos < nAscNo, nAscNo, Nos)
            End If
        Next
        lblNWdth.Text = nTotColWid
    End Sub
    Private Sub DGVReport_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVReport.CellValueChanged
        ' Recomputes the visible width from scratch on every edit, so checkbox and width changes
        ' both update the label.
        Dim nRowNdx As Integer = 0 : nTotColWid = 0
        Dim nCurRowPos As Integer = e.RowIndex
        Dim nNewNo As Integer
        If (nCurRowPos >= 0) Then nNewNo = DGVReport.Item(5, nCurRowPos).Value
        For nRowNdx = 0 To DGVReport.Rows.Count - 1
            If (DGVReport.Item(0, nRowNdx).Value) Then nTotColWid += DGVReport.Item(3, nRowNdx).Value
            If Not DGVReport.Item(5, nRowNdx).Value Is Nothing Then
                ' If another row already has the number just typed, that row moves to Nos + 1,
                ' keeping numbers distinct; setting the cell raises this handler again for that
                ' row.
                If DGVReport.Item(5, nRowNdx).Value = nNewNo Then
                    If Not nCurRowPos = nRowNdx Then
                        Nos += 1
                        DGVReport.Item(5, nRowNdx).Value = Nos
                    End If
                End If
            End If
            ' The letter column is rederived for every row, since it is the sort key for printing.
            DGVReport.Item(6, nRowNdx).Value = Chr(64 + (DGVReport.Item(5, nRowNdx).Value))
        Next
        lblNWdth.Text = nTotColWid
    End Sub
    Public Sub SaveSettings(Optional ByVal lSilent As Boolean = False)
        Try
            Dim aReportSettingData()() As String
            Dim nRowNdx As Integer
            Dim cSql As String
            ' Settings are replaced wholesale: every row for this caption is deleted, then one row
            ' per grid row is inserted. They are stored under cRptCaption, while Load reads them
            ' with cRptParamFrmName, so reloading finds them only when both hold the same text.
            cSql = " Delete From ReportSetting" & _
                " Where RptCaption = " & V2C(cRptCaption)
            DatabaseExecute(odSystem, cSql)
            For nRowNdx = 0 To DGVReport.Rows.Count - 1
                aReportSettingData = New String(6)() {}
                ' Each entry is field name, value and two zeros passed to PrepareStatement; widths
                ' are stored as grid values, which Load multiplies by 10.
                aReportSettingData(0) = New String() {"RptCaption", cRptCaption, 0, 0}
                aReportSettingData(1) = New String() {"ColName", DGVReport.Item("colName", nRowNdx).Value, 0, 0}
                aReportSettingData(2) = New String() {"Width", Val(DGVReport.Item("colSize", nRowNdx).Value), 0, 0}
                aReportSettingData(3) = New String() {"Visible", IIf(DGVReport.Item("colChkStatus", nRowNdx).Value, "Y", "N"), 0, 0}
                aReportSettingData(4) = New String() {"Title", DGVReport.Item("colAlias", nRowNdx).Value, 0, 0}
                aReportSettingData(5) = New String() {"SrNo", Val(DGVReport.Item("SrNo", nRowNdx).Value), 0, 0}
                aReportSettingData(6) = New String() {"OrgWidth", Val(DGVReport.Item("OrgWidth", nRowNdx).Value), 0, 0}
                cSql = PrepareStatement(True, "ReportSetting", aReportSettingData, " ")
                DatabaseExecute(odSystem, cSql)
            Next
            If lSilent = False Then MsgBox("Report Settings Saved Successfully", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
            ' Hide only runs when all statements succeed; on an exception the message is shown and
            ' the form stays open.
            Me.Hide()
        Catch exp As Exception
            MsgBox(exp.Message, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
        End Try
    End Sub
End Class
