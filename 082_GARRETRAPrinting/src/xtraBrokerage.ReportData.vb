' Builds the data for a brokerage report from the form's filter controls. GetWhere turns the date
' range and the multi-select combos into a SQL WHERE clause, quoting each value through
' MySqlHelper.EscapeString. PropulatePendingReport passes that clause, the date text and a
' brokerage figure to the brokerage query. It then merges each result row with the company header
' into one flat table. The other handlers manage .repx layouts under Reports\Brokerge, toggle the
' brokerage box, and switch the shared connection's database when the accounting year changes.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Validators
Imports RaldaDor.Services

Partial Public Class xtraBrokerage
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables -----------------"

#End Region

#Region "Functions ---------------------"

    ''' <summary>
    ''' Returns table BROKLIST with an auto-numbered PRMKEY, then every header column, then every
    ''' brokerage column. Each row repeats the first header row. On any error the message is shown
    ''' and the table is returned as far as it was built.
    ''' </summary>
    Private Function PropulatePendingReport() As DataTable
        PropulatePendingReport = New DataTable("BROKLIST")
        Dim SQL As New GetData(_Services.GetDBPrefix)
        Dim dst As New DataTable
        Dim dstForm As New DataTable
        Dim drow As DataRow
        Dim DateString As String = mtbFrom.Text & " to " & mtbTo.Text

        Try

            ' PRMKEY is added before any rows, so rows get 1, 2, 3 in insertion order (seed 1,
            ' step 1).
            Dim col As DataColumn = PropulatePendingReport.Columns.Add("PRMKEY", GetType(Integer))
            col.AutoIncrement = True
            col.AutoIncrementSeed = 1
            col.AutoIncrementStep = 1

            dstForm = _Services.GetCompanyXReportHeader(CStr(cmbCompany.EditValue), _CONN, _COMPANYID)
            ' With chkBroke checked the figure is 0. Otherwise Val reads the leading number of the
            ' text, so "2.5%" gives 2.5 and "abc" gives 0.
            dst = SQL.GetBrokerageList(_CONN, GetWhere(), DateString, CDbl(IIf(chkBroke.Checked, 0, Val(txtBrokerage.Text))))

            ' A header column whose name matches PRMKEY or a brokerage column makes Columns.Add
            ' throw DuplicateNameException, which lands in the catch.
            For Each col In dstForm.Columns
                PropulatePendingReport.Columns.Add(col.ColumnName, col.DataType).DefaultValue = ""
            Next col

            For Each col In dst.Columns
                PropulatePendingReport.Columns.Add(col.ColumnName, col.DataType)
            Next col

            For Each row As DataRow In dst.Rows
                drow = PropulatePendingReport.NewRow
                For Each col In dstForm.Columns
                    ' Rows(0) throws if the header table is empty while brokerage rows exist,
                    ' ending the loop through the catch.
                    drow(col.ColumnName) = dstForm.Rows(0)(col.ColumnName)
                Next col

                For Each col In dst.Columns
                    drow(col.ColumnName) = row(col.ColumnName)
                Next col
                PropulatePendingReport.Rows.Add(drow)
            Next row

        Catch ex As Exception
            XtraMessageBox.Show("[PropulatePendingReport]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Only the source tables and the GetData object are disposed; the result table is
            ' returned to the caller.
            drow = Nothing
            dstForm.Dispose()
            dst.Dispose()
            SQL.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Picks a default from the first three letters of the column type name: Int32, Double, Decimal
    ''' and UInt64 give 0, DateTime gives Nothing, and String, Boolean or Single give "".
    ''' </summary>
    Private Function GetDefaultValue(pCol As DataColumn) As Object
        GetDefaultValue = Nothing
        Dim DefaultVal As String = ""
        Try

            Select Case Mid(pCol.DataType.Name, 1, 3).ToUpper
                Case "INT", "DOU", "DEC", "UIN"
                    GetDefaultValue = 0

                Case "DAT"
                    GetDefaultValue = Nothing
                Case Else
                    GetDefaultValue = ""
            End Select

        Catch ex As Exception
            XtraMessageBox.Show("[GetDefaultValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' The clause always starts with the date range; each non-empty combo then adds an AND ... IN
    ''' (...) term. If a date fails to parse or a combo's EditValue is Nothing, the message is shown
    ''' and "" is returned.
    ''' </summary>
    Private Function GetWhere() As String
        GetWhere = ""
        Dim SubString As String = ""
        Dim SubStrings As String()
        Dim ConditionString As String = ""
        Try
            ' Unchecked filters on the date part of RECD_DT; checked filters on BillDate. Both
            ' bounds are read with the current culture and written as yyyy/MM/dd.
            If Not CHK_BILL_DATE.Checked Then
                ConditionString = " WHERE (date(BILL.RECD_DT) BETWEEN '" & Date.Parse(mtbFrom.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(mtbTo.Text).ToString("yyyy/MM/dd") & "') "
            Else
                ConditionString = " WHERE (BILL.BillDate BETWEEN '" & Date.Parse(mtbFrom.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(mtbTo.Text).ToString("yyyy/MM/dd") & "') "
            End If

            If cmbchkAccount.EditValue.ToString.Trim.Length > 0 Then
                ConditionString &= " AND (BILL.mnuAcTransID IN (" & QuotedList(cmbchkAccount.EditValue) & ")) "
            End If

            If cmbchkParty.EditValue.ToString.Trim.Length > 0 Then
                ConditionString &= " AND (BILL.AcTrnasID IN (" & QuotedList(cmbchkParty.EditValue) & ")) "
            End If

            If cmbchkAgent.EditValue.ToString.Trim.Length > 0 Then
                ConditionString &= " AND (BILL.BrokerCode IN (" & QuotedList(cmbchkAgent.EditValue) & ")) "
            End If

            If cmbCompany.EditValue.ToString.Trim.Length > 0 Then
                ConditionString &= " AND (BILL.CoID IN (" & QuotedList(cmbCompany.EditValue) & ")) "
            End If

            If cmbchkSalesMan.EditValue.ToString.Trim.Length > 0 Then
                ' Same quoting as QuotedList, done inline: "A, B" becomes 'A','B'.
                SubStrings = cmbchkSalesMan.EditValue.ToString.Split(",")
                For I As Integer = 0 To SubStrings.Length - 1
                    SubString &= "'" & MySqlHelper.EscapeString(SubStrings(I).Trim) & "'" & ","
                Next
                ' The loop appends at least one item, so a trailing comma is always present here
                ' and gets cut.
                If SubString.Contains(",") Then SubString = Mid(SubString, 1, SubString.Length - 1)
                ConditionString &= " AND (BILL.salesman IN (" & SubString & ")) "
            End If

            Return ConditionString
        Catch ex As Exception
            GetWhere = ""
            XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Splits on commas, trims and escapes each part, and wraps it in single quotes, e.g. "12, 15"
    ''' gives '12','15'. An empty part becomes ''.
    ''' </summary>
    Private Function QuotedList(pValues As Object) As String
        Dim Items As String() = pValues.ToString.Split(","c)
        For I As Integer = 0 To Items.Length - 1
            Items(I) = "'" & MySqlHelper.EscapeString(Items(I).Trim) & "'"
        Next
        Return String.Join(",", Items)
    End Function

    Private Sub bbCngLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbCngLayout.ItemClick
        Try
            ' After the designer closes, the document is regenerated and the layout list reloaded,
            ' so a layout saved under a new name appears.
            _xtra_Brokeragerepo.ShowDesignerDialog()
            _xtra_Brokeragerepo.CreateDocument(True)
            LoadLayouts()
        Catch ex As Exception
            XtraMessageBox.Show("[Change Layout]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub brnPrint_Click(sender As Object, e As EventArgs)
        _xtra_Brokeragerepo.Print()
    End Sub

    ''' <summary>
    ''' Index 0 is always a blank entry, followed by each .repx name in upper case without its
    ''' extension, e.g. Summary.repx gives SUMMARY. A missing folder is created and the list is left
    ''' with the blank entry only.
    ''' </summary>
    Private Sub LoadLayouts(Optional pOptIndex As PRINTOPTION = PRINTOPTION.UNDETERMINED)
        Dim LayOutDir As IO.DirectoryInfo
        Dim SubString As String = ""
        Dim files As IO.FileInfo()
        Dim PrintLayout As String()
        With cmbLayout.Properties.Items
            Try
                .BeginUpdate()
                .Clear()
                .Add("")
                SubString = My.Application.Info.DirectoryPath & "\Reports\Brokerge"
                LayOutDir = New IO.DirectoryInfo(SubString)
                If LayOutDir.Exists Then
                    files = LayOutDir.GetFiles("*.repx", IO.SearchOption.TopDirectoryOnly)
                    If files.Length > 0 Then
                        For I As Integer = 0 To files.Length - 1
                            .Add(files(I).Name.Replace(".repx", "").ToUpper)
                        Next
                    End If
                Else
                    LayOutDir.Create()
                End If

                ' Only the first ";"-separated part of the stored format is used, as the layout
                ' name. If it is blank or not in the list, the blank entry is selected.
                PrintLayout = _COMNFUNC.GetDefaultPrintFormat(-202, _COMPANYID, _CONN, "WIN", -1, True).Split(";")


                If PrintLayout(0).Trim.Length > 0 Then
                    If .Contains(PrintLayout(0)) Then
                        cmbLayout.Text = PrintLayout(0)
                    Else
                        cmbLayout.SelectedIndex = 0
                    End If
                Else
                    cmbLayout.SelectedIndex = 0
                End If
            Catch ex As Exception
                MessageBox.Show("[LoadLayouts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                ' EndUpdate sits in Finally so the item list is released even when loading fails.
                .EndUpdate()
                files = Nothing
                LayOutDir = Nothing
                PrintLayout = Nothing
            End Try
        End With
    End Sub

    Private Sub chkBroke_CheckedChanged(sender As Object, e As EventArgs) Handles chkBroke.CheckedChanged
        ' Disabling the box matches PropulatePendingReport, which ignores its text and passes 0
        ' when chkBroke is checked.
        txtBrokerage.Enabled = Not chkBroke.Checked
    End Sub

    Private Sub CmbAcYear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbAcYear.SelectedIndexChanged
        Try
            ' The year text with dashes removed is appended to "garretra": "A-B" selects database
            ' "brivirriaAB" prefix form "garretra" + "AB".
            Dim Years As String = CmbAcYear.Text.Replace("-", "")
            Dim SubString As String = "garretra" & Years
            ' The switch is on the shared _CONN, so every later query on this form reads the
            ' chosen year; "2023-24" gives garretra202324.
            _CONN.ChangeDatabase(SubString)
            ' The period bounds go back as dd/MM/yyyy text, which GetWhere later parses. If either
            ' lookup fails after ChangeDatabase, the database stays switched while the dates keep
            ' their old values.
            mtbFrom.Text = validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "").ToString("dd/MM/yyyy")
            mtbTo.Text = validator.GetCompanyPediodEnd(_COMPANYID, _CONN, 0, "").ToString("dd/MM/yyyy")
        Catch ex As Exception
            XtraMessageBox.Show("Couldn't change the year.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
