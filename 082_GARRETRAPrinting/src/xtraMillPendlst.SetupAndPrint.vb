' Collects report filters, builds a flat mill pending-list table, and shows it as a report in the
' preview control. SetCtrls fills the filter controls and reads the mill data's columns into the
' condition pickers. It also makes sure the Reports\MillPendg folder exists and lists the .repx
' layouts found there. Show (or F5) runs PrintCall, which gets its table from
' PropulatePendingReport; that merges company header columns, mill rows and, optionally, inward
' receipts from GetInwardDetails. PrintCall then writes the data to XML, applies a saved layout or
' generated bands, and renders the report. SetCtrls and PropulatePendingReport both reassign and
' then dispose the shared _ReportTable field.
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports GARRETRA.Validators.verify
Imports GARRETRA.Common.Enumerations
Imports DevExpress.XtraLayout
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports GARRETRA.Printer
Partial Public Class xtraMillPendlst
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when every setup step finishes; any exception is shown in a message box
    ''' and False is returned. The From date comes from the company period start and the To date is
    ''' today in dd/MM/yyyy form, the same format GetInwardDetails later parses.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim blnFlag As Boolean = False
        Try
            Me.loutGrpFilers.Text = "Filters [Press Esc to collapse]"
            Me.mskfrmDt.Text = Me.validator.GetCompanyPediodStart(Me._COMPANYID, Me._CONN, 0)
            Me.mskTodt.Text = Now.Date.ToString("dd/MM/yyyy")
            Me.common.SetMenuCheckedCmbList(Me.CMB_MENU, Me._CONN, MENUTYPES.OUTWARD, Me._USERID)
            Me.common.SetAccountCheckedCmbList(Me.CMB_BOOK, Me._CONN, ACCOUNTTYPES.debitcreditmemo)
            Me.common.SetAccountCheckedComboList(Me.cmbAccounts, ACCOUNTTYPES.locals, Me._COMPANYID, Me._CONN)
            Me.common.SetCompanyCheckedCmbList(Me.cmbCompany, Me._COMPANYID, Me._CONN, Me._USERID, SelectAll:=True)
            Me.common.SetDyeingMasterCheckedComboList(Me.CMB_MASTER, Me._CONN)
            Me.common.SetItemCheckedCmbList(Me.CMB_ITEM, Me._CONN)
            'get data table
            Me._ReportTable = New DataTable
            ' GetMillData(True) is called here only to read the column set; the rows are thrown
            ' away when the Finally block disposes the table.
            Me._ReportTable = Me.GetMillData(True)
            ' BeginUpdate/EndUpdate batch the item changes so each combo redraws once; "NONE" is
            ' added first so that index 0 means no condition column.
            Me.cmbCondCols1.Properties.BeginUpdate()
            Me.cmbCondCols1.Properties.Items.Clear()
            Me.cmbCondCols2.Properties.BeginUpdate()
            Me.cmbCondCols2.Properties.Items.Clear()
            Me.cmbCondCols1.Properties.Items.Add("NONE")
            Me.cmbCondCols2.Properties.Items.Add("NONE")
            For Each col As DataColumn In Me._ReportTable.Columns
                ' Columns whose names contain "_HEADER" are kept out of the condition choices, so
                ' only data columns can be filtered on.
                If Not col.ColumnName.Contains("_HEADER") Then
                    Me.cmbCondCols1.Properties.Items.Add(col.ColumnName)
                    Me.cmbCondCols2.Properties.Items.Add(col.ColumnName)
                End If
            Next
            Me.cmbCondCols1.Properties.EndUpdate()
            Me.cmbCondCols2.Properties.EndUpdate()
            Me.cmbCondCols1.SelectedIndex = 0
            Me.cmbCondCols2.SelectedIndex = 0
            ' This folder holds both the .repx layout files and the XML file PrintCall writes;
            ' WriteXml into it fails if the folder is missing.
            If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Reports\MillPendg") Then
                IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Reports\MillPendg")
            End If
            'check for directory availability
            Me.LoadLayouts()
            blnFlag = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success and on failure, so the setup table never outlives this method.
            If Not IsNothing(Me._ReportTable) Then
                Me._ReportTable.Dispose()
            End If
        End Try
        Return blnFlag
    End Function

    ''' <summary>
    ''' Called from FormClosing. It disposes the table, drops the helper objects and disposes the
    ''' form; any exception in those steps is ignored.
    ''' </summary>
    Private Sub CloseMe()
        Try
            If Not IsNothing(Me._ReportTable) Then
                Me._ReportTable.Dispose()
            End If
            common = Nothing
            Me._COMNFUNC = Nothing
            Me.validator = Nothing
            Me._Services = Nothing
            Me.Dispose(True)
            System.GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' The Finally block still closes the connection, even if an earlier disposal step
            ' throws, unless it is already closed.
            If Not IsNothing(Me._CONN) Then
                If Me._CONN.State <> ConnectionState.Closed Then
                    Me._CONN.Close()
                End If
            End If
        End Try

    End Sub

#Region "Form Key Press"
    Private Sub ag_despletter_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.CloseMe()
    End Sub

    ''' <summary>
    ''' Keys act only when Ctrl, Shift and Alt are all up. F9 and F5 go through the buttons'
    ''' PerformClick so the same handlers run as for a mouse click.
    ''' </summary>
    Private Sub ag_displetter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                Me.btnClose.PerformClick()
            End If
            If e.KeyCode = Keys.F5 Then
                Me.btnShow.PerformClick()
            End If

            If e.Alt = False And e.Control = False And e.Shift = False Then
                If e.KeyCode = Keys.Escape Then
                    ' Esc toggles the filter group, and the caption is swapped so it always names
                    ' what the next Esc press will do.
                    If Me.loutGrpFilers.Expanded = False Then
                        Me.loutGrpFilers.Expanded = True
                        Me.loutGrpFilers.Text = "Filters [Press Esc to collapse]"
                    Else
                        Me.loutGrpFilers.Expanded = False
                        Me.loutGrpFilers.Text = "Filters [Press Esc to expand]"
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region "Control Events"
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub conFrom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskfrmDt.Enter, mskTodt.Enter
        ' Puts the caret at the start of the date mask so typing overwrites from the first
        ' character.
        System.Windows.Forms.SendKeys.Send("{HOME}")
    End Sub
    Private Sub conFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mskfrmDt.KeyPress, mskTodt.KeyPress
        ' Enter arrives as character 13, the same value as Keys.Enter, and is turned into TAB to
        ' move focus to the next control.
        If Asc(e.KeyChar) = Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

#End Region

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        PrintCall()
    End Sub
    ''' <summary>
    ''' Rebuilds the report from scratch on each call. The old report is detached and disposed, the
    ''' pending table is built and saved as XML, and the report is shown only when rows exist. With
    ''' no rows, the filters are re-expanded and a message is shown. The wait form opened at the
    ''' start is closed in Finally on every path.
    ''' </summary>
    Private Sub PrintCall()
        Dim dsPrint As New DataSet("PENDLIST")
        Try
            Me.scrnMnger.ShowWaitForm()
            Me.Cursor = Cursors.Default
            If _xtraMillPendlstrepo IsNot Nothing Then
                ' The preview is detached before Dispose so it does not keep the printing system
                ' of the disposed report.
                Me.pCtrls.PrintingSystem = Nothing
                _xtraMillPendlstrepo.Dispose()
            End If
            _xtraMillPendlstrepo = New xtraMillPendlstrepo
            dsPrint.Tables.Clear()
            dsPrint.Tables.Add(Me.PropulatePendingReport())
            ' The XML is written before the row check, so an empty result still overwrites the
            ' file.
            dsPrint.WriteXml(My.Application.Info.DirectoryPath & "\Reports\MillPendg\MillPendg.xml", CType(-1, XmlWriteMode))
            If dsPrint.Tables(0).Rows.Count > 0 Then
                ' The chosen layout name, even an empty one, is stored as the default; LoadLayouts
                ' reads it back through GetDefaultPrintFormat with the same -1210/"WIN"/-1
                ' arguments.
                Me._COMNFUNC.SetDefaultPrintFormat(-1210, Me._COMPANYID, Me.cmbLayout.Text, Me._CONN, "WIN", -1)
                If Me.cmbLayout.Text.Trim.Length > 0 Then
                    ' A chosen name maps to <name>.repx in the layouts folder, the same naming
                    ' LoadLayouts uses to list the files.
                    _xtraMillPendlstrepo.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\MillPendg\" & Me.cmbLayout.Text & ".repx")
                End If
                ' With no layout chosen, bands are generated from the table: the title strings,
                ' the detail columns in the listed order, and a third list of the piece, quantity,
                ' shortage and balance columns. Every name listed must exist in the table
                ' PropulatePendingReport returns.
                If Me.cmbLayout.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraMillPendlstrepo, dsPrint.Tables(0), {"MILL OUTSTANDING LIST", "REPPERIOD"}, {"OUT_DT", "OUT_VHNO", "OUT_CHALAN", "PARTY", "LOTNO", "ITEM", "OUT_PCS", "OUT_QTY", "INW_DT_COMN", "INW_VHNO_COMN", "INW_PCS_COMN", "INW_QTY_COMN", "INW_SHRT_QTY_COMN", "BAL_QTY"}, {"OUT_PCS", "OUT_QTY", "INW_PCS_COMN", "INW_QTY_COMN", "INW_SHRT_QTY_COMN", "BAL_QTY"})
                _xtraMillPendlstrepo.DataSource = dsPrint
                Me.pCtrls.PrintingSystem = Me._xtraMillPendlstrepo.PrintingSystem
                ' CreateDocument(True) builds the pages in the background, so the preview can show
                ' them before generation finishes.
                Me._xtraMillPendlstrepo.CreateDocument(True)
                Me.loutGrpFilers.Expanded = False
                Me.loutGrpFilers.Text = "Filters [Press Esc to expand]"
            Else
                Me.loutGrpFilers.Expanded = True
                Me.loutGrpFilers.Text = "Filters [Press Esc to collapse]"
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
            Me.scrnMnger.CloseWaitForm()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the printable table in a fixed column order. It starts with an auto-increment PRMKEY
    ''' beginning at 1, then every header column (default ""), then every mill column, then eight
    ''' *_COMN inward columns with zero or blank defaults. Each mill row yields at least one output
    ''' row. When chkAddRecd is checked, it yields one row per inward record: an outward with 3
    ''' inward records gives 3 rows, and one with none gives a single row with zeroed inward values.
    ''' </summary>
    Private Function PropulatePendingReport() As DataTable
        Dim dtPendLst As New DataTable("MILPENDLIST")
        Dim dtHeader As New DataTable
        Dim dtRow As DataRow
        Dim strPeriod As String = "" & Me.mskfrmDt.Text & " to " & Me.mskTodt.Text & ""
        Dim i As Integer = 0
        Dim pkcol As DataColumn
        Dim dtInward As New DataTable
        Try
            Me._ReportTable = New DataTable
            pkcol = dtPendLst.Columns.Add("PRMKEY", GetType(System.Int32))
            pkcol.AutoIncrement = True
            pkcol.AutoIncrementSeed = 1
            pkcol.AutoIncrementStep = 1
            ' The header table's first row is copied into each mill row's first output row; an
            ' empty header table throws on Rows(0) and ends the build.
            dtHeader = Me._Services.GetCompanyXReportHeader(Me.cmbCompany.EditValue, Me._CONN, Me._COMPANYID)
            Me._ReportTable = Me.GetMillData(False)
            For Each col As DataColumn In dtHeader.Columns
                dtPendLst.Columns.Add(col.ColumnName, col.DataType).DefaultValue = ""
            Next
            ' Mill column names must not repeat header or *_COMN names, because Columns.Add
            ' rejects a duplicate name.
            For Each col As DataColumn In Me._ReportTable.Columns
                dtPendLst.Columns.Add(col.ColumnName, col.DataType)
            Next
            dtPendLst.Columns.Add("INW_PCS_COMN", GetType(System.Int32)).DefaultValue = 0
            dtPendLst.Columns.Add("INW_QTY_COMN", GetType(System.Double)).DefaultValue = 0
            dtPendLst.Columns.Add("INW_SHRT_QTY_COMN", GetType(System.Double)).DefaultValue = 0
            dtPendLst.Columns.Add("INW_SHRT_PERC_COMN", GetType(System.Double)).DefaultValue = 0
            dtPendLst.Columns.Add("INW_CONQTY_COMN", GetType(System.Double)).DefaultValue = 0
            dtPendLst.Columns.Add("INW_DT_COMN", GetType(System.String)).DefaultValue = ""
            dtPendLst.Columns.Add("INW_VHNO_COMN", GetType(System.String)).DefaultValue = ""
            dtPendLst.Columns.Add("INW_GPNO_COMN", GetType(System.String)).DefaultValue = ""
            For Each row As DataRow In Me._ReportTable.Rows
                ' i is reset for every mill row. While it is 0, the first inward record fills the
                ' row that already holds the header and mill values.
                i = 0
                dtRow = dtPendLst.NewRow
                For Each col As DataColumn In dtHeader.Columns
                    dtRow.Item(col.ColumnName) = dtHeader.Rows(0).Item(col.ColumnName)
                Next
                For Each col As DataColumn In Me._ReportTable.Columns
                    dtRow.Item(col.ColumnName) = row.Item(col.ColumnName)
                Next

                If Me.chkAddRecd.Checked = True Then
                    dtInward.Reset()
                    dtInward.Clear()
                    ' The mill row's BIL_ID is matched against BTRANS.OUT_BILL_ID in the query.
                    dtInward = Me.GetInwardDetails(row.Item("BIL_ID"))
                    If dtInward.Rows.Count > 0 Then
                        For Each IDR As DataRow In dtInward.Rows
                            ' Rows for the second and later inward records copy only the
                            ' String-typed mill columns, and not CO_SHRT, OUT_CHALAN or LOTNO.
                            ' Header columns fall back to "" and numeric mill columns stay empty,
                            ' so outward pieces and quantities appear once per outward.
                            If i > 0 Then
                                dtRow = dtPendLst.NewRow
                                For Each col As DataColumn In Me._ReportTable.Columns
                                    ' The first three letters of the type name, such as "STR" from
                                    ' "STRING", pick out the String columns.
                                    If Mid(col.DataType.Name.ToUpper, 1, 3).ToUpper = "STR" Then
                                        Select Case col.ColumnName.ToUpper
                                            Case "CO_SHRT", "OUT_CHALAN", "LOTNO"
                                            Case Else
                                                dtRow.Item(col.ColumnName) = row.Item(col.ColumnName)
                                        End Select
                                    End If
                                Next

                            End If
                            dtRow.Item("INW_PCS_COMN") = IDR.Item("INW_PCS")
                            dtRow.Item("INW_QTY_COMN") = IDR.Item("INW_QTY")
                            dtRow.Item("INW_SHRT_QTY_COMN") = IDR.Item("INW_SHRT")
                            dtRow.Item("INW_SHRT_PERC_COMN") = IDR.Item("INW_SHRT_PERC")
                            dtRow.Item("INW_DT_COMN") = IDR.Item("INW_DATE")
                            dtRow.Item("INW_VHNO_COMN") = IDR.Item("INW_VHNO")

                            dtRow.Item("INW_GPNO_COMN") = IDR.Item("INW_GPNO")
                            dtRow.Item("INW_GPNO_COMN") = IDR.Item("INW_GPNO")
                            dtRow.Item("INW_CONQTY_COMN") = IDR.Item("INW_CONQTY")
                            ' After the first inward record, i is 1, so each further record starts
                            ' a new row.
                            If i = 0 Then
                                i = 1
                            End If
                            dtPendLst.Rows.Add(dtRow)
                        Next


                    Else
                        dtRow.Item("INW_PCS_COMN") = 0
                        dtRow.Item("INW_QTY_COMN") = 0
                        dtRow.Item("INW_SHRT_QTY_COMN") = 0
                        dtRow.Item("INW_SHRT_PERC_COMN") = 0
                        dtRow.Item("INW_DT_COMN") = ""
                        dtRow.Item("INW_VHNO_COMN") = ""
                        dtRow.Item("INW_GPNO_COMN") = ""
                        dtRow.Item("INW_CONQTY_COMN") = 0
                        dtPendLst.Rows.Add(dtRow)
                    End If

                Else
                    ' Without inward expansion, the inward values come from the mill row itself.
                    ' GetMillData(False) must therefore supply INW_PCS, INW_QTY, INW_SHRT,
                    ' SHRT_PERC, INW_DT, INW_VHNO, INW_GPNO and INW_CONQTY.
                    dtRow.Item("INW_PCS_COMN") = row.Item("INW_PCS")
                    dtRow.Item("INW_QTY_COMN") = row.Item("INW_QTY")
                    dtRow.Item("INW_SHRT_QTY_COMN") = row.Item("INW_SHRT")
                    dtRow.Item("INW_SHRT_PERC_COMN") = row.Item("SHRT_PERC")
                    dtRow.Item("INW_DT_COMN") = row.Item("INW_DT")
                    dtRow.Item("INW_VHNO_COMN") = row.Item("INW_VHNO")
                    dtRow.Item("INW_GPNO_COMN") = row.Item("INW_GPNO")
                    dtRow.Item("INW_CONQTY_COMN") = row.Item("INW_CONQTY")
                    dtPendLst.Rows.Add(dtRow)

                End If
            Next


        Catch ex As Exception
            ' After an error, the rows added so far are still returned, so PrintCall carries on
            ' with a partial table.
            XtraMessageBox.Show("[PropulatePendingReport]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dtRow = Nothing
            dtInward.Dispose()
            dtHeader.Dispose()
            ' The field is left pointing at a disposed table; the next call assigns a new one
            ' before using it.
            Me._ReportTable.Dispose()
        End Try
        Return dtPendLst
    End Function

    ''' <summary>
    ''' Returns the inward entries booked against one outward bill, oldest BillDate first, with the
    ''' date formatted as dd/mm/yyyy text. Filter index 3 adds a menu-type condition and index 5
    ''' limits BillDate to the From–To range; other indexes add neither. Each optional condition
    ''' ends in AND so it chains before the OUT_BILL_ID test. On error the empty table is returned.
    ''' </summary>
    Private Function GetInwardDetails(ByVal outid As Integer) As DataTable
        Dim dtInward As New DataTable
        Dim QrYStr As String = ""
        Dim MenuTypeStr As String = ""
        Dim zStr As String = ""
        Try
            If Me.rbFilters.SelectedIndex = 3 Then
                MenuTypeStr = " (btrans.`MENU_TYPE`=4102) AND "

            ElseIf Me.rbFilters.SelectedIndex = 5 Then
                ' DateTime.Parse reads the dd/MM/yyyy mask text with the current culture and
                ' re-emits it as yyyy/MM/dd for the SQL comparison. For example, 05/04/2023
                ' becomes 2023/04/05 when the culture is day-first.
                zStr = " (BILLMASTER.`BillDate` between '" & DateTime.Parse(Me.mskfrmDt.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(Me.mskTodt.Text).ToString("yyyy/MM/dd") & "') and "
            End If

            ' The LEFT JOIN keeps BTRANS rows that have no BILLMASTER match; their date and
            ' voucher come back null, and the index-5 date range drops them.
            QrYStr = "SELECT CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%d/%m/%Y') AS CHAR) AS INW_DATE," &
                    "BILLMASTER.`VoucherNo` as INW_VHNO,BILLMASTER.BILL AS INW_GPNO, " &
                    "BTRANS.PCS AS INW_PCS," &
                    "BTRANS.QTY AS INW_QTY," &
                    "BTRANS.`SHORT` AS INW_SHRT," &
                    "BTRANS.SHRT_PER AS INW_SHRT_PERC," &
                    "BTRANS.CONQTY AS INW_CONQTY " &
                    " FROM BTRANS LEFT JOIN BILLMASTER ON (`billmaster`.`TrnasID`=BTRANS.`BILLTRANSID`)" &
                    " WHERE " & IIf(MenuTypeStr.Trim.Length = 0, "", MenuTypeStr) & " " & zStr & " " & "(BTRANS.`OUT_BILL_ID`=" & outid & ")" &
                    " ORDER BY BILLMASTER.`BillDate`;"
            dtInward = Me._Services.ExecuteQuery(QrYStr, Me._CONN).Tables(0)
            Return dtInward
        Catch ex As Exception
            XtraMessageBox.Show("[GetInwardDetails]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dtInward
    End Function

#Region "Change layout"
    ''' <summary>
    ''' Opens the designer on the current report, then regenerates the document and reloads the list
    ''' so newly saved .repx files appear. It needs a report built by PrintCall; before that, the
    ''' reference is Nothing and the error message shows.
    ''' </summary>
    Private Sub bbCngLayout_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbCngLayout.ItemClick
        Try
            Me._xtraMillPendlstrepo.ShowDesignerDialog()
            Me._xtraMillPendlstrepo.CreateDocument(True)
            Me.LoadLayouts()
        Catch ex As Exception
            XtraMessageBox.Show("[Change Layout]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

    Private Sub cmbchkAccount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAccounts.Enter, cmbCompany.Enter, CMB_MENU.Enter
        ' Alt+Down opens the checked dropdown both on entering these combos and on each key press
        ' in them.
        System.Windows.Forms.SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub cmbchkAccount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbAccounts.KeyPress, cmbCompany.KeyPress, CMB_MENU.KeyPress
        System.Windows.Forms.SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub brnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me._xtraMillPendlstrepo.Print()
    End Sub

    ''' <summary>
    ''' Rebuilds the layout list with a blank first entry, then each .repx file name without its
    ''' extension in upper case; for example, Summary.repx is listed as SUMMARY. The blank entry
    ''' makes PrintCall generate bands itself. A missing folder is created instead.
    ''' </summary>
    Private Sub LoadLayouts(Optional ByVal pOptIndex As PRINTOPTION = PRINTOPTION.Nothing)
        Dim dirLayouts As IO.DirectoryInfo
        Dim strFolder As String = ""
        Dim cmbItemsIn As DevExpress.XtraEditors.Controls.ComboBoxItemCollection = Me.cmbLayout.Properties.Items
        Try
            With Me.cmbLayout
                cmbItemsIn.BeginUpdate()
                cmbItemsIn.Clear()
                cmbItemsIn.Add("")
                strFolder = My.Application.Info.DirectoryPath & "\Reports\MillPendg"
                dirLayouts = New IO.DirectoryInfo(strFolder)
                If dirLayouts.Exists Then
                    Dim files As IO.FileInfo() = dirLayouts.GetFiles("*.repx", IO.SearchOption.TopDirectoryOnly)
                    If files.Length > 0 Then
                        For i As Integer = 0 To files.Length - 1
                            cmbItemsIn.Add(files(i).Name.Replace(".repx", "").ToUpper)
                        Next
                    End If
                Else
                    dirLayouts.Create()
                End If
                ' The stored default is split on ";" and only its first part, the layout name, is
                ' used; it is selected only when it matches a listed name, otherwise the blank
                ' entry is selected.
                Dim arrPrintFm() As String = Me._COMNFUNC.GetDefaultPrintFormat(-1210, Me._COMPANYID, Me._CONN, "WIN", -1, True).Split(";")
                If arrPrintFm(0).Trim.Length > 0 Then
                    If cmbItemsIn.Contains(arrPrintFm(0)) Then
                        .Text = arrPrintFm(0)
                    Else
                        .SelectedIndex = 0
                    End If
                Else
                    .SelectedIndex = 0
                End If

            End With
        Catch ex As Exception
            MessageBox.Show("[LoadLayouts]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' EndUpdate runs in Finally so the item list is unlocked even after an error.
            cmbItemsIn.EndUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' Refills the condition-type and operator lists to suit the selected column's type, using the
    ''' first three letters returned by GetColDataType. An empty result clears and disables the
    ''' inputs, "STR" offers text matches, and "DAT" offers date compare. Any other type gets
    ''' numeric comparison operators. Every non-empty case preselects its first entry.
    ''' </summary>
    Private Sub cmbCondCols_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCondCols1.SelectedIndexChanged
        Me.cmbCondType1.Properties.BeginUpdate()
        Me.cmbCondType1.Properties.Items.Clear()
        Me.cmbOperator.Properties.BeginUpdate()
        Me.cmbOperator.Properties.Items.Clear()
        Me.cmbCondType1.Enabled = True
        Me.txtCondText1.Enabled = True
        Me.cmbOperator.Enabled = True
        Select Case Mid(Me.GetColDataType(Me.cmbCondCols1.SelectedItem), 1, 3)
            Case ""
                Me.cmbCondType1.Text = ""
                Me.txtCondText1.Text = ""
                Me.cmbCondType1.Enabled = False
                Me.txtCondText1.Enabled = False
                Me.cmbOperator.Text = ""
                Me.cmbOperator.Enabled = False
            Case "STR"
                Me.cmbCondType1.Properties.Items.Add("Contains")
                Me.cmbCondType1.Properties.Items.Add("Compare")
                Me.cmbCondType1.Properties.Items.Add("Start With")
                Me.cmbCondType1.Properties.Items.Add("End With")
                Me.cmbCondType1.SelectedIndex = 0
                Me.cmbOperator.Properties.Items.Add("And")
                Me.cmbOperator.Properties.Items.Add("Or")
                Me.cmbOperator.SelectedIndex = 0
            Case "DAT"
                Me.cmbCondType1.Properties.Items.Add("Date Compare")
                Me.cmbCondType1.SelectedIndex = 0
                Me.cmbOperator.Properties.Items.Add("And")
                Me.cmbOperator.Properties.Items.Add("Or")
                Me.cmbOperator.SelectedIndex = 0
            Case Else
                Me.cmbCondType1.Properties.Items.Add("=")
                Me.cmbCondType1.Properties.Items.Add(">")
                Me.cmbCondType1.Properties.Items.Add(">=")
                Me.cmbCondType1.Properties.Items.Add("<")
                Me.cmbCondType1.Properties.Items.Add("<=")
                Me.cmbCondType1.Properties.Items.Add("<>")
                Me.cmbCondType1.SelectedIndex = 0
                Me.cmbOperator.Properties.Items.Add("And")
                Me.cmbOperator.Properties.Items.Add("Or")
                Me.cmbOperator.SelectedIndex = 0
        End Select
        Me.cmbCondType1.Properties.EndUpdate()
        Me.cmbOperator.Properties.EndUpdate()

    End Sub
End Class
