''' <summary>
''' Shows a pivot report of outstanding quantity and piece balances per party and item, taken from
''' one company's bill records, as a child of an MDI parent form. The constructor opens a MySQL
''' connection once and keeps it for the form's lifetime. xShow sets the company and the default
''' combo choices. Each load click then queries over that shared connection and rebuilds the pivot
''' fields from scratch. Two combo boxes choose which of party and item runs down the rows and which
''' balances appear as data, and closing the form disposes it and closes the connection.
''' </summary>
Public Class xtraMillPendHorizo
    Inherits DevExpress.XtraEditors.XtraForm
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _CompanyID As Integer = 1
#Region "Constructor"
    Public Sub New(ByVal database As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(database)
        ' If Open throws, the error is shown in a message box and the constructor returns early.
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer)
        Me.Text = "Mill Report"
        ' Index 0 in both combos makes BTN_LOAD_Click default to parties as rows and quantity as
        ' the only data field.
        CMB_DTA_FLD.SelectedIndex = 0
        CMB_HO_FIELD.SelectedIndex = 0
        _CompanyID = CompanyID
        Me.MdiParent = parant
        Me.Show()
    End Sub

    Private Function GetData() As DataTable
        Dim dt As New DataTable
        Dim strSQL As String = ""
        Try
            ' Quantity balance per party and item code is summed QTY minus summed RQTY and rshort;
            ' for example, 100 issued, 60 received and 5 short gives 35. HAVING keeps only groups
            ' with a positive quantity balance, so a group with pieces left but no quantity is
            ' dropped. The LEFT JOIN keeps bills with no matching account, with a null party.
            strSQL = "SELECT  accountmaster.`AcName` AS PARTY,`btrans`.DESC1 AS QUAL, " & _
                "(SUM(`btrans`.QTY)- (SUM(`btrans`.RQTY)+SUM(btrans.`rshort`))) AS QTY_BAL," & _
                " (SUM(`btrans`.PCS)- SUM(`btrans`.RPCS)) AS PCS_BAL FROM `billmaster` " & _
                "INNER JOIN `btrans` ON (`billmaster`.TrnasID = `btrans`.BILLTRANSID) LEFT JOIN `accountmaster` " & _
                "ON (`billmaster`.`AcTrnasID` = accountmaster.`TrnasID`) " & _
                "WHERE (`billmaster`.CoID = " & _CompanyID.ToString() & ") AND (`billmaster`.MenuType BETWEEN 3200 AND 3201) " & _
                "GROUP BY accountmaster.`TrnasID`, btrans.`ITEMCODE`  " & _
                "HAVING QTY_BAL>0 " & _
                "ORDER BY accountmaster.`AcName`,btrans.`DESC1`;"
            ' On any error the message is shown and the empty DataTable created above is returned,
            ' so the pivot simply shows no rows.
            dt = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message)
        End Try
        Return dt
    End Function
#End Region
    Private Sub xtraMillPendHorizo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub xtraMillPendHorizo_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
    Private Sub CloseMe()
        Try
            _Services = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' The Finally block runs even if Dispose throws, and it closes the connection only
            ' when it is not already closed.
            If IsNothing(_CONN) = False Then If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
        End Try
    End Sub

    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        ' The source and fields are cleared first because AddRange below would otherwise pile new
        ' fields on top of those from the previous load.
        Me.PivotGridControl1.DataSource = Nothing
        Me.PivotGridControl1.Fields.Clear()
        Me.PivotGridControl1.DataSource = GetData()
        Dim PartyField As DevExpress.XtraPivotGrid.PivotGridField
        Dim ItemField As DevExpress.XtraPivotGrid.PivotGridField
        ' Index 0 puts parties down the rows and items across the columns. Any other index swaps
        ' them, and whichever field lands in the row area gets width 250.
        Select Case CMB_HO_FIELD.SelectedIndex
            Case 0
                PartyField = New DevExpress.XtraPivotGrid.PivotGridField("PARTY", DevExpress.XtraPivotGrid.PivotArea.RowArea)
                PartyField.Caption = "Party"
                PartyField.Width = 250
                ItemField = New DevExpress.XtraPivotGrid.PivotGridField("QUAL", DevExpress.XtraPivotGrid.PivotArea.ColumnArea)
                ItemField.Caption = "Item"
            Case Else
                PartyField = New DevExpress.XtraPivotGrid.PivotGridField("PARTY", DevExpress.XtraPivotGrid.PivotArea.ColumnArea)
                PartyField.Caption = "Party"
                ItemField = New DevExpress.XtraPivotGrid.PivotGridField("QUAL", DevExpress.XtraPivotGrid.PivotArea.RowArea)
                ItemField.Caption = "Item"
                ItemField.Width = 250
        End Select


        Dim QtytField As New DevExpress.XtraPivotGrid.PivotGridField("QTY_BAL", DevExpress.XtraPivotGrid.PivotArea.DataArea)
        QtytField.Caption = "Bal. Qty"
        QtytField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        QtytField.CellFormat.FormatString = "0.000"
        Dim PcsField As New DevExpress.XtraPivotGrid.PivotGridField("PCS_BAL", DevExpress.XtraPivotGrid.PivotArea.DataArea)
        PcsField.Caption = "Bal. Pcs"
        PcsField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        PcsField.CellFormat.FormatString = "0"
        ' Index 0 shows quantity only, index 1 shows pieces only, and any other index shows both.
        Select Case CMB_DTA_FLD.SelectedIndex
            Case 0
                PivotGridControl1.Fields.AddRange(New DevExpress.XtraPivotGrid.PivotGridField() {PartyField, ItemField, QtytField})
            Case 1
                PivotGridControl1.Fields.AddRange(New DevExpress.XtraPivotGrid.PivotGridField() {PartyField, ItemField, PcsField})
            Case Else
                PivotGridControl1.Fields.AddRange(New DevExpress.XtraPivotGrid.PivotGridField() {PartyField, ItemField, PcsField, QtytField})
        End Select

        'Arrange fields in PivotGridControl1 according to their specified areas.
        PartyField.AreaIndex = 0
        ' With both data fields present, index 1 places quantity after pieces.
        QtytField.AreaIndex = 1
        ItemField.AreaIndex = 0

        ' Apply the best fit to the grid columns. 
        PivotGridControl1.BestFit()
        ' The chart is bound to the pivot grid itself, so it plots the same aggregated cells.
        ChartControl1.DataSource = PivotGridControl1
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        ' Without the printing library no preview can open, so only an error box is shown.
        If Not PivotGridControl1.IsPrintingAvailable Then
            MessageBox.Show("The 'XtraPrinting' library is not found", "Error")
            Return
        Else
            ' Opens the Preview window. 
            PivotGridControl1.ShowPrintPreview()
        End If
    End Sub

    Private Sub PivotGridControl1_KeyDown(sender As Object, e As KeyEventArgs) Handles PivotGridControl1.KeyDown
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.C Then
        End If
    End Sub
End Class
