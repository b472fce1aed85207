' Builds the data and controls for a broker pending-bill report: GetBillDetails merges four kinds
' of ledger rows for one broker into a single fixed-column table, and LoadLayouts lists the saved
' .repx layouts and preselects the stored default. The layout button opens the designer on the
' shared report object _xtraAgPendlstrepo, regenerates it and then reloads the layout list, so the
' list follows the files on disk. The filter combos cascade: picking a column asks GetColDataType
' for its type in _ReportTable, and the first three letters of that type choose which comparison
' and operator choices are offered.
Imports GARRETRA.Common
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.Enumerations
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class xtraAgPendlst
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns a table with one row per matching ledger entry for the given broker id. Amounts are
    ''' split into separate columns by entry kind, so totals per kind can be summed down a column.
    ''' On any error a message is shown and the table is still returned, holding whatever rows were
    ''' added before the failure.
    ''' </summary>
    Private Function GetBillDetails(ByVal billid As Integer) As DataTable

        Dim BPURINFO As New DataTable
        Dim sSql As String = ""
        Dim BILLINFO As New DataTable
        Dim AmtJrCashW As Double = 0
        Dim AmtJour As Double = 0
        Dim row As DataRow

        Try
            ' Every column except BDT_COMN gets a default, so a new row starts with zeros and
            ' blank strings; BDT_COMN stays DBNull until a date is copied in.
            BillInfo.Columns.Add("BNO_COMN", GetType(String)).DefaultValue = ""
            BillInfo.Columns.Add("BDT_COMN", GetType(Date))
            BillInfo.Columns.Add("BIL_AMT_COMN", GetType(Double)).DefaultValue = 0
            BillInfo.Columns.Add("RECDAMT_COMN", GetType(Double)).DefaultValue = 0
            BillInfo.Columns.Add("RECDDT_COMN", GetType(String)).DefaultValue = ""
            BillInfo.Columns.Add("RGAMT_COMN", GetType(Double)).DefaultValue = 0
            BillInfo.Columns.Add("RGPAID_COMN", GetType(Double)).DefaultValue = 0
            BillInfo.Columns.Add("REMARKS_COMN", GetType(String)).DefaultValue = ""

            ' Four UNION ALL branches feed one shape. TypeID 0 rows take NetAmount from billmaster
            ' as BIL_AMT and CrAmount as RGAMT. ALBehavior 'RGB' rows put CrAmount in RGAMT, 'RGP'
            ' rows put it in RGPAID, and TypeID -1 rows put it in RECDAMT; these three also format
            ' the date as dd/mm/yyyy in RECDDT. For example, a TypeID -1 row of 500 gives BIL_AMT
            ' 0 and RECDAMT 500. A row matching two branches appears twice.
            sSql = "SELECT `recdtrn_trans_ag`.`BillOrChqDate` as BDT,recdtrn_trans_ag.`BillOrCheqNo` AS BNO,SPACE(1) AS RECDDT,billmaster.`NetAmount` as BIL_AMT,0 AS RECDAMT,recdtrn_trans_ag.`CrAmount` AS RGAMT, 0 AS RGPAID,recdtrn_trans_ag.`Remarks` AS REMARKS" _
                  & " FROM recdtrn_trans_ag left join billmaster on (billmaster.`TrnasID`=recdtrn_trans_ag.`BillID`)" _
                  & " WHERE (recdtrn_trans_ag.`TypeID`=0) and (recdtrn_trans_ag.`Broker`=" & billid & ")" _
                  & " UNION ALL SELECT `recdtrn_trans_ag`.`BillOrChqDate` as BDT,recdtrn_trans_ag.`BillOrCheqNo` AS BNO,CAST(DATE_FORMAT(`recdtrn_trans_ag`.`BillOrChqDate`,'%d/%m/%Y') AS CHAR) AS RECDDT," _
                  & " 0 as BIL_AMT,0 AS RECDAMT,recdtrn_trans_ag.`CrAmount` AS RGAMT, 0 AS RGPAID,recdtrn_trans_ag.`Remarks` AS REMARKS" _
                  & " FROM recdtrn_trans_ag WHERE (recdtrn_trans_ag.`ALBehavior`='RGB') and (recdtrn_trans_ag.`Broker`=" & billid & ")" _
                  & " UNION ALL SELECT `recdtrn_trans_ag`.`BillOrChqDate` as BDT,recdtrn_trans_ag.`BillOrCheqNo` AS BNO,CAST(DATE_FORMAT(`recdtrn_trans_ag`.`BillOrChqDate`,'%d/%m/%Y') AS CHAR) AS RECDDT,0 as BIL_AMT,0 AS RECDAMT,0 AS RGAMT,recdtrn_trans_ag.`CrAmount` AS RGPAID,recdtrn_trans_ag.`Remarks` AS REMARKS" _
                  & " FROM recdtrn_trans_ag WHERE (recdtrn_trans_ag.`ALBehavior`='RGP') and (recdtrn_trans_ag.`Broker`=" & billid & ")" _
                  & " UNION ALL SELECT `recdtrn_trans_ag`.`BillOrChqDate` as BDT,recdtrn_trans_ag.`BillOrCheqNo` AS BNO,CAST(DATE_FORMAT(`recdtrn_trans_ag`.`BillOrChqDate`,'%d/%m/%Y') AS CHAR) AS RECDDT," _
                  & " 0 as BIL_AMT,recdtrn_trans_ag.`crAmount` AS RECDAMT,0 AS RGAMT, 0 AS RGPAID, recdtrn_trans_ag.`Remarks` AS REMARKS" _
                  & " FROM recdtrn_trans_ag WHERE (recdtrn_trans_ag.`TypeID`=-1) and " _
                  & " (recdtrn_trans_ag.`Broker`=" & billid & ");"

            ' Only the first result table is read; its aliased column names are what the copy loop
            ' below expects.
            BPURINFO = _Services.ExecuteQuery(sSql, _CONN).Tables(0)

            If BPURINFO.Rows.Count > 0 Then
                ' Each source row is copied field by field into the renamed *_COMN columns,
                ' keeping the query's row order.
                For Each dr As DataRow In BPURINFO.Rows
                    With BillInfo
                        row = .NewRow
                        row("BNO_COMN") = dr("BNO")
                        row("BDT_COMN") = dr("BDT")
                        row("BIL_AMT_COMN") = dr("BIL_AMT")
                        row("RECDAMT_COMN") = dr("RECDAMT")
                        row("RECDDT_COMN") = dr("RECDDT")
                        row("RGAMT_COMN") = dr("RGAMT")
                        row("RGPAID_COMN") = dr("RGPAID")
                        row("REMARKS_COMN") = dr("REMARKS")
                        .Rows.Add(row)
                    End With
                Next
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetBillDetails]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            row = Nothing
            ' BPURINFO starts as a new empty table, so this Dispose has an object even when the
            ' query throws before assignment.
            BPURINFO.Dispose()
        End Try
        Return BillInfo
    End Function

    ''' <summary>
    ''' Opens the layout designer on the live report and rebuilds the document afterwards. It then
    ''' rescans the layout folder so the combo shows the .repx files now present.
    ''' </summary>
    Private Sub bbCngLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbCngLayout.ItemClick
        Try
            _xtraAgPendlstrepo.ShowDesignerDialog()

            _xtraAgPendlstrepo.CreateDocument(True)

            LoadLayouts()
        Catch ex As Exception
            XtraMessageBox.Show("[Change Layout]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Sending Alt+Down opens the dropdown as soon as one of these combos gains focus.
    ''' </summary>
    Private Sub cmbchkAccount_Enter(sender As Object, e As EventArgs) Handles CMB_SUPPLIER.Enter, CMB_COMPANY.Enter, CMB_CUSTOMER.Enter
        SendKeys.Send("%{DOWN}")
    End Sub

    ''' <summary>
    ''' Each key press sends Alt+Down again, so the list stays open while the user types.
    ''' </summary>
    Private Sub cmbchkAccount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CMB_SUPPLIER.KeyPress, CMB_COMPANY.KeyPress, CMB_CUSTOMER.KeyPress
        SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub brnPrint_Click(sender As Object, e As EventArgs)
        _xtraAgPendlstrepo.Print()
    End Sub

    ''' <summary>
    ''' Fills CMB_LAYOUT from the AGPendig report folder and selects the company's default layout
    ''' when it is one of the listed entries. EndUpdate runs in Finally so the list is released even
    ''' when loading fails.
    ''' </summary>
    Private Sub LoadLayouts(Optional ByVal pOptIndex As PRINTOPTION = -1)
        Dim strDir As String = ""
        Dim dirReports As DirectoryInfo
        Dim allFiles() As FileInfo
        Dim defaultprintformat() As String

        With CMB_LAYOUT.Properties.Items
            Try
                Dim layoutList As DevExpress.XtraEditors.ComboBoxEdit
                layoutList = CMB_LAYOUT

                .BeginUpdate()
                .Clear()
                ' A blank first entry is always present, so index 0 is the fallback selection when
                ' there is no usable default.
                .Add("")

                strDir = My.Application.Info.DirectoryPath & "\Reports\AGPendig"

                dirReports = New DirectoryInfo(strDir)

                If dirReports.Exists Then
                    allFiles = dirReports.GetFiles("*.repx", SearchOption.TopDirectoryOnly)
                    If allFiles.Length > 0 Then
                        For i As Integer = 0 To allFiles.Length - 1
                            ' Names are shown without the extension and in upper case, e.g.
                            ' "Summary.repx" becomes "SUMMARY".
                            .Add(allFiles(i).Name.Replace(".repx", "").ToUpper)
                        Next
                    End If
                Else
                    ' A missing folder is created, so this load lists only the blank entry and
                    ' later loads find the folder.
                    dirReports.Create()
                End If

                ' The stored format is a ';'-separated string, and only its first field is used as
                ' the layout name. If that field is blank or not in the list, the blank entry is
                ' selected instead.
                defaultprintformat = common.GetDefaultPrintFormat(-1310, _COMPANYID, _CONN, "WIN", -1, True).Split(";"c)
                If defaultprintformat(0).Trim.Length > 0 Then
                    If .Contains(defaultprintformat(0)) Then
                        layoutList.Text = defaultprintformat(0)
                    Else
                        layoutList.SelectedIndex = 0
                    End If
                Else
                    layoutList.SelectedIndex = 0
                End If
            Catch ex As Exception
                MessageBox.Show("[LoadLayouts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                .EndUpdate()
                allFiles = Nothing
                dirReports = Nothing
                defaultprintformat = Nothing

            End Try
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds the first condition's comparison list and its AND/OR operator list from the chosen
    ''' column's type. With no resolvable type, all three inputs are cleared and disabled.
    ''' </summary>
    Private Sub cmbCondCols_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCondCols1.SelectedIndexChanged
        cmbCondType1.Properties.BeginUpdate()
        cmbCondType1.Properties.Items.Clear()
        cmbOperator.Properties.BeginUpdate()
        cmbOperator.Properties.Items.Clear()
        cmbCondType1.Enabled = True
        txtCondText1.Enabled = True
        cmbOperator.Enabled = True
        ' Only the first three letters of the type name are matched: "STRING" gives STR,
        ' "DATETIME" gives DAT, and anything else, such as "DOUBLE" or "INT32", falls to the
        ' numeric operators.
        Select Case Mid(Me.GetColDataType(CStr(cmbCondCols1.SelectedItem)), 1, 3)
            Case ""
                cmbCondType1.Text = ""
                txtCondText1.Text = ""
                cmbCondType1.Enabled = False
                txtCondText1.Enabled = False
                cmbOperator.Text = ""
                cmbOperator.Enabled = False
            Case "STR"
                cmbCondType1.Properties.Items.Add("Contains")
                cmbCondType1.Properties.Items.Add("Compare")
                cmbCondType1.Properties.Items.Add("Start With")
                cmbCondType1.Properties.Items.Add("End With")
                cmbCondType1.SelectedIndex = 0

                cmbOperator.Properties.Items.Add("AND")
                cmbOperator.Properties.Items.Add("OR")
                cmbOperator.SelectedIndex = 0
            Case "DAT"
                cmbCondType1.Properties.Items.Add("Date Compare")
                cmbCondType1.SelectedIndex = 0

                cmbOperator.Properties.Items.Add("AND")
                cmbOperator.Properties.Items.Add("OR")
                cmbOperator.SelectedIndex = 0
            Case Else
                cmbCondType1.Properties.Items.Add("=")
                cmbCondType1.Properties.Items.Add(">")
                cmbCondType1.Properties.Items.Add(">=")
                cmbCondType1.Properties.Items.Add("<")
                cmbCondType1.Properties.Items.Add("<=")
                cmbCondType1.Properties.Items.Add("<>")
                cmbCondType1.SelectedIndex = 0

                cmbOperator.Properties.Items.Add("AND")
                cmbOperator.Properties.Items.Add("OR")
                cmbOperator.SelectedIndex = 0

        End Select
        cmbCondType1.Properties.EndUpdate()
        cmbOperator.Properties.EndUpdate()
    End Sub

    ''' <summary>
    ''' Same cascade as the first condition but for the second one, which has no AND/OR combo of its
    ''' own.
    ''' </summary>
    Private Sub cmbCondCols2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCondCols2.SelectedIndexChanged
        cmbCondType2.Properties.BeginUpdate()
        cmbCondType2.Properties.Items.Clear()
        cmbCondType2.Enabled = True
        txtCondText2.Enabled = True
        Select Case Mid(Me.GetColDataType(CStr(cmbCondCols2.SelectedItem)), 1, 3)
            Case ""
                cmbCondType2.Text = ""
                txtCondText2.Text = ""
                cmbCondType2.Enabled = False
                txtCondText2.Enabled = False
            Case "STR"
                cmbCondType2.Properties.Items.Add("Contains")
                cmbCondType2.Properties.Items.Add("Compare")
                cmbCondType2.Properties.Items.Add("Start With")
                cmbCondType2.Properties.Items.Add("End With")
                cmbCondType2.SelectedIndex = 0
            Case "DAT"
                cmbCondType2.Properties.Items.Add("Date Compare")
                cmbCondType2.SelectedIndex = 0
            Case Else
                cmbCondType2.Properties.Items.Add("=")
                cmbCondType2.Properties.Items.Add(">")
                cmbCondType2.Properties.Items.Add(">=")
                cmbCondType2.Properties.Items.Add("<")
                cmbCondType2.Properties.Items.Add("<=")
                cmbCondType2.Properties.Items.Add("<>")
                cmbCondType2.SelectedIndex = 0
        End Select
        cmbCondType2.Properties.EndUpdate()
    End Sub

    ''' <summary>
    ''' Returns the upper-case .NET type name of a _ReportTable column, or "" for "NONE". A name not
    ''' found in the table yields Nothing from the column lookup; the resulting exception is caught,
    ''' a message is shown and "" is returned, which callers treat as no column. A cleared selection
    ''' becomes "" through CStr and takes that same path.
    ''' </summary>
    Private Function GetColDataType(ByVal ColName As String) As String
        Dim dtype As String = ""
        Try
            If ColName.Trim.ToUpper <> "NONE" Then
                dtype = _ReportTable.Columns(ColName).DataType.Name.ToUpper
            End If
        Catch ex As Exception
            dtype = ""
            XtraMessageBox.Show("[GetColDataType]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return dtype
    End Function

End Class
