''' <summary>
''' Edits and stores the column layout of a report (title, width, visibility and source column) in
''' the ReportSetting table, keyed by cRptCaption. CreateGrid builds the four editing columns.
''' SaveSettings runs on ReportOK, deletes every stored row for the caption and then inserts one row
''' per grid row, so each save replaces the previous layout. lSilent suppresses the success message.
''' Any exception is shown in a message box and the form stays visible.
''' </summary>
Public Class fmrReportSettings
    Public cRptCaption As String = ""
    Private Sub fmrReportSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub CreateGrid()
        obGrid.ClearGrid()
        Call obGrid.AddColumn("Title", "Title", 20.0, "C", " ", True, False, "", False, Class1.FooterType.NONE)
        Call obGrid.AddColumn("Width", "Width", 5.0, "C", " ", True, False, "", False, Class1.FooterType.NONE)
        Call obGrid.AddColumn("Visible", "Visible", 3.0, "L", " ", True, False, "Y#N#", False, Class1.FooterType.NONE)
        Call obGrid.AddColumn("Column", "Column", 20.0, "C", " ", False, False, "", False, Class1.FooterType.NONE)

        Dim iCount As Integer
        For iCount = 0 To obGrid.Columns.Count - 1
            obGrid.Columns(iCount).DefaultCellStyle.Font = New Font("Verdana", 9.0, FontStyle.Regular, GraphicsUnit.Point)
        Next
    End Sub

    Private Sub fmrReportSettings_ReportOK() Handles MyBase.ReportOK
        Call SaveSettings()
    End Sub

    Public Sub SaveSettings(Optional ByVal lSilent As Boolean = False)
        Try
            Dim xDelSql As String
            ' Deleting first means rows that were removed from the grid do not survive the save.
            ' The caption passes through V2C before it is concatenated into the SQL.
            xDelSql = " Delete From ReportSetting Where RptCaption = " & Class1.V2C(cRptCaption)
            Call Class1.DatabaseExecute(Class1.odSystem, xDelSql)

            Dim obData(4)() As String
            Dim ipCount As Integer
            Dim xInsSql As String
            For ipCount = 0 To obGrid.Rows.Count - 1
                ' ReDim gives each row a fresh array, so the name/value pairs built for one insert
                ' are not shared with the next.
                ReDim obData(4)
                ' Setting nRowIndex selects the row that the following obGrid("...") reads return.
                obGrid.nRowIndex = ipCount
                obData(0) = {"RptCaption", cRptCaption, 0, 0}
                obData(1) = {"ColName", obGrid("Column"), 0, 0}
                ' Val turns the width text into a number, so blank or non-numeric text is stored
                ' as 0.
                obData(2) = {"Width", Val(obGrid("Width")), 0, 0}
                obData(3) = {"Visible", obGrid("Visible"), 0, 0}
                obData(4) = {"Title", obGrid("Title"), 0, 0}

                xInsSql = Class1.PrepareStatement(True, "ReportSetting", obData, " ")
                Call Class1.DatabaseExecute(Class1.odSystem, xInsSql)
            Next
            If lSilent = False Then Call Class1.MsgBox("Report Settings Saved Successfully", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
            ' The form is hidden only after every insert has succeeded. An exception jumps past
            ' this line, so the form remains shown.
            Me.Hide()
        Catch excep As Exception
            Call Class1.MsgBox(excep.Message, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
        End Try

    End Sub
End Class
