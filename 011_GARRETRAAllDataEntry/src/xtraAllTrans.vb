' Runs a transaction data-entry form over one MySQL connection that the constructor opens and
' keeps open until CloseMe. xShow picks the first main menu, stores the company and fills the
' company and date controls, then shows the form or releases it. Each main-menu change resets
' which fields are enabled and reloads the sub-menu list from menumaster, and Save is enabled only
' when that list has entries. The account boxes hand their keystrokes to the account lister,
' together with the shared connection, company id and edit flag. CloseMe runs on FormClosing and
' always closes the connection in its Finally block.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Public Class xtraAllTrans

#Region " DECLARATIONS "

    ''' <summary>
    ''' Built from the database name passed to the constructor; it supplies the connection string
    ''' and runs the sub-menu query over _CONN.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    '______ DATABASE CONNECTIONS ______
    Private _CONN As MySqlConnection
    '______ CLASSES ______
    Private _COMONFNC As GARRETRA.Common.comfunc
    Private _CONTROL As GARRETRA.Common.ControlBindings
    ''' <summary>
    ''' Set in xShow and passed to the company combo and to every account lookup.
    ''' </summary>
    Private _COMPANYID As Integer
    Private _MANAGEACLISTER As GARRETRA.Listers.manageAccountLister
    ''' <summary>
    ''' Only ever set to False here, and passed unchanged to every account lookup.
    ''' </summary>
    Private _EDITMODE As Boolean

#End Region

#Region "CONSTRUCTORS"
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _EDITMODE = False
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMONFNC = New GARRETRA.Common.comfunc
        _CONTROL = New GARRETRA.Common.ControlBindings
        _MANAGEACLISTER = New GARRETRA.Listers.manageAccountLister

        ' If opening fails, the error is shown but the constructor still returns, so the form is
        ' built without an open connection.
        Try
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & _
                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' /// <summary>
    ' /// FORMLOAD
    ' /// </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer)
        Me.Text = "All Transactions"

        ' Changing the index raises SelectedIndexChanged, which sets field states and queries
        ' sub-menus over _CONN before _COMPANYID is stored below.
        CMB_MAIN_MNU.SelectedIndex = 0

        _COMPANYID = CompanyID

        ' The form is shown only when SetColtrols returns True; otherwise it is disposed without
        ' ever being shown.
        If Me.SetColtrols Then
            Me.Show(parant)
        Else
            Me.CloseMe()
        End If
    End Sub
    '' <summary>
    '' Closeing Form
    '' </summary>
    Private Sub CloseMe()
        ' Called from FormClosing and from xShow when setup fails; any exception here is
        ' swallowed, and the Finally still closes an open connection.
        Try
            _MANAGEACLISTER = Nothing
            _Services = Nothing
            _COMONFNC = Nothing
            _CONTROL = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State = ConnectionState.Open Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
#End Region

#Region "Other Private Sub"
    ''' <summary>
    ''' Returns True only if the company list loads and both date boxes are set to today without an
    ''' exception.
    ''' </summary>
    Private Function SetColtrols() As Boolean
        SetColtrols = False

        Try
            Call _CONTROL.SetCompanyCmbList(Me.CMB_COMPANY, _CONN, _COMPANYID, "")
            TXT_RECD_DT.Value = Now.Date
            TXT_BDATE.Value = Now.Date

            SetColtrols = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetColtrols]" & vbCrLf & _
                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "Form Events"

    Private Sub xtraDayBook_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtraAllTrans_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 with no modifier keys clicks Close, and Ctrl+S clicks Save, so the keys follow the
        ' same path as the buttons.
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.F9 Then
            Me.BTN_CLOSE.PerformClick()
        End If

        If e.Control = True And e.Alt = False And e.Shift = False And e.KeyCode = Keys.S Then
            Me.BTN_SAVE.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Every control is first put back into a default state, and each case then changes only what
    ''' differs. This keeps a switch from one menu to another from leaving stale enabled fields. For
    ''' example, index 3 enables the book box, disables item, pieces, cut, quantity and rate, and
    ''' leaves TDS and paid off.
    ''' </summary>
    Private Sub CMB_MAIN_MNU_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_MAIN_MNU.SelectedIndexChanged
        TXT_BOOK.Enabled = False
        LBL_BOOK.Enabled = False

        '______ Default Transactions Enable Disable
        LBL_ITEM.Enabled = True
        TXT_ITEM.Enabled = True

        LBL_PCS.Enabled = True
        TXT_PCS.Enabled = True

        LBL_CUT.Enabled = True
        TXT_CUT.Enabled = True

        LBL_QTY.Enabled = True
        TXT_QTY.Enabled = True

        LBL_RATE.Enabled = True
        TXT_RATE.Enabled = True

        LBL_TDS_AC.Enabled = False
        LBL_TDS_AMT.Enabled = False
        LBL_TDS_PERC.Enabled = False
        TXT_TDS_AC.Enabled = False
        TXT_TDS_AMT.Enabled = False
        TXT_TDS_PERC.Enabled = False

        ' Clearing the check raises CheckedChanged if it was checked. The received-date and
        ' received-amount fields are also disabled explicitly below.
        CHK_PAID.Checked = False
        CHK_PAID.Enabled = False
        LBL_RECD_DT.Enabled = False
        Me.TXT_RECD_DT.Enabled = False
        LBL_RECD_AMT.Enabled = False
        TXT_RECD_AMT.Enabled = False

        '______ Specific Transactions Enable Disable
        Select Case CMB_MAIN_MNU.SelectedIndex
            ' Only indexes 0, 1, 7 and 9 re-enable the paid check box; every other menu keeps it
            ' off and unchecked.
            Case 1  '"SALES"
                TXT_BOOK.Enabled = False
                LBL_BOOK.Enabled = False

                CHK_PAID.Enabled = True
            Case 2, 3, 4    '"RECEIPT","PAYMENT","JOURNAL",
                TXT_BOOK.Enabled = True
                LBL_BOOK.Enabled = True

                LBL_ITEM.Enabled = False
                TXT_ITEM.Enabled = False

                LBL_PCS.Enabled = False
                TXT_PCS.Enabled = False

                LBL_CUT.Enabled = False
                TXT_CUT.Enabled = False

                LBL_QTY.Enabled = False
                TXT_QTY.Enabled = False

                LBL_RATE.Enabled = False
                TXT_RATE.Enabled = False

            Case 7  'GREY PURCHASE
                TXT_BOOK.Enabled = False
                LBL_BOOK.Enabled = False

                CHK_PAID.Enabled = True
            ' TDS fields are enabled only for indexes 0 and 9.
            Case 0, 9  'PURCHASES,MILL INWARD
                LBL_TDS_AC.Enabled = True
                LBL_TDS_AMT.Enabled = True
                LBL_TDS_PERC.Enabled = True
                TXT_TDS_AC.Enabled = True
                TXT_TDS_AMT.Enabled = True
                TXT_TDS_PERC.Enabled = True

                CHK_PAID.Enabled = True
            Case Else '"SALES RETURN", "PURCHASE RETURN","MILL OUTWARD","HANDWORK OUTWARD","HANDWORK INWARD"
                TXT_BOOK.Enabled = False
                LBL_BOOK.Enabled = False
        End Select

        ' Save is enabled only when SetSubMenus finds at least one child menu for the chosen main
        ' menu.
        Me.BTN_SAVE.Enabled = Me.SetSubMenus
    End Sub

    Private Sub CHK_PAID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_PAID.CheckedChanged
        ' The received date and amount fields follow the paid check box, so they can be edited
        ' only while it is checked.
        LBL_RECD_DT.Enabled = CHK_PAID.Checked
        Me.TXT_RECD_DT.Enabled = CHK_PAID.Checked
        LBL_RECD_AMT.Enabled = CHK_PAID.Checked
        TXT_RECD_AMT.Enabled = CHK_PAID.Checked
    End Sub

    Private Sub TXT_RECD_DT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_RECD_DT.KeyPress, TXT_BDATE.KeyPress
        ' Character 13 (Enter) in either date box is turned into a Tab so focus moves to the next
        ' control.
        If Asc(e.KeyChar) = 13 Then System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

#End Region

#Region "MAIN SUB-FUNCTIONS"
    '/// <summary>
    '/// Get Sub Menus
    '/// </summary>
    Private Function SetSubMenus() As Boolean
        SetSubMenus = False
        Dim _Query As String = ""
        Dim _DT As New DataTable

        Try
            ' Only the text before the first "[" is matched against ParantMenu, so "ABC[1]" looks
            ' up "ABC". The text is escaped before it is put into the query, and child rows come
            ' back ordered by MenuType.
            _Query = "select * from menumaster where (ParantMenu='" & MySqlHelper.EscapeString(CMB_MAIN_MNU.Text.Split("[")(0)) & "') order by MenuType;"
            _DT = _Services.ExecuteQuery(_Query, _CONN).Tables(0)
            With CMB_SUB_MNUS
                .Text = ""
                .Properties.BeginUpdate()
                .Properties.Items.Clear()

                ' With rows, each MenuDesc is added and the first is selected. With no rows, a
                ' warning is shown, the list stays empty and the result stays False.
                If _DT.Rows.Count > 0 Then
                    For Each dr As DataRow In _DT.Rows
                        .Properties.Items.Add(dr("MenuDesc"))
                    Next

                    .SelectedIndex = 0

                    SetSubMenus = True
                Else
                    XtraMessageBox.Show("Child menus doesn't exist. Create one from Menu Point from Master Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                .Properties.EndUpdate()
            End With

        Catch ex As Exception
            SetSubMenus = False
            XtraMessageBox.Show("[SetSubMenus]" & vbCrLf & _
                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The table is disposed whether or not the query succeeded.
            _DT.Dispose()
        End Try
    End Function

#End Region

#Region "Manage Account"
    '' <summary>
    '' Select / Find Account 
    '' </summary>
    Private Sub TXT_BOOK_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_BOOK.KeyPress
        ' Val turns the party box's Tag into a number, giving 0 when it is empty or not numeric.
        ' The lookup fills the book box and the book city box.
        Call _MANAGEACLISTER.SelectAccount(e, Me.MdiParent, 0, TXT_BOOK, e.KeyChar, Val(TXT_PARTY.Tag), _COMPANYID, _CONN, Nothing, Nothing, Nothing, Nothing, 0, False, False, _EDITMODE, TXT_BOOK_CITY, Nothing)
    End Sub
    Private Sub TXT_ACCOUNT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_PARTY.KeyPress
        ' The party lookup passes the book's Tag, the broker box and both city boxes, so one
        ' selection can fill the party, the broker and their cities.
        Call _MANAGEACLISTER.SelectAccount(e, Me.MdiParent, 0, TXT_PARTY, e.KeyChar, Val(TXT_BOOK.Tag), _COMPANYID, _CONN, TXT_BROKER, Nothing, Nothing, Nothing, 0, True, False, _EDITMODE, TXT_PARTY_CITY, TXT_BROKER_CITY)
    End Sub
    Private Sub TXT_BROKER_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_BROKER.KeyPress
        ' Same call with 1 as the third argument and 0 for the other account; it fills only the
        ' broker and the broker city.
        Call _MANAGEACLISTER.SelectAccount(e, Me.MdiParent, 1, TXT_BROKER, e.KeyChar, 0, _COMPANYID, _CONN, Nothing, Nothing, Nothing, Nothing, 0, True, False, _EDITMODE, TXT_BROKER_CITY, Nothing)
    End Sub
    Private Sub TXT_TDS_AC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_TDS_AC.KeyPress
        ' Uses 8 as the third argument and passes no city box.
        Call _MANAGEACLISTER.SelectAccount(e, Me.MdiParent, 8, TXT_TDS_AC, e.KeyChar, 0, _COMPANYID, _CONN, Nothing, Nothing, Nothing, Nothing, 0, True, False, _EDITMODE, Nothing, Nothing)
    End Sub

#End Region

    Private Sub TXT_RECD_DT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_RECD_DT.TextChanged

    End Sub
End Class
