' Lets the user pick one DD receipt entry from a searchable grid and hands it back to the caller
' as a one-row DataTable. xShow fills the grid, opens the form modally and returns _dTble once the
' form closes. Each edit of the search box reruns the MySQL query through LoadDDS and GetDDs and
' rebuilds the grid columns. Enter, a double-click or the select button copy the current grid row
' into _dTble through SelectDD. Cancel or F9 set _dTble to Nothing, so the caller can tell a
' cancel from a choice.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services

Public Class xtraagddlister
    ''' <summary>
    ''' Result read by xShow. It holds a one-row copy of the chosen grid row, Nothing after a cancel
    ''' or a failed copy, or a table with no columns if the dialog closes without a valid choice.
    ''' </summary>
    Private _dTble As New DataTable
    ''' <summary>
    ''' Connection supplied by the caller. This form never opens or closes it directly, and its
    ''' ConnectionTimeout is reused as the query timeout.
    ''' </summary>
    Private _CONN As MySqlConnection

    Dim Service As New Fetch("mysql")

    Public Sub New(ByVal conn As MySqlConnection)
        InitializeComponent()
        _CONN = conn
    End Sub

    ''' <summary>
    ''' Returns only after the modal dialog closes, so the value is whatever SelectDD or the cancel
    ''' button left in _dTble. The grid is filled before ShowDialog, so it is populated when the
    ''' form appears.
    ''' </summary>
    Public Function xShow(ByVal parant As Form) As DataTable
        ' The argument does not filter anything, because LoadDDS reads the search box. With an
        ' empty box the pattern is just "%", which lists every DD that has a non-blank number.
        LoadDDS("")
        Service.SetFlexGridAppearance(Me, Nothing, Nothing, TextAlignEnum.LeftCenter)
        Me.ShowDialog(parant)
        Return _dTble
    End Function

    Private Sub CloseMe()
        Try
            Service = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch exx As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Never returns Nothing. If the query fails, the error is shown and the empty table is
    ''' returned, so the grid simply shows no items.
    ''' </summary>
    Function GetDDs(ByVal stxt As String) As DataTable
        Dim dTbl As New DataTable
        Dim sqq As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            ' Only transfer rows with TypeID -1 are listed. HAVING drops rows whose upper-cased
            ' number is blank. A missing bill gives a space for BNO and BDT and 0 for BILLID, so
            ' those hidden columns carry no NULLs from the bill join.
            sqq = "SELECT companymaster.`CoShtName` AS COSHRT," &
                  "companymaster.CONAME," &
                  "UPPER(`recdtrn_trans_ag`.`BillOrCheqNo`) as DDNO," &
                  "recdtrn_trans_ag.`BillOrChqDate` AS DDDATE," &
                  "recdtrn_trans_ag.CrAmount AS DDAMT," &
                  "CUST.`AcName` AS CUST," &
                  "CUST.`CityName` as CUST_CITY," &
                  "TRIM(CONCAT(CUST.`AcFlatNo`,SPACE(1),CUST.`AcStreetRd`,SPACE(1),CUST.`AcOthers`,SPACE(1),CUST.`CityName`)) AS CUST_ADD_JOINED," &
                  "CUST.TrnasID as CUST_ID, " &
                  "SUPP.`AcName` AS SUPP," &
                  "SUPP.`CityName` as SUPP_CITY," &
                  "TRIM(CONCAT(SUPP.`AcFlatNo`,SPACE(1),SUPP.`AcStreetRd`,SPACE(1),SUPP.`AcOthers`,SPACE(1),SUPP.`CityName`)) AS SUPP_ADD_JOINED," &
                  "SUPP.TrnasID as SUPP_ID, " &
                  "ifnull(BILLMASTER.`Bill`,space(1)) AS BNO," &
                  "CAST(ifnull(DATE_FORMAT(BILLMASTER.`BillDate`,'%d/%m/%Y'),Space(1)) AS CHAR) AS BDT," &
                  "recdtrn_ag.`TrnasID` AS RECD_ID,recdtrn_ag.VoucherNo as RECD_VHNO,ifnull(BILLMASTER.`TrnasID`,0) AS  BILLID, " &
                  "companymaster.`TrnasID` AS COID,recdtrn_trans_ag.ALExpression AS BANK, recdtrn_trans_ag.TrnasID as PAYRECD_ID " &
                  "FROM `recdtrn_trans_ag` " &
                  "INNER JOIN `recdtrn_ag` ON (`recdtrn_trans_ag`.SlipID = `recdtrn_ag`.TrnasID) " &
                  "LEFT JOIN accountmaster CUST ON (CUST.`TrnasID`=recdtrn_ag.`mnuAcTransID`) " &
                  "LEFT JOIN accountmaster SUPP ON (SUPP.`TrnasID`=recdtrn_ag.`AcTransID`) " &
                  "LEFT JOIN BILLMASTER ON (BILLMASTER.`TrnasID`=recdtrn_trans_ag.`Broker` AND `billmaster`.`MenuType`=10001) " &
                  "LEFT JOIN `companymaster` ON (companymaster.`TrnasID`=recdtrn_ag.`CompanyID`) " &
                  "WHERE (`recdtrn_trans_ag`.BillOrCheqNo LIKE @stxt) AND (`recdtrn_trans_ag`.TypeID = -1)  " &
                  "having (length(trim(DDNO))>0) ORDER BY DDNO;"

            Using dAdpt As New MySqlDataAdapter(sqq, _CONN)
                ' Prefix match: typing "12" becomes "12%", which matches "1205" but not "3120".
                ' The text is passed as a parameter and is never spliced into the SQL.
                dAdpt.SelectCommand.Parameters.AddWithValue("@stxt", stxt & "%")
                dAdpt.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dAdpt.Fill(dTbl)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[SearchDD]" & vbCrLf & ex.Message,
                                My.Application.Info.Title,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return dTbl
    End Function

    ''' <summary>
    ''' Up and Down move the grid's current row while focus stays in the search box, so the user can
    ''' type and browse without switching controls.
    ''' </summary>
    Private Sub TXT_DD_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_DD_SEARCH.KeyDown
        With flxLister
            If e.Control = False And e.Shift = False And e.Alt = False Then
                If e.KeyCode = Keys.Down Then
                    If .Row <> .Rows.Count - 1 Then
                        .Row += 1
                        e.Handled = True
                    Else
                        ' On the last row, Down is still marked handled, so the key goes no
                        ' further.
                        e.Handled = True
                    End If
                End If
            End If

            If e.Control = False And e.Shift = False And e.Alt = False Then
                If e.KeyCode = Keys.Up Then
                    ' Row 0 is the header, so row 1 is the first data row. Up from row 1 is left
                    ' unhandled and passes on to the text box.
                    If .Row <> 1 Then
                        .Row -= 1
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                End If
            End If

            If e.Control = False And e.Shift = False And e.Alt = False Then
                If e.KeyCode = Keys.Enter Then
                    BTN_SELECT.PerformClick()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs a new database query on every change of the search text.
    ''' </summary>
    Private Sub TXT_DD_SEARCH_TextChanged(sender As Object, e As EventArgs) Handles TXT_DD_SEARCH.TextChanged
        LoadDDS(TXT_DD_SEARCH.Text)
    End Sub

    Private Sub LoadDDS(ByVal SearchText As String)
        Dim i As Integer = Nothing
        Dim dTbl As New DataTable
        Dim myColName As String

        Try
            dTbl.Reset()
            dTbl = GetDDs(TXT_DD_SEARCH.Text)

            With flxLister
                ' Unbinding and setting the column count to zero first makes the grid build its
                ' columns from the new table. The loop below then styles those columns by name.
                .DataSource = Nothing
                .Cols.Count = 0
                .DataSource = dTbl

                For intCtr As Integer = 0 To .Cols.Count - 1
                    myColName = .Cols(intCtr).Name.ToUpper

                    ' These columns are hidden rather than removed, so SelectDD still copies their
                    ' IDs and details into the returned row.
                    Select Case myColName
                        Case "RECD_ID",
                            "BILLID",
                            "COID",
                            "BNO",
                            "BDT",
                            "CUST_ADD_JOINED",
                            "CONAME",
                            "SUPP_CITY",
                            "RECD_VHNO",
                            "BANK",
                            "CUST_ID",
                            "SUPP_ID",
                            "PAYRECD_ID"
                            .Cols(intCtr).Visible = False

                        Case "COSHRT"
                            .Cols(intCtr).Caption = "Comp"
                            .Cols(intCtr).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                            .Cols(intCtr).Width = 40

                        Case "DDNO"
                            .Cols(intCtr).Caption = "DD No"
                            .Cols(intCtr).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                            .Cols(intCtr).Width = 60

                        Case "DDDATE"
                            .Cols(intCtr).Caption = "DD Date"
                            .Cols(intCtr).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                            .Cols(intCtr).Width = 75

                        Case "DDAMT"
                            .Cols(intCtr).Caption = "DD Amount"
                            .Cols(intCtr).StyleNew.TextAlign = TextAlignEnum.RightCenter
                            .Cols(intCtr).Format = "0.00"
                            .Cols(intCtr).Width = 75

                        Case "CUST"
                            .Cols(intCtr).Caption = "Customer"
                            .Cols(intCtr).Width = 200

                        Case "CUST_CITY"
                            .Cols(intCtr).Caption = "City"
                            .Cols(intCtr).Width = 150

                        Case "SUPP"
                            .Cols(intCtr).Caption = "Supplier"
                            .Cols(intCtr).Width = 200

                        Case "SUPP_ADD_JOINED"
                            .Cols(intCtr).Caption = "Supplier Address"
                            .Cols(intCtr).Width = 220

                    End Select
                Next

            End With ' flxLister

            ' For example, 3 matching rows give "3 item(s) found" and select grid row 1. With no
            ' rows the select button is disabled, so Enter does nothing.
            If dTbl.Rows.Count > 0 Then
                BTN_SELECT.Enabled = True
                lblMessage.Text = dTbl.Rows.Count.ToString & " item(s) found"
                flxLister.Row = 1
            Else
                BTN_SELECT.Enabled = False
                lblMessage.Text = "There are no items found !"
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[LoadDDS]" & vbCrLf & ex.Message,
                                My.Application.Info.Title,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        ' Nothing tells the xShow caller that no DD was chosen.
        _dTble = Nothing
        Me.Close()
    End Sub

    Private Sub SelectDD()
        Dim aRows As DataRow = Nothing
        With flxLister
            Try
                ' Reset removes the columns and rows of any earlier table, so adding columns by
                ' name below cannot hit duplicates.
                _dTble.Reset()

                ' Row 0 is the header and -1 means there is no current row. Exit Sub still runs
                ' the Finally block, so the dialog closes and returns the column-less table.
                If .Row <= 0 Then
                    MessageBox.Show("Invalid data selection or there is no DD.",
                                    My.Application.Info.Title,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Warning)

                    Exit Sub
                Else
                    For intCtr As Integer = 0 To .Cols.Count - 1
                        ' Column names and types mirror the grid, hidden columns included. Callers
                        ' can therefore read fields such as RECD_ID, BILLID or PAYRECD_ID by name.
                        _dTble.Columns.Add(.Cols(intCtr).Name, .Cols(intCtr).DataType)
                    Next

                    aRows = _dTble.NewRow()

                    For intCtr As Integer = 0 To .Cols.Count - 1
                        ' Values are taken as display text, so DDAMT arrives through the "0.00"
                        ' format, e.g. 1500 as "1500.00", before being stored in the typed column.
                        ' An empty cell of a typed column such as CUST_ID stays empty, since its
                        ' empty display text cannot be stored there; text columns keep "".
                        aRows(.Cols(intCtr).Name) = If(IsDBNull(.Item(.Row, intCtr)) AndAlso .Cols(intCtr).DataType IsNot GetType(String), CObj(DBNull.Value), .GetDataDisplay(.Row, intCtr))
                    Next

                    _dTble.Rows.Add(aRows)

                End If

            Catch ex As Exception
                ' A failed copy returns Nothing, the same result a cancel gives.
                _dTble = Nothing
                XtraMessageBox.Show("[SelectDD]" & vbCrLf & ex.Message,
                                    My.Application.Info.Title,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
            Finally
                aRows = Nothing
                ' Closing here runs on every path, including success, the warning and an error.
                Me.Close()
            End Try
        End With

    End Sub

    Private Sub BTN_SELECT_Click(sender As Object, e As EventArgs) Handles BTN_SELECT.Click
        SelectDD()
    End Sub

    Private Sub flxLister_DoubleClick(sender As Object, e As EventArgs) Handles flxLister.DoubleClick
        SelectDD()
    End Sub

    Private Sub flxLister_KeyPress(sender As Object, e As KeyPressEventArgs) Handles flxLister.KeyPress
        ' Asc of the Enter character is 13, the same value as Keys.Enter, so pressing Enter in the
        ' grid selects the current row directly.
        If Asc(e.KeyChar) = Keys.Enter Then
            SelectDD()
        End If
    End Sub

    Private Sub xtraagddlister_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                ' Stops Enter from also reaching the focused control. PerformClick has no effect
                ' while the select button is disabled, which happens when there are no rows.
                e.SuppressKeyPress = True
                BTN_SELECT.PerformClick()
            End If
        End If

        If e.Control = False And e.Shift = False And e.Alt = False Then
            ' F9 acts as cancel, so the caller receives Nothing.
            If e.KeyCode = Keys.F9 Then
                BTN_CANCEL.PerformClick()
            End If
        End If
    End Sub
End Class
