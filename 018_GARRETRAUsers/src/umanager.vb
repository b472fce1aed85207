' A Windows form for viewing and editing application users and their privileges, stored in MySQL.
' The constructor opens one connection that every method shares. Methods switch it between the
' working database `db` and the prefixed "defaultsas" database, and most switch back in Finally
' blocks. ShowMeNow must be called next: it reads the prefix, loads the user list (all users for
' admins, only the current one otherwise), then fills the company and menu grids. Activating a
' user loads that user's record and usersub rows into the grids and check boxes; Save validates,
' writes the user row, then re-inserts the menu, company and standard privilege rows in that
' order.
Imports System.IO
Imports sysmanage
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Infragistics.Win.UltraWinListView

Partial Public Class umanager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column indexes for the company grid flx_sm_com. InitializeGrds sets them once (sel 0, name
    ''' 1, id 2), and every grid call reads them instead of fixed numbers.
    ''' </summary>
    Structure grdcomp
        Dim sel As Integer
        Dim name As Integer
        Dim id As Integer
    End Structure

    ''' <summary>
    ''' Column indexes for the menu grid flx_menus, set to 0 through 6 in InitializeGrds. menutype
    ''' holds the key saved as keyid for MENU rows and parant holds the grouping text. header is "0"
    ''' on data rows and empty on the subtotal rows added by SetTypeHeaders, which is how the code
    ''' tells group rows from menu rows.
    ''' </summary>
    Structure grdmnu
        Dim menu As Integer
        Dim menutype As Integer
        Dim parant As Integer
        Dim addnew As Integer
        Dim update As Integer
        Dim delete As Integer
        Dim header As Integer
    End Structure

    Private grdmnus As grdmnu
    Private grdcomps As grdcomp
    ''' <summary>
    ''' Fetch service built from the database name; it supplies the connection string, the DB
    ''' prefix, max-number lookups, existence checks and query execution.
    ''' </summary>
    Private Services As Fetch
    ''' <summary>
    ''' The one connection shared by all queries. Methods change its current database with
    ''' ChangeDatabase, and most restore db in Finally, so code that runs after them sees the
    ''' working database.
    ''' </summary>
    Private CONN As MySqlConnection
    ''' <summary>
    ''' uid of the logged-in user passed to ShowMeNow; 0 means no login, and ShowMeNow then closes
    ''' the form.
    ''' </summary>
    Private CURRENT_USER As Integer
    Private db As String
    ''' <summary>
    ''' Full path of an image picked with BrowseImg. Empty means no new image was picked, and
    ''' SetUserImg then keeps USER_EXISTED_IMG.
    ''' </summary>
    Private IMG_FILE As String
    ''' <summary>
    ''' Image file name stored for the user on screen. GetUserData reads it from uimage, and it is
    ''' reused on save when no new image was chosen.
    ''' </summary>
    Private USER_EXISTED_IMG As String
    ''' <summary>
    ''' Prefix put before "defaultsas" to name the database that holds users and privileges; it
    ''' stays empty until ShowMeNow reads it.
    ''' </summary>
    Private DB_PREFIX As String

    ''' <summary>
    ''' Opens the connection straight away and lays out both grids, so InitializeGrds can rely on
    ''' Services. The prefix and image fields stay empty until ShowMeNow runs.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        MyBase.New()
        InitializeComponent()
        CURRENT_USER = 0
        db = databasename
        Services = New Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        ' Opened here and closed only in CloseMe; every later query assumes the connection is
        ' open.
        CONN.Open()
        InitializeGrds()
        DB_PREFIX = ""
        IMG_FILE = ""
        USER_EXISTED_IMG = ""
    End Sub

    ''' <summary>
    ''' Entry point after construction. With userid 0 or less it shows a message and closes.
    ''' Otherwise it loads the users first, and fills the grids and shows the form only when at
    ''' least one user row was found; a non-admin whose uid has no usermster row gets the form
    ''' closed.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parant As Form, ByVal userid As Integer)
        Me.Text = "User Manager"
        Me.lbl_app.Text = My.Application.Info.Title
        Me.MdiParent = parant
        IMG_FILE = ""
        ' Read before LoadExistedUsers, which needs the prefix to switch to the user database.
        DB_PREFIX = Services.GetDBPrefix
        CURRENT_USER = userid
        If userid > 0 Then
            ' LoadExistedUsers also sets the admin rights on the controls through BlockCtrls, so
            ' it runs before the grids are filled.
            If LoadExistedUsers() Then
                LoadCompanies()
                LoadMenus()
                Me.Show()
            Else
                CloseMe()
            End If
        Else
            MessageBox.Show("User login required to access User Management.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Reads all usersub rows for one user, sorted by trtype, and hands the same table to the three
    ''' setters, which split it by trtype (MENU, COMP, OTHR). puserid 0 means the current user. The
    ''' database is switched back to db even after an error.
    ''' </summary>
    Private Sub LoadUserPrivileges(Optional ByVal puserid As Integer = 0)
        Dim qry As String = "SELECT * FROM usersub WHERE uid=" & IIf(puserid = 0, CURRENT_USER, puserid).ToString & " ORDER BY trtype;"
        Dim tble As New DataTable
        Try
            CONN.ChangeDatabase(DB_PREFIX & "defaultsas")
            Using adp As New MySqlDataAdapter(qry, CONN)
                adp.Fill(tble)
            End Using
            ' Menu rows go first because SetMenuPrevilages calls ResetPrivileges when the user has
            ' no MENU rows. That clears the company grid and the check boxes as well, and the two
            ' setters after it then apply the COMP and OTHR rows on top.
            SetMenuPrevilages(tble)
            SetCompanyPrevilages(tble)
            SetStdPrevilages(tble)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-LoadUserPrivileges]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tble.Dispose()
            CONN.ChangeDatabase(db)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the Add/Edit/Delete checks on the menu grid from MENU rows. Each row is matched by
    ''' keyid against the menutype column, and FindRow returns -1 when nothing matches, so menus not
    ''' in the grid are skipped. A flag of 1 checks the cell and paints it green; anything else
    ''' unchecks it and paints it white.
    ''' </summary>
    Private Sub SetMenuPrevilages(ByVal pdTble As DataTable)
        Dim dr As DataRow()
        Dim rw As Integer = 0
        Try
            dr = pdTble.Select("trtype='MENU'")
            If dr.Length > 0 Then
                With Me.flx_menus
                    For a As Integer = 0 To dr.Length - 1
                        ' The search starts at row 1, ignores case and needs a whole-cell match,
                        ' without wrapping. For example, keyid "12" finds the row whose menutype
                        ' displays 12, not 112.
                        rw = .FindRow(dr(a)("keyid").ToString, 1, grdmnus.menutype, False, True, False)
                        ' Row 0 is the fixed caption row, so only results above 0 are data rows.
                        If rw > 0 Then
                            ' Val turns the stored flag into a number, so "1" and 1 both count,
                            ' while NULL or text count as 0.
                            If Val(dr(a)("addnew")) = 1 Then
                                .SetCellCheck(rw, grdmnus.addnew, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                .GetCellRange(rw, grdmnus.addnew).StyleNew.BackColor = Color.Green
                            Else
                                .SetCellCheck(rw, grdmnus.addnew, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                .GetCellRange(rw, grdmnus.addnew).StyleNew.BackColor = Color.White
                            End If
                            If Val(dr(a)("edit")) = 1 Then
                                .SetCellCheck(rw, grdmnus.update, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                .GetCellRange(rw, grdmnus.update).StyleNew.BackColor = Color.Green
                            Else
                                .SetCellCheck(rw, grdmnus.update, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                .GetCellRange(rw, grdmnus.update).StyleNew.BackColor = Color.White
                            End If
                            If Val(dr(a)("remove")) = 1 Then
                                .SetCellCheck(rw, grdmnus.delete, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                .GetCellRange(rw, grdmnus.delete).StyleNew.BackColor = Color.Green
                            Else
                                .SetCellCheck(rw, grdmnus.delete, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                .GetCellRange(rw, grdmnus.delete).StyleNew.BackColor = Color.White
                            End If
                        End If
                    Next
                End With
            Else
                ' No MENU rows means nothing was saved for the user, so every grid and box is
                ' cleared rather than left showing the previous user's choices.
                ResetPrivileges()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-SetMenuPrevilages]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clears every privilege shown: it unchecks and whitens all company rows, unchecks all menu
    ''' data rows, clears the check boxes and forgets any picked image.
    ''' </summary>
    Private Sub ResetPrivileges()
        Try
            IMG_FILE = ""
            With Me.flx_sm_com
                .Redraw = False
                ' Starts at 1 to skip the caption row.
                For a As Integer = 1 To .Rows.Count - 1
                    .GetCellRange(a, grdcomps.sel).StyleNew.BackColor = Color.White
                    .SetCellCheck(a, grdcomps.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                Next
                .Redraw = True
            End With

            With Me.flx_menus
                .Redraw = False
                For a As Integer = 1 To .Rows.Count - 1
                    ' Group rows use the Subtotal0 style with a LightSkyBlue background, set in
                    ' SetTypeHeaders. This test skips them so only real menu rows are reset; the
                    ' same colour test decides which rows SaveUserMenuPrevilges writes.
                    If .GetCellRange(a, grdmnus.addnew).StyleDisplay.BackColor <> Color.LightSkyBlue Then
                        .GetCellRange(a, grdmnus.addnew).StyleNew.BackColor = Color.White
                        .GetCellRange(a, grdmnus.update).StyleNew.BackColor = Color.White
                        .GetCellRange(a, grdmnus.delete).StyleNew.BackColor = Color.White
                        .SetCellCheck(a, grdmnus.addnew, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        .SetCellCheck(a, grdmnus.update, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        .SetCellCheck(a, grdmnus.delete, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
                .Redraw = True
            End With
            ResetCheckBoxes()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-ResetPrivileges]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks the twelve standard privilege boxes, which SetStdPrevilages and
    ''' SaveUserStdPrivileges map to keys -1 to -12.
    ''' </summary>
    Private Sub ResetCheckBoxes()
        Me.chk_menupnt.Checked = False
        Me.chkbx_cngbill.Checked = False
        Me.chk_mergeac.Checked = False
        Me.chk_ept.Checked = False
        Me.chk_billdsg.Checked = False
        Me.chk_repdesg.Checked = False
        Me.chk_optns.Checked = False
        Me.chk_ledgrtick.Checked = False
        Me.chk_repots.Checked = False
        Me.chk_ledger.Checked = False
        Me.chk_trialbal.Checked = False
        Me.CHK_RATECHAGE.Checked = False
    End Sub

    ''' <summary>
    ''' Sets company access from COMP rows: keyid is matched against the hidden id column, and an
    ''' addnew of 1 checks the Access cell and paints it green. Unlike the menu setter, having no
    ''' COMP rows leaves the grid as it is.
    ''' </summary>
    Private Sub SetCompanyPrevilages(ByVal pdTble As DataTable)
        Dim dr As DataRow()
        Dim rw As Integer = 0
        Try
            dr = pdTble.Select("trtype='COMP'")
            If dr.Length > 0 Then
                With Me.flx_sm_com
                    For a As Integer = 0 To dr.Length - 1
                        rw = .FindRow(dr(a)("keyid").ToString, 1, grdcomps.id, False, True, False)
                        If rw > 0 Then
                            If Val(dr(a)("addnew")) = 1 Then
                                .SetCellCheck(rw, grdcomps.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                .GetCellRange(rw, grdcomps.sel).StyleNew.BackColor = Color.Green
                            Else
                                .SetCellCheck(rw, grdcomps.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                .GetCellRange(rw, grdcomps.sel).StyleNew.BackColor = Color.White
                            End If
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-SetCompanyPrevilages]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Maps OTHR rows to check boxes by negative keyid, -1 through -12, in the same order
    ''' SaveUserStdPrivileges writes them. Keyids outside that range are ignored.
    ''' </summary>
    Private Sub SetStdPrevilages(ByVal pdTble As DataTable)
        Dim dr As DataRow()
        Dim rw As Integer = 0
        Try
            ' Because the boxes are cleared first, a missing key leaves its box unchecked and a
            ' flag of 0 needs no branch.
            ResetCheckBoxes()
            dr = pdTble.Select("trtype='OTHR'")
            If dr.Length > 0 Then
                For a As Integer = 0 To dr.Length - 1
                    Select Case Val(dr(a)("keyid"))
                        Case -1
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.chk_menupnt.Checked = True
                            End If
                        Case -2
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.chkbx_cngbill.Checked = True
                            End If
                        Case -3
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.chk_mergeac.Checked = True
                            End If
                        Case -4
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.chk_ept.Checked = True
                            End If
                        Case -5
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.chk_billdsg.Checked = True
                            End If
                        Case -6
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.chk_repdesg.Checked = True
                            End If
                        Case -7
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.chk_optns.Checked = True
                            End If
                        Case -8
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.chk_ledgrtick.Checked = True
                            End If
                        Case -9
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.chk_repots.Checked = True
                            End If
                        Case -10
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.chk_ledger.Checked = True
                            End If
                        Case -11
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.chk_trialbal.Checked = True
                            End If
                        Case -12
                            If Val(dr(a)("addnew")) = 1 Then
                                Me.CHK_RATECHAGE.Checked = True
                            End If

                    End Select
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-SetStdPrevilages]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sets the column positions and captions for both grids. It must run before any load, since
    ''' all grid access uses the indexes stored in grdcomps and grdmnus.
    ''' </summary>
    Private Sub InitializeGrds()
        Try
            Me.Services.SetFlexGridAppearance(Me, Nothing)
            With Me.grdcomps
                .sel = 0
                .name = 1
                .id = 2
            End With
            With Me.flx_sm_com
                ' Only the caption row exists until LoadCompanies sizes the grid to its rows.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 3
                .Cols.Fixed = 0
                .Rows(0).Height = 22
                .Cols(Me.grdcomps.sel).Caption = "Access"
                .Cols(Me.grdcomps.name).Caption = "Company Name"
                .Cols(Me.grdcomps.id).Caption = "ID"

                .Cols(Me.grdcomps.sel).Width = 80
                .Cols(Me.grdcomps.name).Width = 150
                .Cols(Me.grdcomps.id).Width = 10

                ' The company id stays hidden, but it is the key that SetCompanyPrevilages matches
                ' and that is saved as keyid.
                .Cols(Me.grdcomps.id).Visible = False

            End With

            With Me.grdmnus
                .menu = 0
                .menutype = 1
                .parant = 2
                .addnew = 3
                .update = 4
                .delete = 5
                .header = 6
            End With
            With Me.flx_menus
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 7
                .Cols.Fixed = 0
                .Rows(0).Height = 22
                .Cols(Me.grdmnus.menu).Caption = "Menu"
                .Cols(Me.grdmnus.parant).Caption = "Parent"
                .Cols(Me.grdmnus.menutype).Caption = "Types"
                .Cols(Me.grdmnus.addnew).Caption = "Add New"
                .Cols(Me.grdmnus.update).Caption = "Edit"
                .Cols(Me.grdmnus.delete).Caption = "Delete"
                .Cols(Me.grdmnus.header).Caption = "Header"

                .Cols(Me.grdmnus.menu).Width = 368
                .Cols(Me.grdmnus.parant).Width = 150
                .Cols(Me.grdmnus.menutype).Width = 40
                .Cols(Me.grdmnus.addnew).Width = 70
                .Cols(Me.grdmnus.update).Width = 70
                .Cols(Me.grdmnus.delete).Width = 70

                ' Parent, type and header are hidden helper columns: parent drives the grouping,
                ' type is the saved key, and header marks data rows.
                .Cols(Me.grdmnus.parant).Visible = False
                .Cols(Me.grdmnus.menutype).Visible = False
                .Cols(Me.grdmnus.header).Visible = False

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-InitializeGrds]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the company grid from companymaster in the working database, one row per record. Each
    ''' row gets Access unchecked, CoName as the name and the numeric TrnasID as the hidden id. For
    ''' example, 3 records give 4 grid rows, with data in rows 1 to 3.
    ''' </summary>
    Private Sub LoadCompanies()
        Dim qry As String = ""
        Dim tble As New DataTable
        Dim cnt As Integer = 0
        Try
            CONN.ChangeDatabase(db)
            qry = "SELECT * FROM companymaster;"
            Using adp As New MySqlDataAdapter(qry, CONN)
                adp.Fill(tble)
            End Using
            With Me.flx_sm_com
                ' Setting the count to 1 first drops the old rows and their styles before
                ' resizing.
                .Rows.Count = 1
                .Rows.Count = tble.Rows.Count + 1
                .Redraw = False
                For Each dRow As DataRow In tble.Rows
                    cnt += 1
                    .SetCellCheck(cnt, grdcomps.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .Item(cnt, grdcomps.name) = dRow("CoName")
                    .Item(cnt, grdcomps.id) = Val(dRow("TrnasID"))
                Next
                .Redraw = True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-LoadCompanies]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tble.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the menu grid from menumaster rows whose ParantMenu is not blank, ordered by MenuType,
    ''' then groups them by parent. Each data row gets header "0" so it can be told apart from the
    ''' group rows that SetTypeHeaders inserts.
    ''' </summary>
    Private Sub LoadMenus()
        Dim qry As String = ""
        Dim tble As New DataTable
        Dim cnt As Integer = 0
        Try
            CONN.ChangeDatabase(db)
            qry = "SELECT * FROM menumaster WHERE  (LENGTH(TRIM(ParantMenu))>0) order by MenuType ;"
            Using adp As New MySqlDataAdapter(qry, CONN)
                adp.Fill(tble)
            End Using
            With Me.flx_menus
                .Rows.Count = 1
                .Rows.Count = tble.Rows.Count + 1
                .Redraw = False
                For Each dRow As DataRow In tble.Rows
                    cnt += 1
                    .Item(cnt, grdmnus.menu) = dRow("MenuDesc")
                    .Item(cnt, grdmnus.parant) = dRow("ParantMenu")
                    .Item(cnt, grdmnus.menutype) = Val(dRow("MenuType"))
                    ' A non-empty header marks a data row; the subtotal rows inserted later have
                    ' this cell empty.
                    .Item(cnt, grdmnus.header) = "0"

                    .SetCellCheck(cnt, grdmnus.addnew, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .SetCellCheck(cnt, grdmnus.update, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .SetCellCheck(cnt, grdmnus.delete, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                Next
                ' Runs before Redraw is turned back on. It inserts the group rows, so row numbers
                ' change after this call.
                SetTypeHeaders()
                .Redraw = True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-LoadMenus]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tble.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sorts the menu rows by menutype, then inserts one LightSkyBlue subtotal row above each run
    ''' of equal parant values, with the parent text in the tree column. The tree is then shown
    ''' collapsed to level 1. Group rows get unchecked Add/Edit/Delete cells, so ticking one of them
    ''' reaches all its children through FillCheck.
    ''' </summary>
    Private Sub SetTypeHeaders()
        Try
            With Me.flx_menus
                .Redraw = False
                ' Subtotal groups consecutive rows with the same parant value, so the row order
                ' set here decides the groups. Rows of one parent that are not next to each other
                ' after this sort form separate groups.
                .Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, grdmnus.menutype)
                .Tree.Column = grdmnus.menu
                .Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.Complete
                With .Styles(C1.Win.C1FlexGrid.CellStyleEnum.Subtotal0)
                    .BackColor = Color.LightSkyBlue
                    .ForeColor = Color.Black
                End With
                .SubtotalPosition = C1.Win.C1FlexGrid.SubtotalPositionEnum.AboveData
                ' The "{0}" caption puts the group value, the parent name, into the row's tree
                ' column (menu). That column is where flx_menus_AfterEdit reads the parent name to
                ' pass to FillCheck.
                .Subtotal(C1.Win.C1FlexGrid.AggregateEnum.None, 0, grdmnus.parant, grdmnus.parant, grdmnus.parant, "{0}")
                For cnt As Integer = 1 To .Rows.Count - 1
                    ' Only the inserted group rows have an empty header, so only they get their
                    ' check cells set here.
                    If .GetDataDisplay(cnt, grdmnus.header).Trim.Length = 0 Then
                        .SetCellCheck(cnt, grdmnus.addnew, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        .SetCellCheck(cnt, grdmnus.update, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        .SetCellCheck(cnt, grdmnus.delete, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
                .Redraw = True
                .Tree.Show(1)
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-SetTypeHeaders]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the user's utype, compared in upper case, is ADMINISTRATORS or GARRETRA;
    ''' pUserid 0 means the current user. The query runs on whatever database the connection is on,
    ''' so callers switch to the user database first. Any failure returns False.
    ''' </summary>
    Private Function IsAdmin(Optional ByVal pUserid As Integer = 0) As Boolean
        Dim retres As Boolean = False
        Dim qry As String = "SELECT utype from usermster where uid=" & IIf(pUserid = 0, CURRENT_USER.ToString, pUserid.ToString) & ";"
        Dim drd As MySqlDataReader = Nothing
        Try
            Using cmd As New MySqlCommand(qry, CONN)
                drd = cmd.ExecuteReader
                If drd.HasRows Then
                    While drd.Read
                        If Not drd.IsDBNull(0) Then
                            ' If several rows match, one admin row is enough for True.
                            If ((drd(0)).ToString.ToUpper = "ADMINISTRATORS") Or ((drd(0)).ToString.ToUpper = "GARRETRA") Then
                                retres = True
                            End If
                        End If
                    End While
                End If
            End Using
        Catch ex As Exception
            retres = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-LoadExistedUsers]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The reader has to be closed before the shared connection can run another command.
            If Not IsNothing(drd) Then : drd.Close() : End If
        End Try
        Return retres
    End Function

    ''' <summary>
    ''' Lists users in lstView and sets edit rights. Admins see every usermster row, get the New
    ''' button and editable controls; others see only their own row, with everything locked. Returns
    ''' True only when at least one row was loaded.
    ''' </summary>
    Private Function LoadExistedUsers() As Boolean
        Dim retres As Boolean = False
        Dim qry As String = ""
        Dim tble As New DataTable
        Try
            Me.lstView.Items.Clear()
            CONN.ChangeDatabase(DB_PREFIX & "defaultsas")
            ' Runs after the switch to the prefixed database, where IsAdmin's usermster query has
            ' to run.
            If IsAdmin(0) Then
                qry = "SELECT * FROM usermster;"
                Me.btn_add.Visible = True
                BlockCtrls(True)
            Else
                qry = "SELECT * FROM usermster WHERE (uid =" & CURRENT_USER.ToString & ");"
                Me.btn_add.Visible = False
                BlockCtrls(False)
            End If
            Using adp As New MySqlDataAdapter(qry, CONN)
                adp.Fill(tble)
            End Using
            If tble.Rows.Count > 0 Then
                For Each dRow As DataRow In tble.Rows
                    PopulateUserList(dRow)
                Next
                retres = True
            End If
        Catch ex As Exception
            retres = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-LoadExistedUsers]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tble.Dispose()
            CONN.ChangeDatabase(db)
        End Try
        Return retres
    End Function

    ''' <summary>
    ''' Adds one list item for a user row, tagged with the numeric uid that lstView_ItemActivated
    ''' reads back. A logged-in user gets the online icon and others get their stored image; any
    ''' load failure falls back to default.ico.
    ''' </summary>
    Private Sub PopulateUserList(ByVal dRow As DataRow)
        Try
            Me.lstView.BeginUpdate()
            Dim itm As New UltraListViewItem
            With itm
                Try
                    ' The flag is compared as text, so only "1" counts as logged in.
                    If dRow("uloggedin").ToString = "1" Then
                        .Appearance.Image = Image.FromFile(Path.Combine(My.Application.Info.DirectoryPath, "images", "apps", "uline.png"))
                    Else
                        .Appearance.Image = Image.FromFile(Path.Combine(My.Application.Info.DirectoryPath, "images", "users", dRow("uimage").ToString))
                    End If
                Catch ex As Exception
                    .Appearance.Image = Image.FromFile(Path.Combine(My.Application.Info.DirectoryPath, "images", "users", "default.ico"))
                End Try
                .Value = dRow("uname")
                .Tag = Val(dRow("uid"))
            End With
            Me.lstView.Items.Add(itm)
            Me.lstView.EndUpdate()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-LoadExistedUsers]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the Fetch service and the form, ignoring any errors there. The Finally block then
    ''' closes the shared connection whatever happened before it.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Services.Dispose()
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' State 0 is ConnectionState.Closed, so only a connection that is not closed gets
            ' closed.
            If Not CONN.State = 0 Then : CONN.Close() : End If
        End Try
    End Sub

    Private Sub umanager_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Lays out the form on every resize. The user list is 200 wide on the left, the user and info
    ''' panels sit beside it, and the buttons are right-aligned in a row at the bottom of the info
    ''' panel. The permissions panel fills the space above the buttons.
    ''' </summary>
    Private Sub AlignCtrls()
        Dim wds As Integer = 0
        Try
            Me.lstView.Left = 2
            Me.lstView.Top = Me.Panel1.Top + Me.Panel1.Height + 1
            Me.lstView.Height = Me.Height - Me.lstView.Top - 2
            Me.lstView.Width = 200

            Me.gp_user.Left = Me.lstView.Left + Me.lstView.Width + 1
            Me.gp_user.Top = Me.lstView.Top - 1
            Me.gp_user.Height = Me.lstView.Height + 1
            Me.gp_info.Left = Me.gp_user.Left + Me.gp_user.Width
            Me.gp_info.Top = Me.gp_user.Top
            Me.gp_info.Height = Me.gp_user.Height
            Me.gp_info.Width = Me.Width - Me.gp_info.Left - 1

            Me.btn_cancel.Top = Me.gp_info.Height - Me.btn_cancel.Height - 3
            Me.btn_cancel.Left = Me.gp_info.Width - Me.btn_cancel.Width - 2
            Me.btn_save.Top = Me.btn_cancel.Top
            Me.btn_save.Left = Me.btn_cancel.Left - Me.btn_save.Width - 2
            Me.btn_add.Top = Me.btn_save.Top
            Me.btn_add.Left = Me.btn_save.Left - Me.btn_add.Width - 2

            Me.gp_permissn.Left = Me.lbl_user.Left
            Me.gp_permissn.Top = Me.lbl_user_stats.Top + Me.lbl_user_stats.Height + 5
            Me.gp_permissn.Width = Me.gp_info.Width - Me.gp_permissn.Left - 6
            Me.gp_permissn.Height = Me.btn_cancel.Top - Me.gp_permissn.Top - 2

            Me.gp_sm_com.Left = 2
            Me.gp_sm_com.Top = 2
            Me.gp_sm_com.Width = Me.tc_sticmnus.Width - Me.gp_sm_com.Left - 2
            wds = 0
            With Me.flx_sm_com
                ' Only visible columns other than name are subtracted; with id hidden that leaves
                ' Access (80). For example, a 400-wide grid gives the name column 400 - 80 - 20 =
                ' 300.
                For a As Integer = 0 To .Cols.Count - 1
                    If .Cols(a).Visible Then
                        If Not (a = Me.grdcomps.name) Then
                            wds += .Cols(a).Width
                        End If
                    End If
                Next
                .Cols(grdcomps.name).Width = .Width - wds - 20
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-AlignCtrls]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub umanager_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.KeyCode = Keys.F9 Then
            btn_cancel.PerformClick()
        End If
        If e.Control = True And e.KeyCode = Keys.S Then
            btn_save.PerformClick()
        End If
        If e.Control = True And e.KeyCode = Keys.I Then
            BrowseImg()
        End If
        If e.Control = True And e.KeyCode = Keys.N Then
            btn_add.PerformClick()
        End If
    End Sub

    Private Sub umanager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub umanager_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AlignCtrls()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        CloseMe()
    End Sub

    ''' <summary>
    ''' Turns whichever of the three buttons has focus red; the Leave handler sets it back to black.
    ''' </summary>
    Private Sub btn_save_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Enter, btn_cancel.Enter, btn_add.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_save_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Leave, btn_cancel.Leave, btn_add.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Loads one user from usermster in the prefixed database into the edit controls: names, the
    ''' decrypted password in both password boxes, online status, type radio buttons and picture,
    ''' then that user's privileges. Returns True even when no row matches, leaving the controls as
    ''' they were, and False only after an error.
    ''' </summary>
    Private Function GetUserData(ByVal userid As Integer) As Boolean
        Dim retres As Boolean = False
        Dim qry As String = ""
        Dim tble As New DataTable
        Dim pwd As String = ""
        Try
            IMG_FILE = ""
            Cursor = Cursors.WaitCursor
            qry = "SELECT * FROM usermster WHERE uid=" & userid & ";"
            CONN.ChangeDatabase(DB_PREFIX & "defaultsas")
            Using adp As New MySqlDataAdapter(qry, CONN)
                adp.Fill(tble)
            End Using
            For Each dr As DataRow In tble.Rows
                Me.txt_name.Text = dr("uname")
                ' The uid in the Tag marks edit mode. SaveUserData treats 0 as a new user, and
                ' ValidateEntry excludes this uid from its duplicate checks.
                Me.txt_name.Tag = Val(dr("uid"))
                Me.txt_uname.Text = dr("ulogname")
                Me.lbl_user.Text = dr("uname")
                USER_EXISTED_IMG = dr("uimage")

                If Val(dr("uloggedin")) = 1 Then
                    Me.lbl_user_stats.Text = "Online. Logged at " & dr("uloggedtime").ToString & " on Computer " & dr("upcname").ToString & "."
                Else
                    Me.lbl_user_stats.Text = "Offline"
                End If
                ' Both password boxes get the same text, so ValidateEntry's match check passes
                ' unless one of them is edited.
                Using eSec As New GARRETRA.Core.Users
                    pwd = eSec.DecryptPassword(dr("ulogpass").ToString)
                End Using
                Me.txt_pass.Text = pwd
                Me.txt_re_pass.Text = pwd

                ' All radio buttons are made visible first; the case below then hides those that
                ' do not apply to the loaded type.
                Me.rb_admin.Visible = True
                Me.rb_opetr.Visible = True
                Me.rb_super.Visible = True
                Me.rb_admaccnt.Visible = True
                Me.rb_limitaccess.Visible = True


                ' A GARRETRA user sees only its own fixed button. For every other type the
                ' GARRETRA button is hidden and disabled, so it cannot be chosen here. A type that
                ' matches no case leaves the radios and the type label as they were.
                Select Case dr("utype").ToString.ToUpper
                    Case "GARRETRA"
                        Me.lbl_usertype.Text = "GARRETRA"
                        Me.rb_garretra.Checked = True
                        Me.rb_garretra.Enabled = False
                        Me.rb_garretra.Visible = True
                        Me.rb_admin.Visible = False
                        Me.rb_opetr.Visible = False
                        Me.rb_super.Visible = False
                        Me.rb_admaccnt.Visible = False
                        Me.rb_limitaccess.Visible = False
                    Case "ADMINISTRATORS"
                        Me.lbl_usertype.Text = "Administrator"
                        Me.rb_admin.Checked = True
                        Me.rb_garretra.Enabled = False
                        Me.rb_garretra.Visible = False
                        Me.rb_admaccnt.Visible = True
                    Case "OPERATORS"
                        Me.lbl_usertype.Text = "Operator"
                        Me.rb_opetr.Checked = True
                        Me.rb_garretra.Enabled = False
                        Me.rb_garretra.Visible = False
                        Me.rb_admaccnt.Visible = False
                    Case "SUPERVISORS"
                        Me.lbl_usertype.Text = "Supervisor"
                        Me.rb_super.Checked = True
                        Me.rb_garretra.Enabled = False
                        Me.rb_garretra.Visible = False
                        Me.rb_admaccnt.Visible = False

                    Case "AUDITOR"
                        Me.lbl_usertype.Text = "Accountant"
                        Me.rb_admaccnt.Checked = True
                        Me.rb_garretra.Enabled = False
                        Me.rb_garretra.Visible = False

                    Case "LIMITED"
                        Me.lbl_usertype.Text = "Limited Access"
                        Me.rb_limitaccess.Checked = True
                        Me.rb_garretra.Enabled = False
                        Me.rb_garretra.Visible = False
                        Me.rb_limitaccess.Visible = True
                        Me.rb_limitaccess.Enabled = True
                        Me.rb_admaccnt.Visible = False

                End Select
                Try
                    Me.pic_user.Image = Image.FromFile(Path.Combine(My.Application.Info.DirectoryPath, "images", "users", dr("uimage").ToString))
                Catch ex As Exception
                    Me.pic_user.Image = Image.FromFile(Path.Combine(My.Application.Info.DirectoryPath, "images", "users", "default.ico"))
                End Try
                ' Called inside the row loop. LoadUserPrivileges switches back to db in its own
                ' Finally, and the Finally below switches again.
                LoadUserPrivileges(userid)
            Next
            retres = True
        Catch ex As Exception
            retres = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-GetUserData]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tble.Dispose()
            CONN.ChangeDatabase(db)
            Cursor = Cursors.Default
        End Try
        Return retres
    End Function

    ''' <summary>
    ''' Tag holds the uid set in PopulateUserList; Val and CInt turn it back into an integer.
    ''' </summary>
    Private Sub lstView_ItemActivated(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinListView.ItemActivatedEventArgs) Handles lstView.ItemActivated
        If Not IsNothing(e.Item.Tag) Then
            GetUserData(CInt(Val(e.Item.Tag)))
        End If
    End Sub

    ''' <summary>
    ''' Enter (char 13) moves to the next control as Tab would, in the text boxes and the user list.
    ''' </summary>
    Private Sub txt_name_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_name.KeyPress, txt_uname.KeyPress, txt_pass.KeyPress, txt_re_pass.KeyPress, lstView.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Shows the chosen picture and remembers its path in IMG_FILE; SetUserImg copies the file only
    ''' on save. The image is read through a stream and copied into a new Bitmap, so the file is not
    ''' held open once the streams close.
    ''' </summary>
    Private Sub BrowseImg()
        Try
            Using ofdlg As New OpenFileDialog
                With ofdlg
                    .DefaultExt = "*.jpg"
                    .Multiselect = False
                    .Filter = "PNG files (*.png)|*.png|JPEG files (*.jpg)|*.jpg|Bitmap files (*.bmp)|*.bmp|Icon files (*.ico)|*.ico"
                    If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Using stm As New FileStream(.FileName, FileMode.Open, FileAccess.Read)
                            Using img As Image = Image.FromStream(stm)
                                Me.pic_user.Image = New Bitmap(img)
                            End Using
                        End Using
                        ' Set only after the image has loaded, so an unreadable file keeps the
                        ' previous choice.
                        IMG_FILE = .FileName
                    End If
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-BrowseImg]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub lnk_browse_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_browse.LinkClicked
        BrowseImg()
    End Sub

    ''' <summary>
    ''' Colours the Access cell after an edit: green when checked, white when not.
    ''' </summary>
    Private Sub flx_sm_com_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_sm_com.AfterEdit
        With Me.flx_sm_com
            If e.Col = Me.grdcomps.sel Then
                If .GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    .GetCellRange(e.Row, e.Col).StyleNew.BackColor = Color.Green
                Else
                    .GetCellRange(e.Row, e.Col).StyleNew.BackColor = Color.White
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Only the Access column can be edited; edits to the name and id columns are cancelled.
    ''' </summary>
    Private Sub flx_sm_com_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_sm_com.BeforeEdit
        If Not e.Col = Me.grdcomps.sel Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' On a data row (header set), the edited Add/Edit/Delete cell is coloured by its check state.
    ''' On a group row, the new state is copied by FillCheck to every data row whose parent matches
    ''' the group's text.
    ''' </summary>
    Private Sub flx_menus_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_menus.AfterEdit
        With Me.flx_menus
            If .GetDataDisplay(e.Row, Me.grdmnus.header).Trim.Length > 0 Then
                Select Case e.Col
                    Case Me.grdmnus.addnew, Me.grdmnus.update
                        If .GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            .GetCellRange(e.Row, e.Col).StyleNew.BackColor = Color.Green
                        Else
                            .GetCellRange(e.Row, e.Col).StyleNew.BackColor = Color.White
                        End If
                    Case Me.grdmnus.delete
                        If .GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            .GetCellRange(e.Row, e.Col).StyleNew.BackColor = Color.Green
                        Else
                            .GetCellRange(e.Row, e.Col).StyleNew.BackColor = Color.White
                        End If

                End Select
            Else
                ' The group row's menu column holds the parent name from the subtotal caption,
                ' which is the key FillCheck compares.
                FillCheck(e.Col, .GetCellCheck(e.Row, e.Col), .GetDataDisplay(e.Row, Me.grdmnus.menu))
            End If

        End With
    End Sub

    ''' <summary>
    ''' Sets column mcol on every data row whose parent equals pParent, ignoring case, and colours
    ''' the cell to match. Group rows are skipped because their header is empty. For example,
    ''' checking Delete on group "Reports" checks Delete on each row whose parant is "reports" or
    ''' "Reports".
    ''' </summary>
    Private Sub FillCheck(ByVal mcol As Integer, ByVal check As C1.Win.C1FlexGrid.CheckEnum, ByVal pParent As String)
        With Me.flx_menus
            For rw As Integer = 1 To .Rows.Count - 1
                If .GetDataDisplay(rw, Me.grdmnus.header).Trim.Length > 0 Then
                    If .GetDataDisplay(rw, Me.grdmnus.parant).ToUpper = pParent.ToUpper Then
                        .SetCellCheck(rw, mcol, check)
                        If check = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            .GetCellRange(rw, mcol).StyleNew.BackColor = Color.Green
                        Else
                            .GetCellRange(rw, mcol).StyleNew.BackColor = Color.White
                        End If

                    End If
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Menu and parent text cannot be edited; the check columns and the hidden columns are left to
    ''' the grid.
    ''' </summary>
    Private Sub flx_menus_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_menus.BeforeEdit
        If e.Col = Me.grdmnus.menu Or e.Col = Me.grdmnus.parant Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, showing a message and focusing the
    ''' field. It requires a non-blank name not used by another uid, a non-blank login not used by
    ''' another uid, a non-blank password, and matching password boxes. The uid in txt_name.Tag (0
    ''' for a new user) is excluded so a user does not clash with itself.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        Dim retres As Boolean = False
        Try
            CONN.ChangeDatabase(DB_PREFIX & "defaultsas")
            If Me.txt_name.Text.Trim.Length = 0 Then
                MessageBox.Show("User Name not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txt_name.Select()
            ElseIf Services.EntryExist("usermster", "uname='" & MySqlHelper.EscapeString(Me.txt_name.Text) & "' AND uid<>" & Val(Me.txt_name.Tag), CONN, True) > 0 Then
                MessageBox.Show("Referred User Name already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txt_name.Select()
            ElseIf Me.txt_uname.Text.Trim.Length = 0 Then
                MessageBox.Show("User Login not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txt_uname.Select()
            ElseIf Services.EntryExist("usermster", "ulogname='" & MySqlHelper.EscapeString(Me.txt_uname.Text) & "' AND uid<>" & Val(Me.txt_name.Tag), CONN, True) > 0 Then
                MessageBox.Show("Referred User Login already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txt_uname.Select()
            ElseIf Me.txt_pass.Text.Trim.Length = 0 Then
                MessageBox.Show("Paswword not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txt_pass.Select()
            ElseIf String.Compare(Me.txt_pass.Text, Me.txt_re_pass.Text) <> 0 Then
                MessageBox.Show("Paswword could not be matched.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txt_re_pass.Select()
            Else
                retres = True
            End If
        Catch ex As Exception
            retres = False
        Finally
            CONN.ChangeDatabase(db)
        End Try
        Return retres
    End Function

    ''' <summary>
    ''' Saves as a chain: validation, the user row, then menu, company and standard privileges, each
    ''' run only if the step before succeeded. The form closes only when all four writes succeed;
    ''' after a failure the later steps are skipped and the form stays open.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim usrno As Integer = 0
        If ValidateEntry() Then
            usrno = SaveUserData()
            If usrno > 0 Then
                If SaveUserMenuPrevilges(usrno) Then
                    If SaveUserCompanyPrevilges(usrno) Then
                        If SaveUserStdPrivileges(usrno) Then
                            MessageBox.Show("User data have been saved.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            CloseMe()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the user row and returns its uid, or 0 on any error. The password is encrypted first.
    ''' Tag 0 inserts a new user with a uid from GetMaxNo; otherwise the user's usersub rows are
    ''' deleted and the row is updated.
    ''' </summary>
    Private Function SaveUserData() As Integer
        Dim retres As Integer = 0
        Dim uno As Integer = 0
        Dim pwd As String = ""
        Dim tpe As String = ""
        Dim sys As sysmanage.APIImplements = Nothing
        Try
            sys = New sysmanage.APIImplements
            If rb_garretra.Checked Then tpe = "GARRETRA"
            If rb_admin.Checked Then tpe = "ADMINISTRATORS"
            If rb_opetr.Checked Then tpe = "OPERATORS"
            If rb_super.Checked Then tpe = "SUPERVISORS"
            If rb_admaccnt.Checked Then tpe = "AUDITOR"
            ' When several radios are checked, the last one in this order wins; when none is
            ' checked, tpe stays empty.
            If rb_limitaccess.Checked Then tpe = "LIMITED"

            Using eSec As New GARRETRA.Core.Users
                pwd = eSec.EncryptPassword(Me.txt_pass.Text)
            End Using
            CONN.ChangeDatabase(DB_PREFIX & "defaultsas")
            If Val(Me.txt_name.Tag) = 0 Then
                ' The uid comes from Services.GetMaxNo on usermster.uid, and SetUserImg uses the
                ' same value to name the copied image.
                uno = Services.GetMaxNo("usermster", "uid", "", CONN)
                Using cmd As New MySqlCommand("Insert_usermster", CONN)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.CommandTimeout = CONN.ConnectionTimeout
                    cmd.Parameters.AddWithValue("puid", uno)
                    cmd.Parameters.AddWithValue("puname", Me.txt_name.Text)
                    cmd.Parameters.AddWithValue("pulogname", Me.txt_uname.Text)
                    cmd.Parameters.AddWithValue("pulogpass", pwd)
                    cmd.Parameters.AddWithValue("puimage", SetUserImg(uno))
                    cmd.Parameters.AddWithValue("putype", tpe)
                    cmd.Parameters.AddWithValue("psysuser", "0")
                    cmd.ExecuteNonQuery()
                End Using
            Else
                uno = Val(Me.txt_name.Tag)
                ' The old privilege rows are removed before the update so the three privilege
                ' savers can insert a fresh set. If the delete reports failure, the update is
                ' skipped but uno is still returned.
                If Services.ExecuteQuery("DELETE FROM usersub WHERE (uid=" & uno.ToString & ");", True, CONN) Then
                    Try
                        If USER_EXISTED_IMG.ToUpper <> "DEFAULT.ICO" Then
                        End If
                    Catch ex As Exception
                    End Try
                    Using cmd As New MySqlCommand("Update_usermster", CONN)
                        cmd.CommandType = CommandType.StoredProcedure
                        cmd.CommandTimeout = CONN.ConnectionTimeout
                        cmd.Parameters.AddWithValue("puid", uno)
                        cmd.Parameters.AddWithValue("puname", Me.txt_name.Text)
                        cmd.Parameters.AddWithValue("pulogname", Me.txt_uname.Text)
                        cmd.Parameters.AddWithValue("pulogpass", pwd)
                        cmd.Parameters.AddWithValue("puimage", SetUserImg(uno))
                        cmd.Parameters.AddWithValue("putype", tpe)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            End If
            retres = uno
        Catch ex As Exception
            retres = 0
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-SaveUserData]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            sys = Nothing
            CONN.ChangeDatabase(db)
        End Try
        Return retres
    End Function

    ''' <summary>
    ''' Inserts one MENU usersub row per menu data row through Insert_usersub, with the row's
    ''' menutype as keyid and "1"/"0" for the Add, Edit and Delete checks. Group rows are skipped by
    ''' their LightSkyBlue colour. Each insert takes its TrnasID from GetMaxNo on usersub just
    ''' before it runs.
    ''' </summary>
    Private Function SaveUserMenuPrevilges(ByVal pUserid As Integer) As Boolean
        Dim retres As Boolean = False
        Try
            CONN.ChangeDatabase(DB_PREFIX & "defaultsas")
            Using cmd As New MySqlCommand("Insert_usersub", CONN)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = CONN.ConnectionTimeout
                With Me.flx_menus
                    For rw As Integer = 1 To .Rows.Count - 1
                        If .GetCellRange(rw, grdmnus.addnew).StyleDisplay.BackColor <> Color.LightSkyBlue Then
                            cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("usersub", "TrnasID", "", CONN))
                            cmd.Parameters.AddWithValue("puid", pUserid)
                            cmd.Parameters.AddWithValue("pkeyid", .GetDataDisplay(rw, Me.grdmnus.menutype))
                            cmd.Parameters.AddWithValue("paddnew", IIf(.GetCellCheck(rw, Me.grdmnus.addnew) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0"))
                            cmd.Parameters.AddWithValue("pedit", IIf(.GetCellCheck(rw, Me.grdmnus.update) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0"))
                            cmd.Parameters.AddWithValue("premove", IIf(.GetCellCheck(rw, Me.grdmnus.delete) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0"))
                            cmd.Parameters.AddWithValue("ptrtype", "MENU")
                            cmd.ExecuteNonQuery()
                            ' One command is reused for all rows, so its parameters are cleared
                            ' after each insert; otherwise the next AddWithValue would add
                            ' duplicate names.
                            cmd.Parameters.Clear()
                        End If
                    Next
                End With
            End Using
            retres = True
        Catch ex As Exception
            retres = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-SaveUserMenuPrevilges]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            CONN.ChangeDatabase(db)
        End Try
        Return retres
    End Function

    ''' <summary>
    ''' Inserts one COMP row per company, checked or not, with the hidden company id as keyid and
    ''' the Access check as addnew. edit and remove are always "0".
    ''' </summary>
    Private Function SaveUserCompanyPrevilges(ByVal pUserid As Integer) As Boolean
        Dim retres As Boolean = False
        Try
            CONN.ChangeDatabase(DB_PREFIX & "defaultsas")
            Using cmd As New MySqlCommand("Insert_usersub", CONN)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = CONN.ConnectionTimeout
                With Me.flx_sm_com
                    For rw As Integer = 1 To .Rows.Count - 1
                        cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("usersub", "TrnasID", "", CONN))
                        cmd.Parameters.AddWithValue("puid", pUserid)
                        cmd.Parameters.AddWithValue("pkeyid", .GetDataDisplay(rw, Me.grdcomps.id))
                        cmd.Parameters.AddWithValue("paddnew", IIf(.GetCellCheck(rw, Me.grdcomps.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0"))
                        cmd.Parameters.AddWithValue("pedit", "0")
                        cmd.Parameters.AddWithValue("premove", "0")
                        cmd.Parameters.AddWithValue("ptrtype", "COMP")
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                    Next
                End With
            End Using
            retres = True
        Catch ex As Exception
            retres = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-SaveUserCompanyPrevilges]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            CONN.ChangeDatabase(db)
        End Try
        Return retres
    End Function

    ''' <summary>
    ''' Writes twelve OTHR rows, keys -1 to -12, each with addnew "1" when its box is checked. The
    ''' key-to-box mapping matches SetStdPrevilages.
    ''' </summary>
    Private Function SaveUserStdPrivileges(ByVal pUserid As Integer) As Boolean
        Dim retres As Boolean = False
        Try
            CONN.ChangeDatabase(DB_PREFIX & "defaultsas")
            SaveStandardPrivileges(pUserid, -1, IIf(Me.chk_menupnt.Checked, "1", "0"))
            SaveStandardPrivileges(pUserid, -2, IIf(Me.chkbx_cngbill.Checked, "1", "0"))
            SaveStandardPrivileges(pUserid, -3, IIf(Me.chk_mergeac.Checked, "1", "0"))
            SaveStandardPrivileges(pUserid, -4, IIf(Me.chk_ept.Checked, "1", "0"))
            SaveStandardPrivileges(pUserid, -5, IIf(Me.chk_billdsg.Checked, "1", "0"))
            SaveStandardPrivileges(pUserid, -6, IIf(Me.chk_repdesg.Checked, "1", "0"))
            SaveStandardPrivileges(pUserid, -7, IIf(Me.chk_optns.Checked, "1", "0"))
            SaveStandardPrivileges(pUserid, -8, IIf(Me.chk_ledgrtick.Checked, "1", "0"))
            SaveStandardPrivileges(pUserid, -9, IIf(Me.chk_repots.Checked, "1", "0"))
            SaveStandardPrivileges(pUserid, -10, IIf(Me.chk_ledger.Checked, "1", "0"))
            SaveStandardPrivileges(pUserid, -11, IIf(Me.chk_trialbal.Checked, "1", "0"))
            SaveStandardPrivileges(pUserid, -12, IIf(Me.CHK_RATECHAGE.Checked, "1", "0"))

            retres = True
        Catch ex As Exception
            retres = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-SaveUserStdPrivileges]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            CONN.ChangeDatabase(db)
        End Try
        Return retres
    End Function

    ''' <summary>
    ''' Inserts a single OTHR usersub row with pKey as keyid and pValue as addnew. It uses whatever
    ''' database the caller switched to, and reports its own errors.
    ''' </summary>
    Private Function SaveStandardPrivileges(ByVal pUserid As Integer, ByVal pKey As Integer, ByVal pValue As String) As Boolean
        Dim retres As Boolean = False
        Try

            Using cmd As New MySqlCommand("Insert_usersub", CONN)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = CONN.ConnectionTimeout

                cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("usersub", "TrnasID", "", CONN))
                cmd.Parameters.AddWithValue("puid", pUserid)
                cmd.Parameters.AddWithValue("pkeyid", pKey)
                cmd.Parameters.AddWithValue("paddnew", pValue)
                cmd.Parameters.AddWithValue("pedit", "0")
                cmd.Parameters.AddWithValue("premove", "0")
                cmd.Parameters.AddWithValue("ptrtype", "OTHR")
                cmd.ExecuteNonQuery()
            End Using
            retres = True
        Catch ex As Exception
            retres = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-SaveStandardPrivileges]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return retres
    End Function

    Private Function SetUserImg(ByVal puserid As Integer) As String
        Dim retimg As String = "default.ico"
        Dim sfi As FileInfo = Nothing
        Dim sys As APIImplements = Nothing
        Dim spt As String = (My.Application.Info.DirectoryPath & "\images\users\")
        Dim nds As String = ""
        Dim ndfi As FileInfo = Nothing

        Try
            If IMG_FILE.Trim.Length > 0 Then
                sys = New APIImplements
                sfi = New FileInfo(IMG_FILE)
                If Not sfi.Name.ToUpper = "DEFAULT.ICO" Then
                    ' The folder path goes through sys.GetShortPathName before the target path is
                    ' built. Only ndfi.Name, the file name part, is returned for storage.
                    spt = sys.GetShortPathName(spt, APIImplements.DirectoryPathLength.MAX_LONG_PATH)
                    nds = spt & puserid.ToString & sfi.Extension
                    ndfi = New FileInfo(nds)
                    Try
                        ' Overwrites any earlier image saved for the same uid.
                        sfi.CopyTo(nds, True)
                        retimg = ndfi.Name
                    Catch ex As Exception
                        retimg = "default.ico"
                    End Try
                End If
            Else
                retimg = USER_EXISTED_IMG
            End If
        Catch ex As Exception
            retimg = "default.ico"
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-SaveUserData]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            sys = Nothing : sfi = Nothing : ndfi = Nothing
        End Try
        Return retimg
    End Function

    Private Sub txt_re_pass_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_re_pass.Validating
        ' Mono raises Validating again for the box that keeps the focus whenever the main window is activated
        ' (a closed message box activates it); Windows raises it only when the focus leaves the box.
        If Me.ActiveControl Is txt_re_pass Then Exit Sub
        ' Shows a warning only; ValidateEntry still repeats the check on save.
        If String.Compare(Me.txt_pass.Text, Me.txt_re_pass.Text) <> 0 Then
            MessageBox.Show("Password could not be matched.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        SetNewUser()
    End Sub

    ''' <summary>
    ''' Toggles new-user mode by the button caption. From "&amp;New [Ctrl+N]" it clears the fields,
    ''' locks the user list, selects Administrator, resets privileges and shows the default picture,
    ''' then switches the caption to Cancel. From Cancel it unlocks the list and reloads the current
    ''' user, not the user shown before.
    ''' </summary>
    Private Sub SetNewUser()
        Try
            ' The comparison is in upper case, and the caption text must stay in step with the
            ' strings set below or the toggle stops working.
            If btn_add.Text.ToUpper = "&New [Ctrl+N]".ToUpper Then
                txt_name.Clear()
                ' Tag 0 makes SaveUserData insert, and in ValidateEntry's duplicate checks it
                ' excludes no real uid.
                txt_name.Tag = 0
                txt_uname.Clear()
                txt_uname.Tag = 0
                txt_pass.Clear()
                txt_re_pass.Clear()
                lstView.Enabled = False
                rb_admin.Checked = True
                ResetPrivileges()
                pic_user.Image = Nothing
                pic_user.Image = Image.FromFile(Path.Combine(My.Application.Info.DirectoryPath, "images", "users", "default.ico"))
                btn_add.Text = "&Cancel [Ctrl+N]"
                lbl_user.Text = "New User"
                lbl_usertype.Text = ""
                lbl_user_stats.Text = ""
            Else
                lstView.Enabled = True
                btn_add.Text = "&New [Ctrl+N]"
                pic_user.Image = Nothing
                Call GetUserData(CURRENT_USER)
            End If
            txt_name.Select()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-SetNewUser]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' True enables and False locks the privilege grids, the standard check boxes and the type
    ''' radio buttons; LoadExistedUsers passes True for admins. The accountant and GARRETRA radios
    ''' are not touched here.
    ''' </summary>
    Private Sub BlockCtrls(ByVal mBlock As Boolean)
        flx_menus.AllowEditing = mBlock
        flx_sm_com.AllowEditing = mBlock

        chk_menupnt.Enabled = mBlock
        chkbx_cngbill.Enabled = mBlock
        chk_mergeac.Enabled = mBlock
        chk_ept.Enabled = mBlock
        chk_billdsg.Enabled = mBlock
        chk_repdesg.Enabled = mBlock
        chk_optns.Enabled = mBlock
        chk_ledgrtick.Enabled = mBlock
        chk_repots.Enabled = mBlock

        rb_admin.Enabled = mBlock
        rb_super.Enabled = mBlock
        rb_limitaccess.Enabled = mBlock
        rb_opetr.Enabled = mBlock
        chk_trialbal.Enabled = mBlock
        chk_ledger.Enabled = mBlock
        CHK_RATECHAGE.Enabled = mBlock
    End Sub
End Class
