' Builds barcode label previews from two grids on the form: item rows on the first tab and design
' or catalogue rows on the second. btnPrint_Click empties the barcodes table, refills it from the
' checked grid rows through SaveBarCodes or SaveDesignBarCodes, then calls GeneratePreview, which
' reads that table back into a new report shown in pntCtrl. Layout choices come from .repx files
' in per-tab folders under Reports; the chosen name is stored as the default print format and
' restored by the LoadLayouts routines. UpdateData writes single edited grid cells back to
' itemmaster.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Listings
Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports GARRETRA.Validators

Partial Public Class xtraGenBarcd
    Inherits XtraForm

    ''' <summary>
    ''' Writes one edited cell of GridView1 back to itemmaster, keyed by the row's ID column matched
    ''' against TRNASID. Rows with an ID of zero or less are skipped. Grid column names map to table
    ''' columns: P_RATE to ITEMRATE, W_RATE to ITEMSALERATE and R_RATE to RETAIL_RATE, while COLOUR,
    ''' BRAND and MTRDTAIL keep their own names.
    ''' </summary>
    Private Sub UpdateData(ByVal fldName As String, ByVal pValue As Object, ByVal pRowIndex As Integer)
        Dim strQry As String = ""
        Dim lngID As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            With GridView1
                lngID = DirectCast(.GetRowCellValue(pRowIndex, "ID"), Integer)
                If lngID > 0 Then
                    ' Numbers go in unquoted through SqlNumber; text goes in single-quoted through
                    ' SqlText.
                    Select Case fldName.ToUpper
                        Case "P_RATE"
                            strQry = "UPDATE itemmaster SET ITEMRATE=" & SqlNumber(pValue) & " WHERE (TRNASID=" & lngID & ");"
                        Case "W_RATE"
                            strQry = "UPDATE itemmaster SET ITEMSALERATE=" & SqlNumber(pValue) & " WHERE (TRNASID=" & lngID & ");"
                        Case "R_RATE"
                            strQry = "UPDATE itemmaster SET RETAIL_RATE=" & SqlNumber(pValue) & " WHERE (TRNASID=" & lngID & ");"
                        Case "COLOUR"
                            strQry = "UPDATE itemmaster SET COLOUR='" & SqlText(Convert.ToString(pValue)) & "' WHERE (TRNASID=" & lngID & ");"
                        Case "BRAND"
                            strQry = "UPDATE itemmaster SET BRAND='" & SqlText(Convert.ToString(pValue)) & "' WHERE (TRNASID=" & lngID & ");"
                        Case "MTRDTAIL"
                            strQry = "UPDATE itemmaster SET MTRDTAIL='" & SqlText(Convert.ToString(pValue)) & "' WHERE (TRNASID=" & lngID & ");"
                    End Select
                    ' A False result from ExecuteQuery only shows a warning; nothing is retried or
                    ' rolled back.
                    If _Services.ExecuteQuery(strQry, True, _CONN) = False Then
                        XtraMessageBox.Show("Product Master updation failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' In Finally, so the wait cursor is cleared even when the lookup or update throws.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The active tab picks the source. Tab 0 saves item rows with LablePrint False, so each
    ''' checked item gives one row no matter what NOLEBLS says; any other tab saves design rows.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        Dim bChecked As Boolean = False
        If tbCtrl.SelectedTabPageIndex = 0 Then
            If SaveBarCodes(bChecked, False) Then
                ' The save methods return True even when nothing is checked, so bChecked is what
                ' stops an empty preview.
                If bChecked = False Then
                    XtraMessageBox.Show("There is no Product selected to generate Barcode Label.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                GeneratePreview()
            End If
        Else
            If SaveDesignBarCodes(bChecked) Then
                If bChecked = False Then
                    XtraMessageBox.Show("There is no Design selected to generate Barcode Label.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                GeneratePreview()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Escapes the text with MySqlHelper.EscapeString for use inside single quotes in the built
    ''' SQL. Nothing becomes an empty string, giving '' in the query.
    ''' </summary>
    Private Function SqlText(ByVal pValue As String) As String
        If pValue Is Nothing Then Return ""
        Return MySqlHelper.EscapeString(pValue)
    End Function

    ''' <summary>
    ''' Converts the value to Double and formats it with the invariant culture, so the decimal
    ''' separator is always a dot whatever the machine locale. For example, 149.5 becomes "149.5".
    ''' </summary>
    Private Function SqlNumber(ByVal pValue As Object) As String
        Return Convert.ToDouble(pValue).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Clears the barcodes table, then inserts one row per checked row of GridView1, or NOLEBLS
    ''' copies per row when LablePrint is True. pItemCheked reports whether any row was checked. The
    ''' function returns True only if the clear and every insert succeed and nothing throws. Grid
    ''' display texts are turned into Doubles by implicit conversion, so text that is not numeric
    ''' throws and lands in the Catch.
    ''' </summary>
    Private Function SaveBarCodes(ByRef pItemCheked As Boolean, ByVal LablePrint As Boolean) As Boolean
        SaveBarCodes = False
        Dim QueryStr As String = ""
        Dim TrnasID As Integer = 0
        Dim Desc1 As String = ""
        Dim SRate As Double = 0
        Dim BarCode As String = ""
        Dim rSymbl As String = ""
        Dim Colour As String = ""
        Dim Brand As String = ""
        Dim MtrDtail As String = ""
        Dim grpname As String = ""
        Dim QCode As String = ""
        Dim mrp As Double = 0
        Dim ItemId As Integer = 0
        Dim prate As Double = 0
        Dim cut As Double = 0
        Dim desc2 As String = ""

        Try
            pItemCheked = False
            ' barcodes is emptied first because GeneratePreview reads the whole table; rows left
            ' from an earlier run would print again.
            QueryStr = "delete from barcodes; commit;"
            If _Services.ExecuteQuery(QueryStr, True, _CONN) Then
                With GridView1
                    For i As Integer = 0 To .RowCount

                        ' Visible index i is turned into a row handle. All cell reads below use
                        ' that handle, so the grid's current sorting and filtering decide which
                        ' rows are read.
                        Dim l As Integer = .GetVisibleRowHandle(i)

                        If .IsDataRow(i) Then
                            If .GetRowCellDisplayText(l, "SEL").ToString.ToUpper = "CHECKED" Then
                                pItemCheked = True

                                ' Fetched again for each row after the earlier inserts, so every
                                ' row asks the table for its current number.
                                TrnasID = _Services.GetMaxNo("barcodes", "TRNASID", "", _CONN)
                                Desc1 = (.GetRowCellDisplayText(l, "PRODUCT")).ToUpper
                                desc2 = .GetRowCellDisplayText(l, "ITEMDESC").ToUpper

                                grpname = .GetRowCellDisplayText(l, "ITEM_GRPNAME").ToUpper
                                cut = .GetRowCellDisplayText(l, "CUT").ToUpper

                                ' rbg_option picks the printed selling rate: index 0 uses W_RATE,
                                ' any other index uses R_RATE. mrp below always takes R_RATE.
                                If rbg_option.SelectedIndex = 0 Then
                                    SRate = .GetRowCellDisplayText(l, "W_RATE")
                                Else
                                    SRate = .GetRowCellDisplayText(l, "R_RATE")
                                End If

                                mrp = .GetRowCellDisplayText(l, "R_RATE")

                                rSymbl = _COMNFUNC.GetRateSymbolString(SRate, _CONN)
                                QCode = .GetRowCellDisplayText(l, "CODE").Trim
                                prate = .GetRowCellDisplayText(l, "P_RATE")

                                ItemId = .GetRowCellDisplayText(l, "ID")

                                ' With rbg_filters at index 0, the rate is appended to the code.
                                ' For example, code "A12" with rate 450 gives "A12-450". Any other
                                ' index uses the code alone.
                                If rbg_filters.SelectedIndex = 0 Then
                                    BarCode = QCode & "-" & SRate.ToString
                                Else
                                    BarCode = QCode
                                End If

                                Colour = .GetRowCellDisplayText(l, "COLOUR")
                                Brand = .GetRowCellDisplayText(l, "BRAND")
                                MtrDtail = .GetRowCellDisplayText(l, "MTRDTAIL")

                                ' billtransid is fixed at -1 for these label rows. The numbers
                                ' SRate, mrp, prate and cut are joined in as their default string
                                ' form.
                                QueryStr = "insert into barcodes (trnasid,desc1,srate,barcode,rsymbl,billtransid,colour,brand,mtrdtail,qcode,mrp,itemid,grpname,prate,companyid,cut,desc2" & _
                                        ") values (" & _
                                        TrnasID & ",'" & SqlText(Desc1) & "'," & _
                                        SRate & ",'" & SqlText(BarCode) & "','" & _
                                        SqlText(rSymbl) & "',-1,'" & SqlText(Colour) & "','" & SqlText(Brand) & "','" & SqlText(MtrDtail) & "','" & SqlText(QCode) & "'," & mrp & "," & ItemId & ",'" & SqlText(grpname) & "'," & prate & "," & company_id & "," & cut & ",'" & SqlText(desc2) & "');"

                                ' When printing labels, the same insert, with the same TRNASID,
                                ' runs once per label. NOLEBLS "3" gives three rows. A blank or
                                ' zero count gives none, and Val("2.7") rounds to 3 through CInt.
                                If LablePrint Then
                                    If Val(.GetRowCellDisplayText(l, "NOLEBLS")) > 0 Then
                                        For K As Integer = 1 To CInt(Val(.GetRowCellDisplayText(l, "NOLEBLS")))
                                            If _Services.ExecuteQuery(QueryStr, True, _CONN) = False Then
                                                ' Leaves with the return value still False. Rows
                                                ' inserted earlier in this run stay in the table.
                                                Exit Function
                                            End If
                                        Next
                                    End If
                                Else
                                    If _Services.ExecuteQuery(QueryStr, True, _CONN) = False Then
                                        Exit Function
                                    End If
                                End If

                            End If
                        End If
                    Next
                End With
                SaveBarCodes = True
            End If
        Catch ex As Exception
            SaveBarCodes = False
            XtraMessageBox.Show("[SaveBarCodes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Design-tab counterpart of SaveBarCodes, reading gvDesgn. It writes exactly one row per
    ''' checked row, with no label count. QUALITY goes to desc1, DESG to desg, CAT to catlog and ID
    ''' to itemid. The return value and pItemCheked follow the same rules as in SaveBarCodes.
    ''' </summary>
    Private Function SaveDesignBarCodes(ByRef pItemCheked As Boolean) As Boolean
        SaveDesignBarCodes = False
        Dim QueryStr As String = ""
        Dim TrnasID As Integer = 0
        Dim Desc1 As String = ""
        Dim SRate As Double = 0
        Dim BarCode As String = ""
        Dim GrpID As String = ""
        Dim GrpName As String = ""
        Dim flag As String = ""
        Dim dEID As Integer = 0

        Try
            pItemCheked = False
            QueryStr = "DELETE FROM barcodes; commit;"
            If _Services.ExecuteQuery(QueryStr, True, _CONN) Then
                With gvDesgn
                    For i As Integer = 0 To .RowCount

                        Dim l As Integer = .GetVisibleRowHandle(i)

                        If .IsDataRow(i) Then
                            If .GetRowCellDisplayText(l, "SEL").ToString.ToUpper = "CHECKED" Then
                                pItemCheked = True

                                TrnasID = _Services.GetMaxNo("barcodes", "TRNASID", "", _CONN)
                                Desc1 = (.GetRowCellDisplayText(l, "QUALITY")).ToUpper
                                SRate = Val(.GetRowCellDisplayText(l, "RATE"))
                                ' Val returns a Double, so the "000000" format pads the design id
                                ' to six digits. For example, 42 becomes "000042". Ids longer than
                                ' six digits print in full.
                                BarCode = Val(.GetRowCellDisplayText(l, "DESGID")).ToString("000000")
                                GrpID = .GetRowCellDisplayText(l, "DESG").ToUpper
                                GrpName = .GetRowCellDisplayText(l, "CAT").ToUpper
                                dEID = .GetRowCellDisplayText(l, "ID")

                                QueryStr = "insert into barcodes (trnasid,desc1,srate,barcode,desg,billtransid,catlog,itemid" & _
                                        ") values (" & _
                                        TrnasID & ",'" & SqlText(Desc1) & "'," & _
                                        SRate & ",'" & SqlText(BarCode) & "','" & _
                                        SqlText(GrpID) & "',-1,'" & SqlText(GrpName) & "'," & dEID & ");"

                                If _Services.ExecuteQuery(QueryStr, True, _CONN) = False Then
                                    Exit Function
                                End If

                            End If
                        End If
                    Next
                End With
                SaveDesignBarCodes = True
            End If
        Catch ex As Exception
            SaveDesignBarCodes = False
            XtraMessageBox.Show("[SaveDesignBarCodes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Builds a fresh report for the active tab from the rows now in barcodes, binds its printing
    ''' system to pntCtrl and renders it. The layout name in the tab's combo is saved as the default
    ''' first, so LoadLayoutsProcd and LoadLayoutsDesign restore it next time.
    ''' </summary>
    Private Function GeneratePreview() As Boolean
        GeneratePreview = False
        Dim ds As New DataSet
        Dim GetData As New GetData(_Services.GetDBPrefix)

        Try
            If tbCtrl.SelectedTabPageIndex = 0 Then
                _COMNFUNC.SetDefaultPrintFormat(enuPrintFormat.BARCDITMCODE, 0, cmbLayout.Text, _CONN, "WIN", 0)
                If Directory.Exists(My.Application.Info.DirectoryPath & "\Reports\ItmCdBarCd\") = False Then
                    Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Reports\ItmCdBarCd")
                End If

                Cursor.Current = Cursors.WaitCursor

                ' A new report object is made on each preview. BarButtonItem2_ItemClick later
                ' opens the designer on this same instance.
                _barcode_xtra_itmcode = New barcode_xtra_itmcode
                GetData.GetRetailerBarCodeData(ds, _CONN, -1, GetData.BARCODE.ITEMCODEBASE)
                ' A named layout loads its .repx file from the tab's folder. An empty name instead
                ' gets generated bands for the listed fields of the first table.
                If cmbLayout.Text.Trim.Length > 0 Then
                    _barcode_xtra_itmcode.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\ItmCdBarCd\" & cmbLayout.Text)
                End If
                If cmbLayout.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_barcode_xtra_itmcode, ds.Tables(0), {}, {"BARCODE", "DESC1", "DESC2", "GRPNAME", "SRATE", "MRP"}, {})
                ' The data source is set after any layout load, so the fresh data set is the one
                ' bound.
                _barcode_xtra_itmcode.DataSource = ds
                pntCtrl.PrintingSystem = _barcode_xtra_itmcode.PrintingSystem

                ' The document is built here, before the Finally disposes ds.
                _barcode_xtra_itmcode.CreateDocument()
            Else
                _COMNFUNC.SetDefaultPrintFormat(enuPrintFormat.BARCDDESGN, 0, cmbDesgLayout.Text, _CONN, "WIN", 0)
                If Directory.Exists(My.Application.Info.DirectoryPath & "\Reports\DesgBarCd\") = False Then
                    Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Reports\DesgBarCd")
                End If

                Cursor.Current = Cursors.WaitCursor

                _barcode_xtra_design = New barcode_xtra_design
                GetData.GetRetailerBarCodeData(ds, _CONN, -1, GetData.BARCODE.DESIGNBASE)
                If cmbDesgLayout.Text.Trim.Length > 0 Then
                    _barcode_xtra_design.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\DesgBarCd\" & cmbDesgLayout.Text)
                End If
                If cmbDesgLayout.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_barcode_xtra_design, ds.Tables(0), {}, {"BARCODE", "DESC1", "DESG", "CATLOG", "SRATE"}, {})
                _barcode_xtra_design.DataSource = ds
                pntCtrl.PrintingSystem = _barcode_xtra_design.PrintingSystem

                _barcode_xtra_design.CreateDocument()
            End If

            GeneratePreview = True
        Catch ex As Exception
            GeneratePreview = False
            XtraMessageBox.Show("[GeneratePreview]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ds.Dispose()
            GetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Refills cmbLayout with a blank entry followed by the .repx file names in Reports\ItmCdBarCd,
    ''' creating the folder if it is missing. It then selects the stored default layout. The blank
    ''' entry means no layout file, which makes GeneratePreview generate bands instead.
    ''' </summary>
    Private Sub LoadLayoutsProcd()
        Dim Dir As DirectoryInfo
        Dim FilePath As String = ""
        Dim files() As FileInfo
        Dim strray() As String
        With cmbLayout.Properties.Items
            Try
                .BeginUpdate()
                .Clear()
                .Add("")
                FilePath = My.Application.Info.DirectoryPath & "\Reports\ItmCdBarCd"
                Dir = New DirectoryInfo(FilePath)
                If Dir.Exists Then
                    files = Dir.GetFiles("*.repx", SearchOption.TopDirectoryOnly)

                    If files.Length > 0 Then
                        For i As Integer = 0 To files.Length - 1
                            .Add(files(i).Name)
                        Next
                    End If
                Else
                    Dir.Create()
                End If

                ' The stored default is split on ";" and its first part is taken as the layout
                ' name. If that name is empty or no longer among the files, the blank entry is
                ' selected.
                strray = _COMNFUNC.GetDefaultPrintFormat(enuPrintFormat.BARCDITMCODE, 0, _CONN, "WIN", -1, True).Split(";")

                If strray(0).Trim.Length > 0 Then
                    If .Contains(strray(0)) = True Then
                        cmbLayout.Text = strray(0)
                    Else
                        cmbLayout.SelectedIndex = 0
                    End If
                Else
                    cmbLayout.SelectedIndex = 0
                End If

            Catch ex As Exception
                XtraMessageBox.Show("[LoadLayoutsProcd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                ' EndUpdate sits in Finally so the item list is not left in update mode after an
                ' exception.
                .EndUpdate()
                files = Nothing
                Dir = Nothing
                strray = Nothing
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Same as LoadLayoutsProcd, but for cmbDesgLayout, the Reports\DesgBarCd folder and the
    ''' BARCDDESGN print format.
    ''' </summary>
    Private Sub LoadLayoutsDesign()
        Dim Dir As DirectoryInfo
        Dim FilePath As String = ""
        Dim files() As FileInfo
        Dim strray() As String
        With cmbDesgLayout.Properties.Items
            Try
                .BeginUpdate()
                .Clear()
                .Add("")
                FilePath = My.Application.Info.DirectoryPath & "\Reports\DesgBarCd"
                Dir = New DirectoryInfo(FilePath)
                If Dir.Exists Then
                    files = Dir.GetFiles("*.repx", SearchOption.TopDirectoryOnly)

                    If files.Length > 0 Then
                        For i As Integer = 0 To files.Length - 1
                            .Add(files(i).Name)
                        Next
                    End If
                Else
                    Dir.Create()
                End If

                strray = _COMNFUNC.GetDefaultPrintFormat(enuPrintFormat.BARCDDESGN, 0, _CONN, "WIN", -1, True).Split(";")

                If strray(0).Trim.Length > 0 Then
                    If .Contains(strray(0)) = True Then
                        cmbDesgLayout.Text = strray(0)
                    Else
                        cmbDesgLayout.SelectedIndex = 0
                    End If
                Else
                    cmbDesgLayout.SelectedIndex = 0
                End If

            Catch ex As Exception
                XtraMessageBox.Show("[LoadLayoutsDesign]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                .EndUpdate()
                files = Nothing
                Dir = Nothing
                strray = Nothing
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Opens the report designer on the report instance GeneratePreview last built for the active
    ''' tab. The document is then rebuilt, and the layout list is reloaded so files saved from the
    ''' designer show up in the combo.
    ''' </summary>
    Private Sub BarButtonItem2_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        Try
            If tbCtrl.SelectedTabPageIndex = 0 Then
                DevExpress.XtraReports.UI.XtraReportDesignerExtensions.ShowDesignerDialog(_barcode_xtra_itmcode)
                _barcode_xtra_itmcode.CreateDocument(True)

                LoadLayoutsProcd()
            Else
                DevExpress.XtraReports.UI.XtraReportDesignerExtensions.ShowDesignerDialog(_barcode_xtra_design)
                _barcode_xtra_design.CreateDocument(True)

                LoadLayoutsDesign()
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[Change Layout]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 hides the catalogue type selector and loads designs. Any other index only shows the
    ''' selector; catalogues load when cmbCatType changes.
    ''' </summary>
    Private Sub rbDesgOptn_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbDesgOptn.SelectedIndexChanged
        If rbDesgOptn.SelectedIndex = 0 Then
            layCatType.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            LoadDesigns()
        Else
            layCatType.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If
    End Sub

    Private Sub cmbCatType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCatType.SelectedIndexChanged
        LoadCatlogs()
    End Sub

    ''' <summary>
    ''' Fills the design grid with catalogues of the selected type. The aliased columns match the
    ''' ones SaveDesignBarCodes reads. QUALITY and DESG are a single space, RATE is 0, and DESGID
    ''' repeats TrnasID, so catalogue 7 gets barcode "000007".
    ''' </summary>
    Private Sub LoadCatlogs()
        Dim dtb As New DataTable
        Dim QueryStr As String = ""

        Try
            QueryStr = "SELECT SEL,TrnasID AS ID,CAT,SPACE(1) AS QUALITY,0 AS RATE," & _
                       "TrnasID AS DESGID,SPACE(1) AS DESG FROM catlog WHERE (CATYPE='" & SqlText(cmbCatType.Text) & "') ORDER BY CAT;"

            dtb = _Services.ExecuteQuery(QueryStr, _CONN).Tables(0)

            With grdDesgn
                ' The data source is cleared before rebinding, and PopulateColumns then rebuilds
                ' the columns from the new table so old design columns do not remain.
                .DataSource = Nothing
                .BeginUpdate()
                .DataSource = dtb
                .EndUpdate()
                .RefreshDataSource()
            End With

            gvDesgn.PopulateColumns()
            gvDesgn.RefreshData()

            ' Columns are hidden and captioned only when the query returned rows; an empty result
            ' keeps the default column setup.
            If dtb.Rows.Count > 0 Then
                For Each column As DataColumn In dtb.Columns
                    Select Case column.ColumnName.ToUpper
                        Case "ID", _
                                "QUALITY", _
                                "RATE", _
                                "DESGID", _
                                "DESG"
                            gvDesgn.Columns(column.ColumnName).Visible = False

                        Case "CAT"
                            gvDesgn.Columns(column.ColumnName).Caption = "CATALOGUE"
                    End Select
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCatlogs]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtb.Dispose()
        End Try
    End Sub

End Class
