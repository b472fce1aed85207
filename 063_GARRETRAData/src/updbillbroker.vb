' Finds bills with MenuType 200 to 299 whose nonzero broker code matches no account, and lets the
' user pick a replacement broker for each code before rewriting billmaster. The constructor opens
' one MySQL connection that the query, the broker lister and the updates all share. ShowMeNow lays
' out the grid, then runs the lookup, and shows the form modally only when that lookup finds rows;
' otherwise it disposes the form at once. Editing the broker column stores the chosen account id
' in a hidden column. The update button then issues one UPDATE per chosen row, and CloseMe always
' closes the connection.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports C1.C1Excel
Imports GARRETRA.Helper.Enums
Imports GARRETRA.Data.dailyTransactions


Public Class updbillbroker
    Private grdcol As grdcols
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Kept open from the constructor until CloseMe, so every database call on this form reuses it
    ''' instead of opening its own.
    ''' </summary>
    Dim CONN As MySqlConnection

    Sub New(ByVal databasename As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        ' Opened eagerly, so a bad connection string throws from the constructor before ShowMeNow
        ' can run.
        CONN.Open()
    End Sub

    ''' <summary>
    ''' Holds the grid column index for each field; it stays all zero until SetGrd fills it, so
    ''' SetGrd must run before any cell is read or written.
    ''' </summary>
    Private Structure grdcols
        Dim srno As Integer
        Dim vhno As Integer
        Dim bno As Integer
        Dim bdt As Integer
        Dim party As Integer
        Dim add1 As Integer
        Dim add2 As Integer
        Dim city As Integer
        Dim menu As Integer
        Dim bilbrid As Integer
        Dim brid As Integer
        Dim broker As Integer
    End Structure

    Public Sub ShowMeNow(ByVal parant As Form)
        Me.Text = "Update Broker Code in Bills"
        SetGrd()
        ' With no rows found, the dialog never appears and CloseMe releases the form and
        ' connection directly.
        If GetMissingEntries() = True Then
            Me.ShowDialog(parant)
        Else

            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Errors from disposal are swallowed, but the Finally block still closes the connection; the
    ''' state check makes a repeated call harmless.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Services.Dispose()
            Me.Dispose(True)
            System.GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If CONN.State <> ConnectionState.Closed Then
                CONN.Close()
            End If
        End Try
    End Sub

    Private Sub updbillbroker_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub updbillbroker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub SetGrd()
        Try
            With grdcol
                .srno = 0
                .vhno = 2
                .bno = 3
                .bdt = 4
                .party = 5
                .add1 = 6
                .add2 = 7
                .city = 8
                .menu = 9
                .bilbrid = 10
                .brid = 11
                ' Broker takes column 1 so the only editable cell sits beside the serial number;
                ' the other fields start at 2.
                .broker = 1
            End With

            With flx
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Twelve columns match indexes 0 to 11; column 0 and row 0 are fixed header cells.
                .Cols.Count = 12
                .Cols.Fixed = 1
                .Cols(grdcol.srno).Caption = "SR NO"
                .Cols(grdcol.vhno).Caption = "VH_NO"
                .Cols(grdcol.bno).Caption = "BILL_NO"
                .Cols(grdcol.bdt).Caption = "BILL_DT"
                .Cols(grdcol.party).Caption = "PARTY"
                .Cols(grdcol.add1).Caption = "ADD1"
                .Cols(grdcol.add2).Caption = "ADD2"
                .Cols(grdcol.city).Caption = "CITY"
                .Cols(grdcol.menu).Caption = "MENU"
                .Cols(grdcol.bilbrid).Caption = "BILBRID"
                .Cols(grdcol.brid).Caption = "BRID"
                .Cols(grdcol.broker).Caption = "BROKER"

                .Cols(grdcol.srno).Width = 45
                .Cols(grdcol.vhno).Width = 60
                .Cols(grdcol.bno).Width = 60
                .Cols(grdcol.bdt).Width = 70
                .Cols(grdcol.party).Width = 150
                .Cols(grdcol.add1).Width = 120
                .Cols(grdcol.add2).Width = 120
                .Cols(grdcol.city).Width = 120
                .Cols(grdcol.menu).Width = 100
                .Cols(grdcol.bilbrid).Width = 60
                .Cols(grdcol.broker).Width = 130
                ' Hidden but still written and read: it carries the account id chosen for the row
                ' and is what the update uses.
                .Cols(grdcol.brid).Visible = False
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when the query succeeds and yields at least one row; any exception yields
    ''' False.
    ''' </summary>
    Private Function GetMissingEntries() As Boolean
        GetMissingEntries = False
        Dim dt As DataTable = New DataTable, dr As DataRow, strSQL As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor

            ' IFNULL turns a failed broker join into 0, so HAVING BR_ID = 0 keeps only codes with
            ' no matching account. Grouping by BILL_BROKER gives one row per distinct bad code,
            ' and the other columns come from one of the bills in that group.
            strSQL = "Select billmaster.VoucherNo AS V_NO, billmaster.Bill AS BILL_NO, billmaster.BillDate AS BILL_DT," _
                     & "IFNULL(AC_PARTY.AcName,SPACE(1)) AS PARTY, AC_PARTY.AcFlatNo AS ADD1,AC_PARTY.AcStreetRd AS ADD2,AC_PARTY.`CityName` AS CITY, " _
                     & "IFNULL(AC_BROKER.TrnasID, 0) AS BR_ID,billmaster.BrokerCode AS BILL_BROKER, menumaster.MenuDesc AS MENU " _
                     & "FROM billmaster LEFT OUTER JOIN accountmaster AC_BROKER ON (billmaster.BrokerCode = AC_BROKER.TrnasID) " _
                     & "LEFT OUTER JOIN accountmaster AC_PARTY ON (billmaster.AcTrnasID = AC_PARTY.TrnasID) LEFT OUTER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " _
                     & "WHERE (billmaster.MenuType BETWEEN 200 AND 299) AND (billmaster.BrokerCode <> 0) " _
                     & "GROUP BY BILL_BROKER " _
                     & "HAVING (BR_ID = 0) " _
                     & "ORDER BY BILL_DT,V_NO;"

            Using adp As New MySqlDataAdapter(strSQL, CONN)
                adp.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                GetMissingEntries = True
                Dim i As Integer = 0
                With flx
                    .Rows.Count = 1
                    ' Resetting to the header row first drops any old rows before adding one per
                    ' result; redraw stays off while the cells are filled.
                    .Rows.Count += dt.Rows.Count
                    .Redraw = False
                End With

                For Each dr In dt.Rows
                    i += 1
                    ' Serial is zero-padded, e.g. the seventh row shows "007".
                    flx.Item(i, grdcol.srno) = i.ToString("000")
                    flx.Item(i, grdcol.vhno) = dr.Item("V_NO")
                    flx.Item(i, grdcol.bno) = dr.Item("BILL_NO")
                    flx.Item(i, grdcol.bdt) = dr.Item("BILL_DT")
                    flx.Item(i, grdcol.party) = dr.Item("PARTY")
                    flx.Item(i, grdcol.add1) = dr.Item("ADD1")
                    flx.Item(i, grdcol.add2) = dr.Item("ADD2")
                    flx.Item(i, grdcol.city) = dr.Item("CITY")
                    flx.Item(i, grdcol.menu) = dr.Item("MENU")
                    flx.Item(i, grdcol.bilbrid) = dr.Item("BILL_BROKER")
                    flx.Item(i, grdcol.brid) = dr.Item("BR_ID")
                    ' The broker starts blank, and brid from the query is 0, so rows the user
                    ' never picks are skipped by the update.
                    flx.Item(i, grdcol.broker) = ""
                Next
                With flx
                    .Redraw = True
                End With
            Else
                MessageBox.Show("There are no Missing Broker Codes in Bills.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            GetMissingEntries = False
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub flx_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.AfterEdit
        If e.Col = grdcol.broker Then
            Dim dt As DataTable = New DataTable, lister As New accountLister.listerfrm
            ' The text typed into the cell becomes the lister's search value, and only the first
            ' returned row is used.
            dt = lister.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Broker, flx.GetDataDisplay(e.Row, grdcol.broker), "0", 0, CONN, 0, 0, 0, "", 0, False, False, "", False, True, False)
            If dt.Rows.Count > 0 Then
                flx.Item(e.Row, grdcol.brid) = dt.Rows(0).Item("TrnasID")
                flx.Item(e.Row, grdcol.broker) = dt.Rows(0).Item("Account")
                ' After a pick, focus moves to the next row's broker cell; on the last row it
                ' moves to the update button.
                If e.Row <> flx.Rows.Count - 1 Then
                    flx.Row = e.Row + 1
                    flx.Col = grdcol.broker
                    flx.Focus()
                Else
                    btn_update.Focus()
                End If
            Else
                ' Nothing picked resets the id to 0 so the update skips the row, though the typed
                ' text stays visible.
                flx.Item(e.Row, grdcol.brid) = 0
            End If
            dt.Dispose()
        End If
    End Sub

    Private Sub flx_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.BeforeEdit
        If e.Col = grdcol.broker Then
        Else
            ' Every column except broker is read-only.
            e.Cancel = True
        End If
    End Sub

    Private Sub flx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flx.Click

    End Sub

    Private Sub btn_update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_update.Click
        If MessageBox.Show("Are you sure you want to update broker codes?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim strSQL As String = ""
            With Me.flx
                Me.PBAR.Value = 0
                ' The maximum equals the last row index, so the bar is full when the loop ends.
                Me.PBAR.Maximum = Me.flx.Rows.Count - 1
                Dim i As Integer = 0
                For i = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, grdcol.brid)) > 0 Then
                        ' For example, bilbrid 45 with chosen brid 12 gives "UPDATE billmaster SET
                        ' BrokerCode=12 WHERE BrokerCode=45;". This changes every bill carrying
                        ' that old code, not only the voucher shown and not only menu types 200 to
                        ' 299. CLng(Val(...)) turns the display text into a plain number before it
                        ' enters the SQL.
                        strSQL = "UPDATE billmaster SET BrokerCode=" & CLng(Val(.GetDataDisplay(i, grdcol.brid))).ToString() & " WHERE BrokerCode=" & CLng(Val(.GetDataDisplay(i, grdcol.bilbrid))).ToString() & ";"
                        Me.Services.ExecuteQuery((strSQL), True, CONN)
                    End If
                    Me.PBAR.Value = i
                    ' Lets the progress bar repaint during the loop.
                    Application.DoEvents()
                Next i
                MessageBox.Show("Broker codes have been updated.", My.Application.Info.Title, MessageBoxButtons.OK)
                Me.Close()
            End With

        Else
            ' Answering No closes the form without updating anything.
            Me.Close()
        End If
    End Sub

End Class
