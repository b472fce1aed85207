''' <summary>
''' Shows a modal dialog that lists every account whose GSTIN matches a given value, so duplicates
''' are visible before a save. ShowMe sets the caption and message, then SetGrid asks GetGSTINData
''' for matching rows over the caller's MySQL connection and fills the flx grid. The dialog opens
''' only when at least one row came back, and ShowMe returns whether that happened. Closing the form
''' runs CloseMe, which disposes the instance, so each one is shown once. The flxcols indexes are
''' set by SetGrid and read by SetFlexWidth.
''' </summary>
Public Class XtraSaveConfirm
    ''' <summary>
    ''' Grid column indexes; all four stay 0 until SetGrid assigns them.
    ''' </summary>
    Public Structure flxcol
        Dim srno As Integer
        Dim gstin As Integer
        Dim party As Integer
        Dim group As Integer
    End Structure
    Dim return_value As Boolean
    Dim comnfunc As GARRETRA.Common.comfunc
    Dim services As RaldaDor.Services.Fetch
    Dim flxcols As flxcol

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        services = New RaldaDor.Services.Fetch("mysql")
        comnfunc = New GARRETRA.Common.comfunc
        return_value = False
    End Sub

    ''' <summary>
    ''' Returns True only when matches filled the grid; on no match or an error no dialog is shown
    ''' and False comes back. The ShowDialog result is not used, so the return value does not
    ''' reflect how the user closed the dialog.
    ''' </summary>
    Public Function ShowMe(ByVal parent As Form, ByVal gstin As String, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As Boolean

        Me.Text = "Confirm Save"
        Me.lbl_msg.Text = "Duplicate GSTIN (" & gstin & ") found."
        return_value = Me.SetGrid(gstin, mysqlconn)
        If return_value = True Then Me.ShowDialog(parent)
        Return return_value
    End Function

    ''' <summary>
    ''' Runs from FormClosing. It drops the helper references and disposes the form, so this
    ''' instance cannot be shown again.
    ''' </summary>
    Private Sub CloseMe()
        services = Nothing
        comnfunc = Nothing
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub XtraSaveConfirm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Function GetGSTINData(ByVal gstin As String, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim sqlstring As String = ""

        Try

            ' A Nothing GSTIN becomes an empty string, and the value is passed through
            ' EscapeString before it goes into the literal. The left join keeps accounts that have
            ' no group, and their grpname comes back as DBNull.
            sqlstring = "select " & _
                "accountmaster.acexiseno as gstin," & _
                "accountmaster.acname as party," & _
                "acgroupmaster.acgpname as grpname " & _
                "from accountmaster " & _
                "left join acgroupmaster on " & _
                "(accountmaster.actypegrpid=acgroupmaster.trnasid) " & _
                "where (accountmaster.acexiseno ='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(gstin, "")) & "') " & _
                "order by acgroupmaster.acgpname;"
            dt = comnfunc.GetData(sqlstring, mysqlconn, False)
        Catch ex As Exception
            ' Returning Nothing makes SetGrid treat a failed query the same as no match.
            dt = Nothing
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetGSTINData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return dt

    End Function

    Private Function SetGrid(ByVal gstin As String, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim return_value As Boolean = False
        Dim dt As New DataTable
        Dim rows As Integer = 0
        Try

            dt = GetGSTINData(gstin, mysqlconn)

            If IsNothing(dt) = False Then
                If dt.Rows.Count >= 1 Then

                    services.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)

                    With Me.flxcols
                        .srno = 0
                        .gstin = 1
                        .party = 2
                        .group = 3
                    End With
                    With Me.flx
                        .AllowEditing = False
                        ' One fixed header row plus one row per match. For example, 3 matches give
                        ' 4 rows, with data in rows 1 to 3 and SRNO showing 1 to 3.
                        .Rows.Count = dt.Rows.Count + 1
                        .Rows.Fixed = 1
                        .Cols.Count = 4
                        .Cols.Fixed = 1

                        .Cols(flxcols.srno).Caption = "SRNO"
                        .Cols(flxcols.gstin).Caption = "GSTIN"
                        .Cols(flxcols.party).Caption = "PARTY"
                        .Cols(flxcols.group).Caption = "A/C GROUP"

                        .Cols(flxcols.srno).Width = 50
                        .Cols(flxcols.gstin).Width = 120
                        .Cols(flxcols.party).Width = 200
                        .Cols(flxcols.group).Width = 250

                        ' Repainting is suspended while cells are filled and resumes at EndUpdate.
                        .BeginUpdate()

                        For Each row As DataRow In dt.Rows

                            rows = rows + 1
                            .Item(rows, flxcols.srno) = rows
                            .Item(rows, flxcols.gstin) = row.Item("gstin")
                            .Item(rows, flxcols.party) = row.Item("party")
                            .Item(rows, flxcols.group) = row.Item("grpname")

                        Next

                        .EndUpdate()


                    End With
                    return_value = True
                End If
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetGrid]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The grid cells already hold the copied values, so the table can be disposed.
            If IsNothing(dt) = False Then dt.Dispose()
        End Try
        Return return_value
    End Function

    ''' <summary>
    ''' The party column takes whatever width is left. For example, a grid 640 wide with visible
    ''' columns of 50, 120 and 250 gives 640 - 420 - 20 = 200. Hidden columns are not counted.
    ''' </summary>
    Private Sub SetFlexWidth()
        Dim tot As Integer = 0
        Try

            With Me.flx
                For ix As Integer = 0 To .Cols.Count - 1
                    If .Cols(ix).Visible = True Then
                        If ix <> flxcols.party Then
                            tot = tot + .Cols(ix).Width
                        End If
                    End If
                Next
                .Cols(flxcols.party).Width = .Width - tot - 20
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetFlexWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
