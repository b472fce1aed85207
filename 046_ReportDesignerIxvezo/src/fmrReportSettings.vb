' Lets the user edit per-column report settings (title, width, visibility, serial number) in a
' grid and saves them to one of two tables. CreateGrid lays out the columns, and SaveSettings, run
' when ReportOK fires, reads them back by name or by position. When cRptParamFrmName is empty, all
' ReportSetting rows for cRptCaption are deleted and one row is written per grid row. Otherwise
' each grid row updates a matching repdsg_child row. Services and conn must be set before saving,
' because every write goes through them.
Imports MySql.Data.MySqlClient
Imports MIVOTOR.Class1

Public Class fmrReportSettings
    Inherits ParamDlg

    ''' <summary>
    ''' Caption that keys ReportSetting rows; it is used for both the delete and each written row
    ''' when cRptParamFrmName is empty.
    ''' </summary>
    Public cRptCaption As String = ""
    ''' <summary>
    ''' Empty selects the ReportSetting mode; any other value is matched against rep_id in
    ''' repdsg_child.
    ''' </summary>
    Public cRptParamFrmName As String = ""
    Public Services As RaldaDor.Services.Fetch
    Public conn As MySqlConnection

    Private Sub fmrReportSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' The column order matters: SaveSettings reads cells by index, with 0 Title, 1 Width, 2
    ''' Visible, 3 SrNo and 4 Column.
    ''' </summary>
    Sub CreateGrid()
        obGrid.ClearGrid()
        obGrid.AddColumn("Title", "Title", 20, "C", " ", True, False, "", False, FooterType.None)
        obGrid.AddColumn("Width", "Width", 5, "C", " ", True, False, "", False, FooterType.None)
        obGrid.AddColumn("Visible", "Visible", 3, "L", " ", True, False, "Y#N#", False, FooterType.None)
        obGrid.AddColumn("SrNo", "SrNo", 3, "N", "##0", True, False, "", False, FooterType.None)
        obGrid.AddColumn("Column", "Column", 20, "C", " ", False, False, "", False, FooterType.None)
        obGrid.AddColumn("LetterHeader", "LetterHeader", 200, "C", " ", False, False, "", False, FooterType.None)
        obGrid.AddColumn("LetterFooter", "LetterFooter", 200, "C", " ", False, False, "", False, FooterType.None)

        Dim ii As Integer
        ' Fonts are set after all columns are added, so each of the seven columns gets Verdana 9
        ' point.
        For ii = 0 To obGrid.Columns.Count - 1 Step 1
            obGrid.Columns(ii).DefaultCellStyle.Font = New Font("Verdana", 9, FontStyle.Regular, GraphicsUnit.Point)
        Next
    End Sub

    Private Sub fmrReportSettings_ReportOK() Handles Me.ReportOK
        SaveSettings()
    End Sub

    ''' <summary>
    ''' On success the form hides either way; lSilent only suppresses the confirmation box.
    ''' </summary>
    Sub SaveSettings(Optional ByVal lSilent As Boolean = False)
        Try
            Dim cStatement As String
            If cRptParamFrmName = "" Then
                ' Deleting the caption's rows first means the loop below rewrites the full set
                ' instead of adding duplicates.
                cStatement = " Delete From ReportSetting Where RptCaption = " & V2C(cRptCaption)
                Services.ExecuteQuery(cStatement, True, conn)
            End If

            Dim ii As Integer
            For ii = 0 To obGrid.Rows.Count - 1 Step 1
                If cRptParamFrmName = "" Then
                    ' Set before the fields() lookups so they read row ii.
                    obGrid.nRowIndex = ii

                    ' Grid rows with a blank Column name are skipped and are not written back.
                    If obGrid.fields("Column") <> "" Then
                        Dim aFieldSet(8)() As String
                        ' A new trnasid is taken from GetMaxNo for every row written.
                        aFieldSet(0) = New String() {"trnasid", CInt(Services.GetMaxNo("reportsetting", "trnasid", "", conn)), 0, 0}
                        aFieldSet(1) = New String() {"RptCaption", cRptCaption, 0, 0}
                        aFieldSet(2) = New String() {"ColName", obGrid.fields("Column"), 0, 0}
                        aFieldSet(3) = New String() {"Width", Val(obGrid.fields("Width")), 0, 0}
                        aFieldSet(4) = New String() {"Visible", obGrid.fields("Visible"), 0, 0}
                        aFieldSet(5) = New String() {"Title", obGrid.fields("Title"), 0, 0}
                        ' SrNo is read straight from cell index 3 instead of through fields().
                        aFieldSet(6) = New String() {"SrNo", obGrid.Item(3, ii).Value, 0, 0}
                        aFieldSet(7) = New String() {"LetterHeader", obGrid.fields("LetterHeader"), 0, 0}
                        aFieldSet(8) = New String() {"LetterFooter", obGrid.fields("LetterFooter"), 0, 0}

                        cStatement = PrepareStatement(True, "ReportSetting", aFieldSet, " ")
                        Services.ExecuteQuery(cStatement, False, conn)
                    End If
                Else
                    ' Rows whose Width cell is Nothing are skipped, such as an empty new row.
                    If obGrid.Item(1, ii).Value IsNot Nothing Then
                        Dim Fields(3)() As String

                        obGrid.nRowIndex = ii
                        Fields(0) = New String() {"col_wdth", Val(obGrid.Item(1, ii).Value), 0, 0}
                        Fields(1) = New String() {"Visible", obGrid.Item(2, ii).Value, 0, 0}
                        Fields(2) = New String() {"col_head", obGrid.Item(0, ii).Value, 0, 0}
                        Fields(3) = New String() {"col_position", obGrid.Item(3, ii).Value, 0, 0}

                        ' The target row is matched on the Column cell (index 4) and the report
                        ' id, in a table named with the database prefix.
                        cStatement = PrepareStatement(False, Services.GetDBPrefix & "defaultsas.repdsg_child", Fields, " where fld_name = " & V2C(obGrid.Item(4, ii).Value) & " and rep_id = " & V2C(cRptParamFrmName))
                        Services.ExecuteQuery(cStatement, True, conn)
                    End If
                End If
            Next
            If Not lSilent Then
                MsgBox("Report Settings Saved Successfully", MessageBoxButtons.OK, My.Application.Info.Title, MessageBoxIcon.Information)
            End If
            Me.Hide()
        Catch ex As Exception
            ' On failure the form stays visible and only the exception message is reported.
            MsgBox("Report Settings could not be saved: " & ex.Message, MessageBoxButtons.OK, My.Application.Info.Title, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub obGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles obGrid.CellContentClick

    End Sub
End Class
