' Lists sale-type accounts that have no matching purcher_trans row and lets the user pick a
' purchaser for each one from a drop-down in the grid. The constructor opens one MySQL connection
' that every later query and save shares. ShowUI must be called next: it sets up the grid columns
' and loads the purchaser drop-down before the form is shown. LoadData refills the grid on F5, the
' load button or any change to the search text. Choosing a purchaser looks up its id, asks for
' confirmation, saves the link with the company's period dates and then reloads the grid.
Imports Microsoft.VisualBasic.ControlChars
Imports C1.Win.C1Input
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraGrid.Views.Grid
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports DevExpress.Data
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid.Util


Partial Public Class XtraSetPurchaser

#Region "Variable Decelration"

    Private service As RaldaDor.Services.Fetch

    Private ctrl_binding As ControlBindings
    Private comon_fun As comfunc
    Private validator As verify
    Private mysql_conn As MySqlConnection
    Private data_saver As DataSaver

    ''' <summary>
    ''' Colour of the read-only columns. FLX_BeforeEdit blocks editing in any column whose back
    ''' colour equals this value, so party and city are locked and the purchaser column is not.
    ''' </summary>
    Private bck_color As Color
    Private company_id As Integer
    ''' <summary>
    ''' Grid column positions, filled in SetCtrls. Every cell and column access below goes through
    ''' these fields.
    ''' </summary>
    Private flxcol As flxcols

#End Region

#Region "Structures"

    ''' <summary>
    ''' Maps each grid column to its index. Change the indexes here and in SetCtrls together.
    ''' </summary>
    Private Structure flxcols

        Dim party As Integer
        Dim city As Integer
        Dim purhser As Integer
        Dim partyid As Integer

    End Structure

#End Region

#Region "Constructor"

    Public Sub New(ByVal databaseName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.service = New RaldaDor.Services.Fetch(databaseName)
        Me.comon_fun = New comfunc()
        Me.data_saver = New DataSaver()
        Me.validator = New verify
        ' The connection stays open for the form's lifetime and is passed to every query, lookup
        ' and save.
        Me.mysql_conn = New MySqlConnection(Me.service.GetConnectionString)
        Try
            Me.mysql_conn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' If the connection cannot be opened, the form is torn down at once.
            CloseMe()
        End Try

    End Sub

#End Region

#Region "Custom Function"

    ''' <summary>
    ''' The company id is kept for Save, which uses it to read the company period dates. The form is
    ''' shown, owned by parent, only if setup succeeded.
    ''' </summary>
    Public Sub ShowUI(ByVal parent As Form, ByVal companyid As Integer)

        Me.Text = "Set Purchaser with Customer"
        Me.company_id = companyid

        If SetCtrls() Then
            Me.Show(parent)
        Else
            CloseMe()
        End If

    End Sub

    Private Function SetCtrls() As Boolean

        SetCtrls = False
        Dim tWidth As Integer = 0

        Try

            Me.service.SetFlexGridAppearance(Me, Me.bck_color, 0, TextAlignEnum.CenterCenter, False)

            With Me.flxcol
                .party = 0
                .city = 1
                .purhser = 2
                .partyid = 3
            End With

            With Me.FLX
                .SelectionMode = SelectionModeEnum.Row
                .AllowFiltering = False
                .AllowSorting = AllowSortingEnum.None
                .AllowResizing = AllowResizingEnum.None
                ' Only the fixed header row exists until LoadData adds the data rows.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 0

                .Cols(Me.flxcol.party).Caption = "PARTY"
                .Cols(Me.flxcol.party).Width = 100
                .Cols(Me.flxcol.party).StyleNew.BackColor = bck_color

                .Cols(Me.flxcol.city).Caption = "CITY"
                .Cols(Me.flxcol.city).Width = 200
                .Cols(Me.flxcol.city).StyleNew.BackColor = bck_color

                .Cols(Me.flxcol.purhser).Caption = "PURCHASER NAME"
                .Cols(Me.flxcol.purhser).Width = 210

                'partyid 
                .Cols(Me.flxcol.partyid).Caption = "partyid"
                .Cols(Me.flxcol.partyid).Visible = False

                ' Adds up the widths of the visible columns other than party, so the hidden
                ' partyid column is left out.
                For iCol As Integer = 0 To .Cols.Count - 1
                    If .Cols(iCol).Visible = True Then
                        If Not iCol = Me.flxcol.party Then
                            tWidth += .Cols(iCol).Width
                        End If
                    End If
                Next

                ' Party takes the remaining width. For example, on an 800-pixel grid: city 200 +
                ' purchaser 210 = 410, so party gets 800 - 410 - 20 = 370.
                .Cols(Me.flxcol.party).Width = Me.FLX.Width - tWidth - 20

            End With

            ' The purchaser list is loaded once here. LoadData does not refresh it.
            Call LoadPurchaserList()

            SetCtrls = True

        Catch ex As Exception
            SetCtrls = False
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Called when the connection fails to open, when setup fails, and from FormClosing. The
    ''' connection is closed in Finally, so it still closes if Dispose throws. It is only closed and
    ''' disposed when it is not already closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Me.service = Nothing
            Me.comon_fun = Nothing
            Me.data_saver = Nothing
            Me.validator = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(Me.mysql_conn) Then
                If Not Me.mysql_conn.State = ConnectionState.Closed Then
                    Me.mysql_conn.Close()
                    Me.mysql_conn.Dispose()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "UI Event"

    Private Sub XtraSetPurchaser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub XtraSetPurchaser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 closes the form and F5 reloads the grid, but only when Ctrl, Shift and Alt are all
        ' released.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                Me.BTN_CLOSE.PerformClick()
            ElseIf e.KeyCode = Keys.F5 Then
                Me.BTN_LOAD.PerformClick()
            End If
        End If
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

#End Region

#Region "Load Purchaser and FillData"

    Private Sub LoadData()

        Dim qry As String = ""
        Dim cnt As Integer = 0
        Dim dt As New DataTable
        Dim searchtxt As String = TXT_SEARCH.Text

        Try
            Me.Cursor = Cursors.WaitCursor

            ' The left join together with ifnull(acid,0)=0 keeps only accounts with no
            ' purcher_trans row. The search text may match anywhere in "name city"; for example,
            ' "pun" matches an account whose city is Pune. Backslashes and single quotes are
            ' doubled before the text goes into the literal.
            qry = "select accountmaster.trnasid as partyid," & _
                "accountmaster.acname as party," & _
                "accountmaster.cityname as cityname from accountmaster " & _
                "left join purcher_trans on (purcher_trans.acid=accountmaster.trnasid) " & _
                "where (accountmaster.ac_tr_type ='sale') and (ifnull(purcher_trans.acid,0)=0) " & _
                "and (concat(accountmaster.acname,' ',accountmaster.cityname) like '%" & searchtxt.Replace("\", "\\").Replace("'", "''") & "%') " & _
                "order by accountmaster.acname;"
            dt = Me.comon_fun.GetData(qry, Me.mysql_conn, False)

            With Me.FLX

                ' One row is added for the header. With zero results the grid keeps just the
                ' header.
                .Rows.Count = dt.Rows.Count + 1
                .BeginUpdate()
                For Each grid As DataRow In dt.Rows
                    cnt = cnt + 1
                    .Item(cnt, Me.flxcol.party) = grid.Item("party")
                    .Item(cnt, Me.flxcol.partyid) = grid.Item("partyid")
                    .Item(cnt, Me.flxcol.city) = grid.Item("cityname")
                    ' The purchaser cell starts empty on every reload, so AfterEdit only saves a
                    ' value the user has actually picked.
                    .Item(cnt, Me.flxcol.purhser) = ""
                Next
                .EndUpdate()

                ' When there are rows, focus goes to the first row's purchaser cell so the user
                ' can pick right away.
                If cnt > 0 Then
                    .Row = 1
                    .Col = Me.flxcol.purhser
                End If

            End With

        Catch ex As Exception
            XtraMessageBox.Show("[LoadData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The DataTable is released in Finally, whether or not the fill succeeded.
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub LoadPurchaserList()

        Dim qry As String = ""
        Dim dt As New DataTable
        Dim tText As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            qry = "select pname from purchermst order by pname;"
            dt = Me.comon_fun.GetData(qry, Me.mysql_conn, False)
            For Each grid As DataRow In dt.Rows
                ' Names are joined with "|" to make the combo list; for example, two purchasers
                ' give "A|B|" with a trailing pipe. An empty table gives an empty list.
                tText = tText & grid.Item("pname") & "|"
            Next
            Me.FLX.Cols(Me.flxcol.purhser).StyleNew.ComboList = tText
        Catch ex As Exception
            XtraMessageBox.Show("[LoadPurchaserList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub FLX_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles FLX.BeforeEdit
        ' Editing is cancelled on the locked columns and the cursor moves to the purchaser column
        ' instead.
        If Me.FLX.Cols(e.Col).StyleDisplay.BackColor = bck_color Then
            e.Cancel = True
            Me.FLX.Col = Me.flxcol.purhser
        End If
    End Sub

#End Region

#Region "Save"

    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        LoadData()
    End Sub

    ''' <summary>
    ''' Each keystroke in the search box runs the query again.
    ''' </summary>
    Private Sub TXT_SEARCH_TextChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.TextChanged
        LoadData()
    End Sub

    ''' <summary>
    ''' A save is attempted only when the edited cell is the purchaser column and now holds text.
    ''' After a successful save the grid is reloaded from the database.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles FLX.AfterEdit
        If e.Col = Me.flxcol.purhser Then
            If Me.FLX.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                If Save(e.Row) Then
                    LoadData()
                End If
            End If
        End If
    End Sub

    Private Function Save(ByVal iRow As Integer) As Boolean

        Save = False
        Dim PerAddQry As String = ""

        ' Both period dates are read before the confirmation prompt, even if the user then
        ' declines.
        Dim stDate As String = Me.validator.GetCompanyPediodStart(Me.company_id, Me.mysql_conn, 0, "")
        Dim enDate As String = Me.validator.GetCompanyPediodEnd(Me.company_id, Me.mysql_conn, 0, "")
        Dim PurhserID As Integer = GetPurhcaserID(Me.FLX.GetDataDisplay(iRow, Me.flxcol.purhser))
        Dim PartyID As Integer = Val(Me.FLX.GetDataDisplay(iRow, Me.flxcol.partyid))
        ' An unknown purchaser name resolves to 0. Save then returns False without prompting, and
        ' the grid is not reloaded.
        If PurhserID = 0 Then
            Exit Function
        End If

        Try

            ' The default button is No, so pressing Enter does not save.
            If XtraMessageBox.Show("Are you sure you want to save?", My.Application.Info.Title,
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Save = Me.data_saver.SavePurchaserData(False, 0, PurhserID, PartyID, stDate, enDate, Me.mysql_conn)

            End If
        Catch ex As Exception
            Save = False
            XtraMessageBox.Show("[Save]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Looks up a purchaser id by name with a parameterised query. No row, or a non-numeric id,
    ''' gives 0. If several rows share the name, the last one read wins.
    ''' </summary>
    Private Function GetPurhcaserID(ByVal purchaser_name As String) As Integer

        GetPurhcaserID = 0
        Dim str As String = ""
        Dim dr As MySqlDataReader = Nothing

        Try
            str = "select trnasid from purchermst where (pname=@pname);"

            Using cmd As New MySqlCommand(str, mysql_conn)
                cmd.Parameters.AddWithValue("@pname", purchaser_name)
                dr = cmd.ExecuteReader
                While dr.Read = True
                    GetPurhcaserID = Val(dr("trnasid"))
                End While
            End Using
        Catch ex As Exception
            GetPurhcaserID = 0
            XtraMessageBox.Show("[GetPurhcaserID]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The reader is closed in Finally because the shared connection can have only one open
            ' reader. A reader left open would make the next command on the connection fail.
            If Not IsNothing(dr) Then
                dr.Close()
            End If
        End Try

    End Function

#End Region

End Class
