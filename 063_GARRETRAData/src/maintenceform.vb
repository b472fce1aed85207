' A maintenance dialog that, after the user confirms, clears reservation rows, resets user login
' flags, removes report setup rows and rebuilds a fixed set of menu entries in a MySQL database.
' The constructor opens one connection through a Fetch instance, and every query in the form runs
' on that same connection. ShowMeNow must be called to set the company id before the queries run,
' or they filter on the default of 0. Closing the form disposes the Fetch instance and closes the
' connection.
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Public Class maintenceform
    Private Services As Fetch
    ''' <summary>
    ''' Opened in the constructor and kept open for the whole life of the form; CloseMe is the only
    ''' place that closes it.
    ''' </summary>
    Private CONN As MySqlConnection
    Private COMPANY_ID As Integer
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        ' Stays 0 until ShowMeNow supplies the real company id, so any query run before that
        ' filters on company 0.
        COMPANY_ID = 0
        Services = New Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub
    Private Sub CloseMe()
        Try
            Services.Dispose()
            ' Runs while the form is still inside its FormClosing event; any exception here or
            ' above is swallowed by the empty Catch.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' Sits in Finally so the connection is closed even when one of the Dispose calls
            ' throws.
            If Not CONN.State = ConnectionState.Closed Then
                CONN.Close()
            End If
        End Try
    End Sub
    Public Sub ShowMeNow(ByVal parant As Form, ByVal pcoid As Integer)
        Me.Text = "Maintenance"
        COMPANY_ID = pcoid
        ' ShowDialog is modal, so this call blocks until the form closes and CloseMe has run.
        Me.ShowDialog(parant)
    End Sub
    Private Sub releaseservform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub releaseservform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts work only without Ctrl held: F9 maps to Cancel and F8 maps to Release, both by
        ' clicking the buttons.
        If e.KeyCode = Keys.F9 And e.Control = False Then Me.btn_cancel.PerformClick()
        If e.KeyCode = Keys.F8 And e.Control = False Then Me.btn_release.PerformClick()
    End Sub
    Private Sub releaseservform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The result is False when any query that assigned it failed. The report setup and menu steps
    ''' never change it, so running only those leaves it False and keeps the form open.
    ''' </summary>
    Private Function ReleaseData() As Boolean
        Dim returns As Boolean = False
        Dim failed As Boolean = False
        Try
            ' Button2 (No) is the default, so pressing Enter does not start the reset. Answering
            ' No leaves the result False and the form stays open.
            If MessageBox.Show("This process will reset the auto voucher incrementing services, bill and user related services." & vbCrLf & "Are you sure you want to reset these services?", My.Application.Info.Title & " - Confirm reset", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' Both buttons stay disabled while the queries run. The Finally block re-enables
                ' them whichever way the block ends.
                btn_release.Enabled = False : btn_cancel.Enabled = False
                If chk_bill_resv.Checked = True Then
                    ' The company id is joined into the SQL text as an integer string.
                    returns = Services.ExecuteQuery("DELETE FROM billreservation WHERE (CompanyID=" & COMPANY_ID.ToString & ");", True, CONN)
                    If Not returns Then failed = True
                End If
                If chk_vh_resv.Checked = True Then
                    returns = Services.ExecuteQuery("DELETE FROM getvourcherno WHERE (CoID=" & COMPANY_ID.ToString & ");", True, CONN)
                    If Not returns Then failed = True
                    ' This delete has no company filter, so it removes every row in
                    ' reservevh_agency.
                    returns = Services.ExecuteQuery("DELETE FROM reservevh_agency;", True, CONN)
                    If Not returns Then failed = True
                End If
                ' This result goes into returns but not into failed. It only decides the outcome
                ' when no earlier query failed.
                If chk_usr_lgin.Checked = True Then returns = Services.ExecuteQuery("UPDATE " & Services.GetDBPrefix & "defaultsas.usermster SET uloggedin='0'", True, CONN)
                If failed Then returns = False
                If chk_rem_repo.Checked = True Then Services.ExecuteQuery("DELETE FROM " & Services.GetDBPrefix & "defaultsas.rep_setup WHERE (rep_frm_id=0);", True, CONN)
                ' GenerateMenus catches its own exceptions, so a menu error shows its own message
                ' and never reaches the Catch below.
                If chkResetOldMenus.Checked = True Then GenerateMenus()
            End If
        Catch ex As Exception
            ' Any exception from the queries or the dialog makes the result False, so the form
            ' stays open after the message.
            returns = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            btn_release.Enabled = True : btn_cancel.Enabled = True
        End Try
        Return returns
    End Function
    ''' <summary>
    ''' Goes through seven fixed MenuType codes (100, 200, 1100, 3200, 4100, 5200, -100). For each
    ''' code, EntryExist decides whether to insert a new menumaster row or to update the existing
    ''' row's parent menu and trans_type. The ExecuteQuery results are ignored. An exception stops
    ''' the remaining codes, but the entries already written are kept.
    ''' </summary>
    Private Sub GenerateMenus()
        Dim trnsquery As String = ""
        Try
            'OLD YEAR MENU GENERATION : 
            If Not Services.EntryExist("menumaster", "MenuType", 100, Nothing, False) > 0 Then
                ' The new TrnasID comes from GetMaxNo, which is queried again before each insert.
                trnsquery = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'OLD YEAR PURCHASES','T'," & 100 & ",'Purchases','INWARD');"
                Services.ExecuteQuery(trnsquery, True, CONN)
            Else
                trnsquery = "UPDATE menumaster SET ParantMenu='Purchases',trans_type='INWARD' WHERE (MenuType=100);"
                Services.ExecuteQuery(trnsquery, True, CONN)
            End If
            If Not Services.EntryExist("menumaster", "MenuType", 200, Nothing, False) > 0 Then
                trnsquery = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'OLD YEAR SALES','T'," & 200 & ",'Sales','OUTWARD');"
                Services.ExecuteQuery(trnsquery, True, CONN)
            Else
                trnsquery = "UPDATE menumaster SET ParantMenu='Sales',trans_type='OUTWARD' WHERE (MenuType=200);"
                Services.ExecuteQuery(trnsquery, True, CONN)
            End If
            If Not Services.EntryExist("menumaster", "MenuType", 1100, Nothing, False) > 0 Then
                trnsquery = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'OLD YEAR GREY PURCHASES','I'," & 1100 & ",'Purchase','INWARD');"
                Services.ExecuteQuery(trnsquery, True, CONN)
            Else
                trnsquery = "UPDATE menumaster SET ParantMenu='Purchase',trans_type='INWARD' WHERE (MenuType=1100);"
                Services.ExecuteQuery(trnsquery, True, CONN)
            End If
            If Not Services.EntryExist("menumaster", "MenuType", 3200, Nothing, False) > 0 Then
                trnsquery = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'OLD YEAR MILL OUTWARD','I'," & 3200 & ",'Mill Outward','OUTWARD');"
                Services.ExecuteQuery(trnsquery, True, CONN)
            Else
                trnsquery = "UPDATE menumaster SET ParantMenu='Mill Outward',trans_type='OUTWARD' WHERE (MenuType=3200);"
                Services.ExecuteQuery(trnsquery, True, CONN)
            End If
            If Not Services.EntryExist("menumaster", "MenuType", 4100, Nothing, False) > 0 Then
                trnsquery = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'OLD YEAR MILL INWARD','I'," & 4100 & ",'Mill Inward','INWARD');"
                Services.ExecuteQuery(trnsquery, True, CONN)
            Else
                trnsquery = "UPDATE menumaster SET ParantMenu='Mill Inward',trans_type='INWARD' WHERE (MenuType=4100);"
                Services.ExecuteQuery(trnsquery, True, CONN)
            End If
            If Not Services.EntryExist("menumaster", "MenuType", 5200, Nothing, False) > 0 Then
                trnsquery = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'OLD YEAR HND OUTWARD','I'," & 5200 & ",'Handwork Outward','OUTWARD');"
                Services.ExecuteQuery(trnsquery, True, CONN)
            Else
                trnsquery = "UPDATE menumaster SET ParantMenu='Handwork Outward',trans_type='OUTWARD' WHERE (MenuType=5200);"
                Services.ExecuteQuery(trnsquery, True, CONN)
            End If
            If Not Services.EntryExist("menumaster", "MenuType", -100, Nothing, False) > 0 Then
                trnsquery = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'OPENING STOCK','T'," & -100 & ",'Opening Stock','INWARD');"
                Services.ExecuteQuery(trnsquery, True, CONN)
            Else
                trnsquery = "UPDATE menumaster SET ParantMenu='Opening Stock',trans_type='INWARD' WHERE (MenuType=-100);"
                Services.ExecuteQuery(trnsquery, True, CONN)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [GenerateMenus]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Only these three checkboxes are wired here. The report and menu checkboxes never re-enable
    ''' Release on their own.
    ''' </summary>
    Private Sub chk_vh_resv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_vh_resv.CheckedChanged, chk_bill_resv.CheckedChanged, chk_usr_lgin.CheckedChanged
        CheckChecked()
    End Sub
    Private Sub CheckChecked()
        Try
            ' Release is disabled only when all three query checkboxes are cleared.
            If chk_bill_resv.Checked = False And chk_usr_lgin.Checked = False And chk_vh_resv.Checked = False Then : btn_release.Enabled = False
            Else : btn_release.Enabled = True : End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [CheckChecked]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub btn_release_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_release.Click
        ' The form closes only on a True result. A refused confirmation or any failed query leaves
        ' it open so the user can retry.
        If ReleaseData() = True Then
            MessageBox.Show("Services have been reset.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Sub
End Class
