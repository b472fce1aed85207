' Builds an MDI child form that lists item master records in an editable grid for barcode
' generation. The constructor opens one MySQL connection that the form keeps for its lifetime.
' XShow then loads the items and, only if at least one item comes back, loads the layout and
' design lists and shows the form. Closing the form runs CloseMe, which releases the helpers and
' closes the connection.
Imports System.ComponentModel
Imports DevExpress.Data
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class xtraGenBarcd
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The connection string comes from the Fetch service for the given database, and the
    ''' connection is opened here so later queries can reuse it until CloseMe closes it.
    ''' </summary>
    Sub New(databasename As String)
        InitializeComponent()
        _COMNFUNC = New GARRETRA.Common.comfunc
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub
    Sub XShow(parant As Form, companyid As Integer)
        MdiParent = parant
        Text = "Generate Barcode"
        company_id = companyid
        layCatType.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        gvDesgn.OptionsSelection.MultiSelect = True
        gvDesgn.OptionsView.ShowGroupPanel = False
        gvDesgn.OptionsView.ShowAutoFilterRow = True
        gvDesgn.BestFitColumns()
        ' An empty or failed item load closes the form instead of showing it, so the later loaders
        ' never run without item data.
        If LoadItemMaster() Then
            LoadLayoutsProcd()
            LoadLayoutsDesign()
            LoadDesigns()
            Show()
        Else
            Close()
            CloseMe()
        End If
    End Sub
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMNFUNC = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' The Finally block closes the shared connection even if disposal throws. State
            ' converts to a Boolean that is False only for Closed, so any other state leads to
            ' Close.
            If Not IsNothing(_CONN) Then
                If _CONN.State Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    Private Sub xtraGenBarcd_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub
    Private Function LoadItemMaster() As Boolean
        LoadItemMaster = False
        Dim _dtab As New DataTable
        Dim _strQry As String = ""
        Try
            ' NOLEBLS is a computed zero on every row. The left join keeps items that have no
            ' subgroup and gives them a single space as the group name.
            _strQry = "SELECT ITEMMASTER.SEL,ITEMMASTER.TRNASID AS ID,ITEMMASTER.ITCODE AS CODE," &
                      "ITEMMASTER.ITEMNAME AS PRODUCT,CAST(0 AS UNSIGNED) AS NOLEBLS,ITEMMASTER.ITEMRATE AS P_RATE," &
                      "ITEMMASTER.ITEMSALERATE AS W_RATE,ITEMMASTER.RETAIL_RATE AS R_RATE,ITEMMASTER.COLOUR,ITEMMASTER.BRAND," &
                      "ITEMMASTER.MTRDTAIL,ITEMMASTER.CUT,IFNULL(SUBITEMGRP.GPNAME,SPACE(1)) AS ITEM_GRPNAME,ITEMMASTER.ITEMDESC " &
                      "from itemmaster left join subitemgrp on (subitemgrp.trnasid=itemmaster.subgrpid) order by itemmaster.itemname;"
            _dtab = _Services.ExecuteQuery(_strQry, _CONN).Tables(0)
            With grcCtrl
                .DataSource = Nothing
                .BeginUpdate()
                .DataSource = _dtab
                .EndUpdate()
            End With
            GridView1.OptionsSelection.MultiSelect = True
            GridView1.OptionsView.ShowGroupPanel = False
            GridView1.OptionsView.ShowAutoFilterRow = True
            GridView1.BestFitColumns()
            ' Captions are renamed and the function returns True only when rows exist, so an empty
            ' table leaves the result False.
            If _dtab.Rows.Count > 0 Then
                For Each _Col As DataColumn In _dtab.Columns
                    Select Case _Col.ColumnName.ToUpper
                        Case "P_RATE"
                            GridView1.Columns(_Col.ColumnName).Caption = "PURCHASE"
                        Case "W_RATE"
                            GridView1.Columns(_Col.ColumnName).Caption = "SALE/WHOLE"
                        Case "R_RATE"
                            GridView1.Columns(_Col.ColumnName).Caption = "RETAIL"
                        Case "ITEM_GRPNAME"
                            GridView1.Columns(_Col.ColumnName).Caption = "GROUP"
                        Case "ITEMDESC"
                            GridView1.Columns(_Col.ColumnName).Caption = "DESC"
                    End Select
                Next
                LoadItemMaster = True
            End If
        Catch EX As Exception
            ' Any query or binding error shows the method name and message and returns False,
            ' which makes XShow close the form.
            LoadItemMaster = False
            XtraMessageBox.Show("[LoadItemMaster]" & vbCrLf & EX.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
    Private Sub GridView1_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles GridView1.CellValueChanged
        Select Case e.Column.FieldName.ToUpper
            Case "P_RATE", "W_RATE", "R_RATE", "COLOUR", "BRAND", "MTRDTAIL"
                ' Only these six fields are passed to UpdateData, and only while chkUpdMaster is
                ' checked. Edits to other columns stay in the grid's bound table.
                If chkUpdMaster.Checked Then
                    UpdateData(e.Column.FieldName, e.Value, e.RowHandle)
                End If
        End Select
    End Sub
    Private Sub GridView1_ShowingEditor(sender As Object, e As CancelEventArgs) Handles GridView1.ShowingEditor
        Dim _view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Cancelling the editor keeps product, ID and code fixed. Every other column, including
        ' SEL and NOLEBLS, can still be edited.
        If _view.FocusedColumn.FieldName.ToUpper = "PRODUCT" Then e.Cancel = True
        If _view.FocusedColumn.FieldName.ToUpper = "ID" Then e.Cancel = True
        If _view.FocusedColumn.FieldName.ToUpper = "CODE" Then e.Cancel = True
    End Sub

End Class
