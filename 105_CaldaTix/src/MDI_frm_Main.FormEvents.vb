' Handles the main MDI window's keyboard shortcuts, startup and child-window housekeeping, and
' opens forms from other modules with the connected database name and the global company, user and
' year values. KeyDown matches each shortcut against an exact Ctrl/Shift/Alt combination and
' returns after the first match. Two Pause-key sequences share the counter AG_LOCK_COUNT, write
' flags to companymaster and then call SetAgencyMenuHideProcess. Under Option Compare Text, every
' string comparison with = in this file ignores case.
Option Compare Text

Imports System.Data.Odbc
Imports DevExpress.XtraEditors ' XtraMessageBox


Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    Private Sub MDI_frm_Main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Every shortcut is ignored while gblCompanyID equals Nothing, the default value for its
        ' type.
        If gblCompanyID = Nothing Then Return

        ' Every modifier flag is compared exactly, so Ctrl+Alt+F1 does not open the balance sheet;
        ' only Alt alone with F1 does.
        If e.Control = False And e.Shift = False And e.Alt = True And e.KeyCode = Keys.F1 Then
            ShowBalanceSheet()
            Return
        End If

        If e.Control = True And e.Shift = False And e.Alt = True And e.KeyCode = Keys.F5 Then
            ' Access is decided by whether the New Company menu item is enabled, not by
            ' gblUserLimitedAccess as in the F10, F11 and F12 handlers.
            If Me.m_CoNew.Enabled Then
                Dim frmL = New xfrmcochange(service_fetch.GetConnectedDatabaseName)
                frmL.XShow(Me)
            Else
                MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return
        End If

        If e.Control = True And e.Shift = True And e.Alt = True And e.KeyCode = Keys.F3 Then
            If Me.Journal_trans.Enabled Then
                Dim myJournal = New GARRETRA.Transactions.formOJournal(service_fetch.GetConnectedDatabaseName)
                ' SecondCompany is set before ShowMeNow so the journal opens with that setting
                ' already in place.
                myJournal.SecondCompany = True
                myJournal.ShowMeNow(Me, gblCompanyID, gblUserID, gblACYear, 501, "", 0)
            Else
                MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Return
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F10 Then
            If gblUserLimitedAccess = False Then
                ' Looking up the form by name keeps a single instance: an already-open copy is
                ' brought forward instead of a second one being built.
                For Each frm As Form In Application.OpenForms
                    If frm.Name.ToUpper = "FLUDESGDEVOPTION" Then
                        frm.Activate()
                        Return
                    End If
                Next
                Me.Cursor = Cursors.WaitCursor
                Dim frmLstr As GARRETRA.Data.FluDesgDevOption
                frmLstr = New GARRETRA.Data.FluDesgDevOption(service_fetch.GetConnectedDatabaseName)
                frmLstr.XShow(Me, gblCompanyID)
                Me.Cursor = Cursors.Default
            Else
                MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Return
        End If

        If e.Control = True And e.Shift = True And e.Alt = True And e.KeyCode = Keys.F11 Then
            If gblUserLimitedAccess = False Then
                ' The menu and the status strip always end up with the same visibility, decided by
                ' the menu's current state.
                If Me.munMain.Visible Then
                    Me.munMain.Visible = False
                    Me.StasStrip.Visible = False
                Else
                    Me.munMain.Visible = True
                    Me.StasStrip.Visible = True
                End If
            Else
                MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return
        End If

        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F3 Then
            Dim xls = New GARRETRA.Listers.xtraGrpLister
            ' Ctrl+F3 and Ctrl+Shift+F3 open the same lister and differ only in the sixth
            ' argument, False here and True below.
            xls.xShow(Me, 201, mysql_conn, "", True, False, 0)
            Return
        End If

        If e.Control = True And e.Shift = True And e.Alt = False And e.KeyCode = Keys.F3 Then
            Dim xls = New GARRETRA.Listers.xtraGrpLister
            xls.xShow(Me, 201, mysql_conn, "", True, True, 0)
            Return
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Pause Then
            ' The counter needs two presses before anything is written. From 0, the first Pause
            ' makes it 1 and the second makes it 2, which runs the update and resets it to 0. The
            ' Shift+Pause branch shares this counter, so one Pause followed by one Shift+Pause
            ' also reaches 2.
            If AG_LOCK_COUNT < 2 Then
                AG_LOCK_COUNT += 1
                If AG_LOCK_COUNT = 2 Then
                    ' The timer runs only when ExecuteQuery returns True for the update.
                    AGTMR.Enabled = service_fetch.ExecuteQuery("update companymaster set hindex='1';commit;", True, mysql_conn)
                    AG_LOCK_COUNT = 0
                    SetAgencyMenuHideProcess(True)
                End If
            End If
            Return

        End If

        If e.Control = False And e.Shift = True And e.Alt = False And e.KeyCode = Keys.Pause Then

            If AG_LOCK_COUNT < 2 Then
                AG_LOCK_COUNT += 1
                If AG_LOCK_COUNT = 2 Then
                    Dim frmL = New GARRETRA.Common.xtraDynPassCode
                    ' Only a passcode check that returns True clears the flag, restores the menus
                    ' and resets the counter.
                    If frmL.xShow(Me.MdiParent) Then
                        AGTMR.Enabled = service_fetch.ExecuteQuery("update companymaster set hindex='0';commit;", True, mysql_conn)
                        AG_LOCK_COUNT = 0
                        SetAgencyMenuHideProcess(False)
                    End If
                    frmL = Nothing
                End If
            End If
            Return
        End If


        If e.Control = True And e.Shift = True And e.Alt = True And e.KeyCode = Keys.F12 Then

            If gblUserLimitedAccess = False Then
                Dim frmL = New GARRETRA.Common.xtraDynPassCode
                If frmL.xShow(Me) Then
                    ' The deletion runs only after the passcode dialog returns True.
                    DeleteAgencyData()
                End If
                frmL = Nothing
            Else
                MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return
        End If

        If e.Control = True And e.Shift = True And e.Alt = False And e.KeyCode = Keys.F9 Then

            ' This shortcut does nothing unless the computer name matches, compared in lower case.
            If My.Computer.Name.ToLower = "devbox01" Then
                Dim frmL = New GARRETRA.Accounts.XtraLedger(mysql_conn.Database)
                frmL.XShowMe(Me, gblCompanyID, gblUserID, gblACYear, 0)
            End If

        End If

    End Sub

    Private Sub SetAgencyMenuHideProcess(ByVal hide As Boolean)
        Dim sSQL As String = ""
        Try
            If hide Then
                ' Hiding closes every MDI child before the company record changes, so no window
                ' stays open. Restoring does not close any windows.
                CloseAllForms()
                sSQL = "update companymaster set conaturebuss=1;"
            Else
                sSQL = "update companymaster set conaturebuss=5;"

            End If
            service_fetch.ExecuteQuery(sSQL, True, mysql_conn)
        Catch ex As Exception
            ' The method name at the front of the message shows where the failure happened.
            XtraMessageBox.Show("[SetAgencyMenuHideProcess]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    Private Sub DeleteAgencyData()
        Dim sSQL As String = ""
        Try
            ' All the statements go to the server as one batch, each followed by its own commit.
            ' BETWEEN includes both ends, so menutype 2201 and 2299 are deleted along with the
            ' values in between.
            sSQL = "delete from billmaster where (menutype=10001); commit;"
            sSQL = sSQL & "delete from billmaster where (menutype=10010); commit;"
            sSQL = sSQL & "delete from billmaster where (menutype between 2201 and 2299); commit;"
            sSQL = sSQL & "delete from ctrans; commit;"
            sSQL = sSQL & "delete from rg_dispatch; commit;"
            sSQL = sSQL & "delete from recdtrn_ag; commit;"
            sSQL = sSQL & "delete from recdtrn_trans_ag; commit;"
            sSQL = sSQL & "delete from garretra_agency; commit;"

            service_fetch.ExecuteQuery(sSQL, True, mysql_conn)
        Catch ex As Exception
            XtraMessageBox.Show("[ADD]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>An MDI window that is activated raises its Enter on Windows (where several fill their lists); Mono's Form never does, so it is raised here.</summary>
    Private Sub MDI_frm_Main_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        ' The check needs an active child because the event also fires when the last child closes,
        ' and then ActiveMdiChild is Nothing. OnEnter is protected, so reflection is needed to
        ' call it from outside the control.
        If ActiveMdiChild IsNot Nothing AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then GetType(Control).GetMethod("OnEnter", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ActiveMdiChild, New Object() {EventArgs.Empty})
    End Sub
    Private Sub MDI_frm_Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Tag = ""

        Me.Cursor = Cursors.WaitCursor

        ' The timer gets its interval here, but only companies whose nature starts with AGE, in
        ' any case, have it enabled at startup.
        AGTMR.Interval = 500
        Me.MainMenuStrip = Me.munMain
        ' Assigning this item makes WinForms list the open MDI children under it automatically.
        Me.munMain.MdiWindowListItem = Me.mnuWindoList
        If Mid(gblCompanyNature, 1, 3).ToUpper = "AGE" Then
            Me.AGTMR.Enabled = True
        Else
            Me.AGTMR.Enabled = False
        End If
        Call frmInitializeComponent()
        Call GetConnectionInfo()
        ' The signed-in user is marked online; FormClosing marks him offline again.
        Call UpdateUserStstus(True)

        InfoPanel.ActivateMe(Me)

        Me.Cursor = Cursors.Default


    End Sub

    Private Sub GetConnectionInfo()
        servername.Text = service_fetch.GetServer & " [" & service_fetch.GetPort() & "] Version " & mysql_conn.ServerVersion
        ' AvailablePhysicalMemory is in bytes, and / gives a Double. For example, 2,147,483,648
        ' bytes is shown as "2097152.00 KB".
        stsLbl_RAM.Text = (My.Computer.Info.AvailablePhysicalMemory / 1024).ToString("0.00") & " KB"
    End Sub

    Private Sub Master_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Master_Exit.Click
        Me.Close()
    End Sub
    Private Sub frmInitializeComponent()
        Master_Exit.ToolTipText = "Exits from " + My.Application.Info.Title
        AboutSoftware.Text = "Abo&ut " + My.Application.Info.Title
    End Sub

    Private Sub mnuWind_Closeall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWind_Closeall.Click
        Call CloseAllForms()
    End Sub
    Public Sub CloseAllForms()
        ' Close all child forms of the parent.
        Me.Cursor = Cursors.WaitCursor
        ' MdiChildren returns an array taken at the moment of the call, so closing forms inside
        ' the loop does not change what is being iterated. A child that cancels its own close
        ' stays open.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
        Me.Cursor = Cursors.Default
    End Sub

#Region "Item Master"


    Public Sub ShowItemMaster()

        ' Without a company name the item master is not opened at all.
        If gblCompanyName.Trim().Length = 0 Then Return

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAPRODUCTMST" Then
                frm.Activate()
                Return
            End If
        Next

        Dim frmL As GARRETRA.Masters.xtraProductMst
        Me.Cursor = Cursors.WaitCursor
        frmL = New GARRETRA.Masters.xtraProductMst(service_fetch.GetConnectedDatabaseName)
        frmL.ShowGUI(Me, gblCompanyID, gblACYear)

        Me.Cursor = Cursors.Default


    End Sub

#End Region
    Private Sub Master_Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Master_Menu.Click

        ShowMenuPoints()

    End Sub

    Public Sub ShowMenuPoints()
        Me.Cursor = Cursors.WaitCursor
        Dim mnuMast = New GARRETRA.Masters.mnumaster(service_fetch.GetConnectedDatabaseName)
        ' After ShowMeNow returns, the transaction, inventory and report drop-downs are rebuilt,
        ' with the report submenus read through mysql_conn.
        mnuMast.ShowMeNow(Me, gblCompanyID, gblCompanyNature, gblUserID)

        Me.AddMenuMaster_Transaction_MenuDropDown()
        Me.AddMenuMaster_Inventories_MenuDropDown()
        Me.AddRepSubMenus(mysql_conn)
        Me.Cursor = Cursors.Default

    End Sub


#Region " Declarations "

#End Region

#Region " Form Controls "
#End Region


End Class
