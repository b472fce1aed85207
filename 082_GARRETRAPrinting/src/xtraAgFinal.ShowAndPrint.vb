' Builds and previews the agency final report inside an MDI child form. XShow stores the company
' and user, then SetCtrls fills the filter controls, reads the report's columns from
' GetAGFinal(True) to fill the condition and sort pickers, and loads the saved layouts. If setup
' fails, the form is torn down by CloseMe. Show (or F5) runs PrintCall, which flattens the company
' header, the report rows and the add/less columns into one table through PropulatePendingReport,
' binds it to a new xtraAgFinalrepo and shows it in the preview control. The chosen .repx layout
' under Reports\AGFINAL is stored as the default and restored by LoadLayouts, while _ReportTable
' and _xtraAgFinalrepo carry state between these steps.
Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators

Partial Public Class xtraAgFinal
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' The company, user and MDI parent must be stored before SetCtrls runs, since the filter lists
    ''' and default date are read with _COMPANYID and _USERID.
    ''' </summary>
    Public Sub XShow(ByVal parant As System.Windows.Forms.Form, ByVal companyid As Int32, ByVal UserID As Integer)

        Me.Text = "Agency Final Report"

        _COMPANYID = companyid
        Me.MdiParent = parant
        _USERID = UserID

        ' On a setup error SetCtrls has already shown a message and returns False, so the form is
        ' disposed without ever being shown.
        If SetCtrls() = True Then

            Me.Show()


        Else

            CloseMe()

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when every step up to LoadLayouts completes; any exception leaves the
    ''' result False.
    ''' </summary>
    Private Function SetCtrls() As Boolean

        SetCtrls = False
        Try
            Me.loutGrpFilers.Text = "Filters [Press Esc to collapse]"
            Me.cmbMode.SelectedIndex = 0
            ' The from-date defaults to what validator.GetCompanyPediodStart returns for this
            ' company; the to-date defaults to today as day/month/year text.
            Me.mskfrmDt.Text = validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
            Me.mskTodt.Text = Now.Date.ToString("dd/MM/yyyy")
            common.SetAccountCheckedComboList(Me.cmbCustmr, Enumerations.ACCOUNTTYPES.CUSTOMER, _COMPANYID, _CONN, True)
            common.SetCityCheckedComboList(Me.cmbCustmrCity, _CONN)
            common.SetStateCheckedComboList(Me.cmbCustmrState, _CONN, False)
            common.SetAccountCheckedComboList(Me.cmbSupplr, Enumerations.ACCOUNTTYPES.SUPPLIER, _COMPANYID, _CONN, True)
            common.SetCityCheckedComboList(Me.cmbSupplrCity, _CONN)
            common.SetAreaCheckedComboList(Me.cmbArea, _CONN)

            common.SetCompanyCheckedCmbList(Me.cmbCompany, _COMPANYID, _CONN, _USERID, "", False, True, "")

            common.SetACGroupCmbList(Me.cmbAcGroups, _CONN, False, TextEditStyles.HideTextEditor)
            Me.cmbAcGroups.SelectedIndex = 0


            _ReportTable = New Data.DataTable
            ' GetAGFinal(True) is used here only for its columns, which feed the condition and
            ' sort pickers; the New table on the line above is replaced at once.
            _ReportTable = GetAGFinal(True)
            Me.cmbCondCols1.Properties.BeginUpdate()
            Me.cmbCondCols1.Properties.Items.Clear()
            Me.cmbCondCols2.Properties.BeginUpdate()
            Me.cmbCondCols2.Properties.Items.Clear()
            Me.cmbSortCols.Properties.BeginUpdate()
            Me.cmbSortCols.Properties.Items.Clear()

            ' "NONE" sits at index 0 of each picker and means no condition or sort; GetColDataType
            ' maps it to an empty type, which disables the matching condition inputs.
            Me.cmbCondCols1.Properties.Items.Add("NONE")
            Me.cmbCondCols2.Properties.Items.Add("NONE")
            Me.cmbSortCols.Properties.Items.Add("NONE")


            For Each COL As DataColumn In _ReportTable.Columns
                ' Columns whose names contain "_HEADER" are left out, so they can't be chosen for
                ' conditions or sorting.
                If COL.ColumnName.Contains("_HEADER") = False Then
                    Me.cmbCondCols1.Properties.Items.Add(COL.ColumnName)
                    Me.cmbCondCols2.Properties.Items.Add(COL.ColumnName)
                    Me.cmbSortCols.Properties.Items.Add(COL.ColumnName)
                End If


            Next

            Me.cmbCondCols1.Properties.EndUpdate()
            Me.cmbCondCols2.Properties.EndUpdate()
            Me.cmbSortCols.Properties.EndUpdate()

            ' For the two condition pickers, setting index 0 fires their SelectedIndexChanged
            ' handlers, which with "NONE" clear and disable the condition inputs.
            Me.cmbCondCols1.SelectedIndex = 0
            Me.cmbCondCols2.SelectedIndex = 0
            Me.cmbSortCols.SelectedIndex = 0


            ' The folder has to exist before LoadLayouts lists .repx files in it and before
            ' PrintCall writes AGFinal.xml there.
            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Reports\AGFINAL") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Reports\AGFINAL")
            End If

            LoadLayouts()
            SetCtrls = True

        Catch ex As Exception

            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            ' The table is disposed whether or not setup succeeded; _ReportTable still refers to
            ' it afterwards and GetColDataType reads its Columns until PrintCall replaces it.
            If IsNothing(_ReportTable) = False Then _ReportTable.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Teardown shared by a failed XShow and by FormClosing; errors while disposing are swallowed,
    ''' and the Finally still closes _CONN whenever it is not already closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            If Not IsNothing(_ReportTable) Then _ReportTable.Dispose()
            common = Nothing
            _COMNFUNC = Nothing
            validator = Nothing
            _Services = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)


        Catch ex As Exception

        Finally
            If IsNothing(_CONN) = False Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If


        End Try


    End Sub

    ''' <summary>
    ''' Closing by F9, btnClose or the window itself all pass through here to CloseMe.
    ''' </summary>
    Private Sub ag_despletter_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.CloseMe()

    End Sub

    Private Sub ag_displetter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Each shortcut acts only with no Ctrl, Shift or Alt held: F9 closes the form, F5 rebuilds
        ' the report, Esc toggles the filter group.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then
            btnShow.PerformClick()
        End If
        If Not e.Alt And Not e.Control And Not e.Shift And e.KeyCode = Keys.Escape Then
            ' The caption always tells the user what the next Esc press will do.
            If Me.loutGrpFilers.Expanded = False Then
                Me.loutGrpFilers.Expanded = True
                Me.loutGrpFilers.Text = "Filters [Press Esc to collapse]"
            Else
                Me.loutGrpFilers.Expanded = False
                Me.loutGrpFilers.Text = "Filters [Press Esc to expand]"
            End If
        End If


    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()


    End Sub

    ''' <summary>
    ''' Puts the caret at the start of the date field on entry, so typing fills the date from its
    ''' first character.
    ''' </summary>
    Private Sub conFrom_Enter(sender As Object, e As EventArgs) Handles mskTodt.Enter, mskfrmDt.Enter
        SendKeys.Send("{HOME}")

    End Sub

    Private Sub conFrom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles mskTodt.KeyPress, mskfrmDt.KeyPress
        ' Keys.Enter equals the carriage-return code 13, so pressing Enter in a date field moves
        ' on like Tab.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub btnShow_Click(sender As Object, e As EventArgs) Handles btnShow.Click
        PrintCall()

    End Sub

    ''' <summary>
    ''' Rebuilds the report from scratch on each call: the previous report is detached from the
    ''' preview and disposed, then a fresh xtraAgFinalrepo is bound to newly built data.
    ''' </summary>
    Private Sub PrintCall()

        Dim DsPENDLST As New DataSet("PENDLIST")
        Try
            scrnMnger.ShowWaitForm()
            Cursor = Cursors.Default


            If _xtraAgFinalrepo IsNot Nothing Then
                ' Detaching first keeps the preview control from pointing at a disposed printing
                ' system.
                pCtrls.PrintingSystem = Nothing
                _xtraAgFinalrepo.Dispose()
            End If
            _xtraAgFinalrepo = New xtraAgFinalrepo

            DsPENDLST.Tables.Clear()

            DsPENDLST.Tables.Add(PropulatePendingReport)

            ' The data is also written to AGFinal.xml on each run, overwriting the previous file;
            ' only the data goes out, not the schema.
            DsPENDLST.WriteXml(My.Application.Info.DirectoryPath & "\Reports\AGFINAL\AGFinal.xml", XmlWriteMode.IgnoreSchema)


            ' An empty table, including the one PropulatePendingReport leaves after an error,
            ' skips layout saving and preview and reopens the filters instead.
            If DsPENDLST.Tables(0).Rows.Count > 0 Then

                ' Stores the current layout name as the default under the same key arguments
                ' LoadLayouts passes to GetDefaultPrintFormat, so the choice comes back next time
                ' the form opens.
                _COMNFUNC.SetDefaultPrintFormat(-1311, _COMPANYID, Me.cmbLayout.Text, _CONN, "WIN", -1)

                ' The blank first item of cmbLayout means no saved layout; the report then keeps
                ' its built-in design.
                If Me.cmbLayout.Text.Trim.Length > 0 Then
                    _xtraAgFinalrepo.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\AGFINAL\" & Me.cmbLayout.Text & ".repx")
                End If
                _xtraAgFinalrepo.DataSource = DsPENDLST
                pCtrls.PrintingSystem = _xtraAgFinalrepo.PrintingSystem
                ' CreateDocument(True) builds pages in the background, so PrintCall can return
                ' before every page is ready.
                _xtraAgFinalrepo.CreateDocument(True)
                Me.loutGrpFilers.Expanded = False
                Me.loutGrpFilers.Text = "Filters [Press Esc to expand]"
            Else
                Me.loutGrpFilers.Expanded = True
                Me.loutGrpFilers.Text = "Filters [Press Esc to collapse]"
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception

            XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            Me.Cursor = Cursors.Default
            Me.scrnMnger.CloseWaitForm()
        End Try


    End Sub

    ''' <summary>
    ''' Columns come in this order: an auto-numbered PRMKEY starting at 1, the company header
    ''' columns (default ""), the report columns from GetAGFinal(False), then the add/less columns
    ''' from SetAddLessColums (default 0). Names must be distinct across the three sources, since a
    ''' repeated name makes Columns.Add throw and the Catch empties the table.
    ''' </summary>
    Private Function PropulatePendingReport() As DataTable
        PropulatePendingReport = New DataTable("AGFINAL")
        Dim _HeaderTable As New Data.DataTable
        Dim _ColumnTable As New Data.DataTable
        Dim _ReportRow As Data.DataRow
        Dim DateRange As String = mskfrmDt.Text & " to " & mskTodt.Text
        Try
            _ReportTable = New Data.DataTable
            Dim COL As DataColumn
            COL = PropulatePendingReport.Columns.Add("PRMKEY", GetType(Integer))
            COL.AutoIncrement = True
            COL.AutoIncrementSeed = 1
            COL.AutoIncrementStep = 1

            _HeaderTable = _Services.GetCompanyXReportHeader(Me.cmbCompany.EditValue, _CONN, _COMPANYID)
            ' From here on _ReportTable holds the report data, so after the first Show
            ' GetColDataType reads this table's columns instead of those loaded in SetCtrls.
            _ReportTable = GetAGFinal(False)
            _ColumnTable = SetAddLessColums()

            For Each xCOL As DataColumn In _HeaderTable.Columns
                PropulatePendingReport.Columns.Add(xCOL.ColumnName, xCOL.DataType).DefaultValue = ""
            Next

            For Each xCOL As DataColumn In _ReportTable.Columns
                PropulatePendingReport.Columns.Add(xCOL.ColumnName, xCOL.DataType)
            Next

            For Each xCOL As DataColumn In _ColumnTable.Columns
                PropulatePendingReport.Columns.Add(xCOL.ColumnName, xCOL.DataType).DefaultValue = 0
            Next

            For Each RROW As Data.DataRow In _ReportTable.Rows
                _ReportRow = PropulatePendingReport.NewRow

                ' Row 0 of the header table is copied into every report row, so each row carries
                ' the company heading; a header table with no rows throws here and ends in the
                ' Catch.
                For Each xCOL As DataColumn In _HeaderTable.Columns
                    _ReportRow(xCOL.ColumnName) = _HeaderTable.Rows(0)(xCOL.ColumnName)
                Next

                For Each xCOL As DataColumn In _ReportTable.Columns

                    Select Case xCOL.ColumnName.ToUpper
                        ' ENTRY_TYPE holds the name of a target column, and the row's AMOUNT is
                        ' written there instead of ENTRY_TYPE being copied. For example ENTRY_TYPE
                        ' "X" with AMOUNT 250 puts 250 into column X, the other add/less columns
                        ' keep 0, and the ENTRY_TYPE column stays empty. A value naming no column
                        ' throws and ends in the Catch.
                        Case Is = "ENTRY_TYPE"

                            _ReportRow.Item(RROW.Item(xCOL.ColumnName)) = RROW.Item("AMOUNT")

                        Case Else
                            _ReportRow(xCOL.ColumnName) = RROW(xCOL.ColumnName)
                    End Select


                Next

                PropulatePendingReport.Rows.Add(_ReportRow)
            Next

        Catch ex As Exception

            ' After an error the partly filled table is emptied, so PrintCall neither previews it
            ' nor saves the layout default.
            XtraMessageBox.Show("[PropulatePendingReport]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            PropulatePendingReport.Rows.Clear()

        Finally
            ' Only the three source tables are disposed; the returned table stays alive for the
            ' DataSet built in PrintCall.
            _ReportRow = Nothing
            _HeaderTable.Dispose()
            _ColumnTable.Dispose()
            _ReportTable.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Opens the designer on the report built by the last PrintCall, regenerates it with any
    ''' changes, and relists layouts so a newly saved .repx shows up in cmbLayout.
    ''' </summary>
    Private Sub bbCngLayout_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbCngLayout.ItemClick

        Try
            XtraReportDesignerExtensions.ShowDesignerDialog(_xtraAgFinalrepo)

            _xtraAgFinalrepo.CreateDocument(True)

            LoadLayouts()

        Catch ex As Exception

            XtraMessageBox.Show("[Change Layout]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

    End Sub

    Private Sub cmbchkAccount_Enter(sender As Object, e As EventArgs) Handles cmbSupplr.Enter, cmbCompany.Enter, cmbCustmr.Enter
        ' Sends Alt+Down so the checked list drops open as soon as the field is entered or typed
        ' into.
        SendKeys.Send("%{DOWN}")

    End Sub

    Private Sub cmbchkAccount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbSupplr.KeyPress, cmbCompany.KeyPress, cmbCustmr.KeyPress
        SendKeys.Send("%{DOWN}")

    End Sub

    Private Sub brnPrint_Click(sender As Object, e As EventArgs)
        ' Sends the report from the last PrintCall straight to the printer.
        XtraReportPreviewExtensions.Print(_xtraAgFinalrepo)

    End Sub
    ''' <summary>
    ''' Rebuilds cmbLayout from the .repx files in Reports\AGFINAL, then selects the stored default
    ''' layout if it is still on the list.
    ''' </summary>
    Private Sub LoadLayouts(Optional ByVal pOptIndex As Enumerations.PRINTOPTION = -1)

        Dim lcArr() As String

        Dim colItems As ComboBoxItemCollection

        Dim templatefolder As String = ""

        Dim templatedir As DirectoryInfo

        Dim AllExcelWorkBooksFiles As FileInfo()


        colItems = cmbLayout.Properties.Items

        Try

            With cmbLayout
                colItems.BeginUpdate()

                colItems.Clear()

                ' The blank first item stands for no layout and is the fallback selection.
                colItems.Add("")

                templatefolder = My.Application.Info.DirectoryPath & "\Reports\AGFINAL"

                templatedir = New DirectoryInfo(templatefolder)

                If templatedir.Exists Then

                    AllExcelWorkBooksFiles = templatedir.GetFiles("*.repx", SearchOption.TopDirectoryOnly)

                    If AllExcelWorkBooksFiles.Length > 0 Then

                        For I As Integer = 0 To AllExcelWorkBooksFiles.Length - 1

                            ' Names are listed upper-cased and without the extension; PrintCall
                            ' appends ".repx" again when loading the chosen file.
                            colItems.Add(AllExcelWorkBooksFiles(I).Name.Replace(".repx", "").ToUpper)

                        Next

                    End If
                Else
                    templatedir.Create()
                End If


                ' Only the text before the first ';' of the stored default is used, as the layout
                ' name.
                lcArr = _COMNFUNC.GetDefaultPrintFormat(-1311, _COMPANYID, _CONN, "WIN", -1, True).Split(";"c)

                If lcArr(0).Trim.Length > 0 Then

                    ' A stored default whose file is no longer listed falls back to the blank
                    ' item.
                    If colItems.Contains(CStr(lcArr(0))) Then

                        .Text = CStr(lcArr(0))

                    Else
                        .SelectedIndex = 0
                    End If


                Else
                    .SelectedIndex = 0
                End If

            End With

        Catch ex As Exception
            MessageBox.Show("[LoadLayouts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

            ' EndUpdate sits in the Finally so the list leaves update mode even when listing files
            ' or reading the default fails.
            colItems.EndUpdate()

            Erase AllExcelWorkBooksFiles

            templatedir = Nothing

            Erase lcArr
        End Try

    End Sub

    ''' <summary>
    ''' Fills the first condition's comparison list by the chosen column's type, and also the AND/OR
    ''' joiner between the two conditions, which only this handler sets.
    ''' </summary>
    Private Sub cmbCondCols_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCondCols1.SelectedIndexChanged

        Me.cmbCondType1.Properties.BeginUpdate()
        Me.cmbCondType1.Properties.Items.Clear()
        Me.cmbOperator.Properties.BeginUpdate()
        Me.cmbOperator.Properties.Items.Clear()
        Me.cmbCondType1.Enabled = True
        Me.txtCondText1.Enabled = True
        Me.cmbOperator.Enabled = True
        ' The first three letters of the type name pick the branch: String gives "STR", DateTime
        ' gives "DAT", Int32 ("INT") and Decimal ("DEC") fall to Case Else, and "NONE" or a failed
        ' lookup gives "".
        Dim LShortTYPE As String = Mid(GetColDataType(Me.cmbCondCols1.SelectedItem), 1, 3)

        Select Case LShortTYPE

            Case Is = ""
                Me.cmbCondType1.Text = ""
                Me.txtCondText1.Text = ""
                Me.cmbCondType1.Enabled = False
                Me.txtCondText1.Enabled = False
                Me.cmbOperator.Text = ""
                Me.cmbOperator.Enabled = False
            Case Is = "STR"
                Me.cmbCondType1.Properties.Items.Add(("Contains"))
                Me.cmbCondType1.Properties.Items.Add(("Compare"))
                Me.cmbCondType1.Properties.Items.Add(("Start With"))
                Me.cmbCondType1.Properties.Items.Add(("End With"))
                Me.cmbCondType1.SelectedIndex = 0

                Me.cmbOperator.Properties.Items.Add(("AND"))
                Me.cmbOperator.Properties.Items.Add(("OR"))
                Me.cmbOperator.SelectedIndex = 0
            Case Is = "DAT"
                Me.cmbCondType1.Properties.Items.Add(("Date Compare"))

                Me.cmbCondType1.SelectedIndex = 0

                Me.cmbOperator.Properties.Items.Add(("AND"))
                Me.cmbOperator.Properties.Items.Add(("OR"))
                Me.cmbOperator.SelectedIndex = 0
            Case Else
                Me.cmbCondType1.Properties.Items.Add(("="))
                Me.cmbCondType1.Properties.Items.Add((">"))
                Me.cmbCondType1.Properties.Items.Add((">="))
                Me.cmbCondType1.Properties.Items.Add(("<"))
                Me.cmbCondType1.Properties.Items.Add(("<="))
                Me.cmbCondType1.Properties.Items.Add(("<>"))
                Me.cmbCondType1.SelectedIndex = 0

                Me.cmbOperator.Properties.Items.Add(("AND"))
                Me.cmbOperator.Properties.Items.Add(("OR"))
                Me.cmbOperator.SelectedIndex = 0
        End Select
        Me.cmbCondType1.Properties.EndUpdate()
        Me.cmbOperator.Properties.EndUpdate()


    End Sub

    ''' <summary>
    ''' Builds the same type-based list as for the first condition, without the AND/OR joiner.
    ''' </summary>
    Private Sub cmbCondCols2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCondCols2.SelectedIndexChanged

        Me.cmbCondType2.Properties.BeginUpdate()
        Me.cmbCondType2.Properties.Items.Clear()
        Me.cmbCondType2.Enabled = True
        Me.txtCondText2.Enabled = True
        Dim LShortTYPE As String = Mid(GetColDataType(Me.cmbCondCols2.SelectedItem), 1, 3)

        Select Case LShortTYPE

            Case Is = ""
                Me.cmbCondType2.Text = ""
                Me.txtCondText2.Text = ""
                Me.cmbCondType2.Enabled = False
                Me.txtCondText2.Enabled = False
            Case Is = "STR"
                Me.cmbCondType2.Properties.Items.Add(("Contains"))
                Me.cmbCondType2.Properties.Items.Add(("Compare"))
                Me.cmbCondType2.Properties.Items.Add(("Start With"))
                Me.cmbCondType2.Properties.Items.Add(("End With"))
                Me.cmbCondType2.SelectedIndex = 0
            Case Is = "DAT"
                Me.cmbCondType2.Properties.Items.Add(("Date Compare"))
                Me.cmbCondType2.SelectedIndex = 0
            Case Else
                Me.cmbCondType2.Properties.Items.Add(("="))
                Me.cmbCondType2.Properties.Items.Add((">"))
                Me.cmbCondType2.Properties.Items.Add((">="))
                Me.cmbCondType2.Properties.Items.Add(("<"))
                Me.cmbCondType2.Properties.Items.Add(("<="))
                Me.cmbCondType2.Properties.Items.Add(("<>"))
                Me.cmbCondType2.SelectedIndex = 0
        End Select
        Me.cmbCondType2.Properties.EndUpdate()

    End Sub
    ''' <summary>
    ''' Returns the upper-cased .NET type name of a column in _ReportTable, or "" for "NONE"; a name
    ''' missing from the table makes Columns(...) return Nothing, the error is shown and ""
    ''' returned.
    ''' </summary>
    Private Function GetColDataType(ByVal ColName As String) As String
        GetColDataType = ""
        Try

            If ColName.Trim.ToUpper = "NONE" Then
                ' Exit Try skips the lookup and leaves the "" set above as the result.
                Exit Try
            End If
            GetColDataType = _ReportTable.Columns(ColName).DataType.Name.ToUpper

        Catch ex As Exception
            GetColDataType = ""

            XtraMessageBox.Show("[GetColDataType]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try
    End Function

End Class
