' Provides a form for creating, editing and deleting the terms recorded for one supplier and
' customer pair in the terms_ag table. The constructor opens a single MySQL connection, and every
' query, lister and save call reuses it. Supplier and customer are chosen through lister popups
' opened from the key handlers, and each chosen account's id is kept in its text box Tag. Saving,
' deleting and loading all work from those Tags. ClearValues puts the form back into "New" mode
' after a save, a delete or a cancel.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Common

Public Class xtraMultiTerms

#Region "Class Level Variables"
    ''' <summary>
    ''' Builds the connection string for the connection and runs every SELECT and DELETE on this
    ''' form.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' One connection is opened in the constructor and shared by all queries, the listers and the
    ''' saver, until CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _COMNFNC As comfunc
    Private _UserID As Integer
    ''' <summary>
    ''' Set by xShow and passed to every lister, so account lookups are limited to this company.
    ''' </summary>
    Private _COMPANYID As Integer
    Private _DataServer As GARRETRA.Common.DataSaver
#End Region

    ''' <summary>
    ''' The connection is opened here, before the form is shown. If opening fails, the form disposes
    ''' itself at once, and xShow then does nothing.
    ''' </summary>
    Sub New(ByVal database As String)
        InitializeComponent()
        'Instantiate
        _COMNFNC = New comfunc
        _DataServer = New GARRETRA.Common.DataSaver
        _Services = New RaldaDor.Services.Fetch(database)
        Dim ConnString As String = _Services.GetConnectionString
        _CONN = New MySqlConnection(ConnString)
        Try
            'Open Connection
            _CONN.Open()
        Catch ex As Exception
            ' After this message, CloseMe disposes the form, so the caller gets back an instance
            ' that is already disposed.
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer)
        ' Guards against the constructor having already disposed the form after a failed
        ' connection.
        If Me.IsDisposed Then Exit Sub
        _COMPANYID = CompanyID
        Me.Text = "Multiple Terms - New"
        ' A new entry has no record id in TXT_TERMS.Tag, so there is nothing to delete yet.
        BTN_DELETE.Enabled = False
        MyBase.Show(parant)
    End Sub
    ''' <summary>
    ''' Called both from the constructor's failure path and from FormClosing. The Finally block
    ''' closes the shared connection even if disposal throws, and any exception here is swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMNFNC = Nothing
            _DataServer = Nothing
            Me.Dispose(True)
            System.GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub
    Private Sub xtraDDR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        ' The caption is "Cancel [F9]" only while an existing record is loaded. In that case the
        ' button returns the form to new-entry mode instead of closing it.
        If BTN_CLOSE.Text = "Close [F9]" Then
            Me.Close()
        Else
            ClearValues()
        End If
    End Sub
    Private Sub xtraDDR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Close
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            ' PerformClick routes the shortcut through the button's own handler, so a disabled
            ' button also ignores its shortcut.
            BTN_CLOSE.PerformClick()
        End If
        'Save
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If
        'Delete
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.D Then
            BTN_DELETE.PerformClick()
        End If
    End Sub
    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        Dim iID As Integer = 0
        If ValidateEntries() = True Then
            ' The first argument is the record id: 0 for a new term, or the loaded TrnasID when
            ' editing. The text is trimmed and uppercased before saving, so " net 30 " is stored
            ' as "NET 30". A nonzero return is taken as success.
            iID = _DataServer.SaveMultipleTerms(CInt(Val(TXT_TERMS.Tag)), CInt(Val(TXT_SUPP.Tag)), CInt(Val(TXT_CUST.Tag)), _
                                                TXT_TERMS.Text.Trim.ToUpper, _CONN)
            If iID <> 0 Then
                ClearValues()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets only the terms entry and the mode. Supplier and customer stay selected, so another
    ''' term can be entered for the same pair straight away.
    ''' </summary>
    Private Sub ClearValues()
        Try
            BTN_DELETE.Enabled = False
            Me.Text = "Multiple Terms - New"
            BTN_CLOSE.Text = "Close [F9]"
            TXT_TERMS.Text = ""
            ' A Tag of 0 marks the next save as a new record and makes the delete handler do
            ' nothing.
            TXT_TERMS.Tag = 0
            TXT_SUPP.Select()
            TXT_SUPP.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[ClearValues]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Checks supplier, then customer, then terms text, and stops at the first failure. Only the
    ''' supplier failure moves focus back to its box. The function returns False on any exception.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        ValidateEntries = False
        Try
            If Val(TXT_SUPP.Tag) = 0 Then
                XtraMessageBox.Show("Invalid Supplier.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_SUPP.Focus()
                Exit Function
            End If
            If Val(TXT_CUST.Tag) = 0 Then
                XtraMessageBox.Show("Invalid Customer.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If
            If TXT_TERMS.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Invalid Term.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If
            ValidateEntries = True
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fills the form from one terms_ag row and switches it into edit mode. It returns True only
    ''' when the row is found and every field is assigned without error.
    ''' </summary>
    Private Function LoadTerms(ByVal iID As Integer) As Boolean
        LoadTerms = False
        Dim Query As String = ""
        Dim dt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            ' accountmaster is joined twice under the aliases SUPP and CUST, so the supplier's and
            ' the customer's names and cities come from separate rows. With LEFT JOIN, the term
            ' row is returned even when an account row is absent.
            Query = "SELECT SUPP.AcName AS SUPPLIER,SUPP.CityName AS SUPP_CITY,CUST.AcName AS CUSTOMER,CUST.CityName AS CUST_CITY,terms_ag.* FROM `terms_ag` " & _
                    "LEFT JOIN `accountmaster` SUPP ON (`terms_ag`.SUP_ID=SUPP.TrnasID) " & _
                    "LEFT JOIN `accountmaster` CUST ON (`terms_ag`.CUST_ID=CUST.TrnasID) " & _
                    "WHERE (terms_ag.`TrnasID`=" & iID & ");"
            dt = _Services.ExecuteQuery(Query, _CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                ' The lowercase names still resolve because DataTable column lookup falls back to
                ' a case-insensitive match.
                TXT_SUPP.Text = dt.Rows(0).Item("supplier")
                TXT_SUPP_CITY.Text = dt.Rows(0).Item("supp_city")
                TXT_SUPP.Tag = dt.Rows(0).Item("sup_id")
                TXT_CUST.Text = dt.Rows(0).Item("customer")
                TXT_CUST_CITY.Text = dt.Rows(0).Item("cust_city")
                TXT_CUST.Tag = dt.Rows(0).Item("cust_id")
                TXT_TERMS.Text = dt.Rows(0).Item("terms")
                ' Storing TrnasID in the Tag is what switches save from insert to update and
                ' enables delete.
                TXT_TERMS.Tag = Val(dt.Rows(0).Item("TrnasID"))
                BTN_DELETE.Enabled = True
                Me.Text = "Multiple Terms - Edit"
                BTN_CLOSE.Text = "Cancel [F9]"
                LoadTerms = True
            End If
        Catch ex As Exception
            LoadTerms = False
            XtraMessageBox.Show("[LoadTerms]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every path, so the wait cursor is always restored.
            dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function
    Private Sub BTN_DELETE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DELETE.Click
        ' Only a loaded record, with a Tag above 0, can be deleted. The confirmation defaults to
        ' No (Button2), so pressing Enter does not delete.
        If Val(TXT_TERMS.Tag) > 0 Then
            If XtraMessageBox.Show("Are you sure you want to delete this term?", My.Application.Info.Title & _
                            " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                'Delete Record
                Me.Cursor = Cursors.WaitCursor
                Dim Query As String = ""
                ' The statement includes an explicit commit after the delete.
                Query = "delete from terms_ag where (TrnasID=" & Val(TXT_TERMS.Tag) & "); commit;"
                If _Services.ExecuteQuery(Query, True, _CONN) = True Then
                    XtraMessageBox.Show("Term has been deleted.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    'Clear values
                    ClearValues()
                End If
                ' This line is skipped if ExecuteQuery throws, and the wait cursor then stays on.
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    Private Sub TXT_SUPP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_SUPP.KeyPress
        ' The key is uppercased before Asc, so both 'a' and 'A' give 65 and fall in 65 To 90. Code
        ' 46 is '.', 32 is space and 13 is Enter.
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46
                'Clear Values
                TXT_SUPP.Text = ""
                ' Clearing the supplier also disables Save and Delete. Save is turned back on only
                ' by the check at the end of either key handler, once both ids are set again.
                TXT_SUPP.Tag = 0
                TXT_SUPP_CITY.Text = ""
                BTN_DELETE.Enabled = False
                BTN_SAVE.Enabled = False
            Case 65 To 90
                ' Setting Handled keeps the typed letter out of the box. The letter is passed to
                ' the lister instead as its starting search text.
                e.Handled = True
                'Show Listers
                Dim LST As New xtraLister(_CONN, False)
                Dim dt As DataTable
                'Report Account
                dt = LST.xShow(MdiParent, e.KeyChar, Common.Enumerations.ACCOUNTTYPES.SUPPLIER, 0, _COMPANYID, False, 0)
                If Not IsNothing(dt) Then
                    ' Only the first row of the lister's result is used. A Nothing result, which
                    ' the code treats as no selection, leaves the previous supplier in place.
                    TXT_SUPP.Text = dt.Rows(0).Item("PARTY")
                    TXT_SUPP.Tag = dt.Rows(0).Item("P_ID")
                    TXT_SUPP_CITY.Text = dt.Rows(0).Item("P_CITY")
                End If
                LST.Dispose()
                If Val(TXT_SUPP.Tag) > 0 Then
                    ' Focus moves on only when a supplier is actually set, so cancelling the
                    ' lister leaves the cursor here.
                    SendKeys.Send("{TAB}")
                End If
            ' Space behaves exactly like a letter key: it opens the supplier lister seeded with
            ' the space.
            Case 32
                e.Handled = True
                'Show Listers
                Dim LST As New xtraLister(_CONN, False)
                Dim dt As DataTable
                'Report Account
                dt = LST.xShow(MdiParent, e.KeyChar, Common.Enumerations.ACCOUNTTYPES.SUPPLIER, 0, _COMPANYID, False, 0)
                If Not IsNothing(dt) Then
                    TXT_SUPP.Text = dt.Rows(0).Item("PARTY")
                    TXT_SUPP.Tag = dt.Rows(0).Item("P_ID")
                    TXT_SUPP_CITY.Text = dt.Rows(0).Item("P_CITY")
                End If
                LST.Dispose()
                If Val(TXT_SUPP.Tag) > 0 Then
                    SendKeys.Send("{TAB}")
                End If
            Case 13
                'Show Suppliers List
                If Val(TXT_SUPP.Tag) = 0 Then
                    e.Handled = True
                    'Show Listers
                    Dim LST As New xtraLister(_CONN, False)
                    Dim dt As DataTable
                    dt = LST.xShow(MdiParent, e.KeyChar, Common.Enumerations.ACCOUNTTYPES.SUPPLIER, 0, _COMPANYID, False, 0)
                    If Not IsNothing(dt) Then
                        TXT_SUPP.Text = dt.Rows(0).Item("PARTY")
                        TXT_SUPP.Tag = dt.Rows(0).Item("P_ID")
                        TXT_SUPP_CITY.Text = dt.Rows(0).Item("P_CITY")
                    End If
                    LST.Dispose()
                    SendKeys.Send("{TAB}")
                Else
                    SendKeys.Send("{TAB}")
                End If
        End Select
        ' Save is enabled only once both supplier and customer ids are nonzero. Keys outside these
        ' cases leave the button as it is.
        If Val(TXT_SUPP.Tag) > 0 AndAlso Val(TXT_CUST.Tag) > 0 Then BTN_SAVE.Enabled = True
    End Sub
    ''' <summary>
    ''' Mirrors the supplier handler for the customer box, with the same key codes, but the lister
    ''' is filtered to customer accounts.
    ''' </summary>
    Private Sub TXT_CUST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_CUST.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46
                'Clear Values
                TXT_CUST.Text = ""
                TXT_CUST.Tag = 0
                TXT_CUST_CITY.Text = ""
                ' Clearing the customer disables Save and Delete in the same way as clearing the
                ' supplier.
                BTN_DELETE.Enabled = False
                BTN_SAVE.Enabled = False
            Case 65 To 90
                e.Handled = True
                'Show Listers
                Dim LST As New xtraLister(_CONN, False)
                Dim dt As DataTable
                'Report Account
                dt = LST.xShow(MdiParent, e.KeyChar, Common.Enumerations.ACCOUNTTYPES.CUSTOMER, 0, _COMPANYID, False, 0)
                If Not IsNothing(dt) Then
                    TXT_CUST.Text = dt.Rows(0).Item("PARTY")
                    TXT_CUST.Tag = dt.Rows(0).Item("P_ID")
                    TXT_CUST_CITY.Text = dt.Rows(0).Item("P_CITY")
                End If
                LST.Dispose()
                If Val(TXT_CUST.Tag) > 0 Then
                    SendKeys.Send("{TAB}")
                End If
            Case 32
                e.Handled = True
                'Show Listers
                Dim LST As New xtraLister(_CONN, False)
                Dim dt As DataTable
                'Report Account
                dt = LST.xShow(MdiParent, e.KeyChar, Common.Enumerations.ACCOUNTTYPES.CUSTOMER, 0, _COMPANYID, False, 0)
                If Not IsNothing(dt) Then
                    TXT_CUST.Text = dt.Rows(0).Item("PARTY")
                    TXT_CUST.Tag = dt.Rows(0).Item("P_ID")
                    TXT_CUST_CITY.Text = dt.Rows(0).Item("P_CITY")
                End If
                LST.Dispose()
                If Val(TXT_CUST.Tag) > 0 Then
                    SendKeys.Send("{TAB}")
                End If
            Case 13
                'Show Customers List
                If Val(TXT_CUST.Tag) = 0 Then
                    e.Handled = True
                    'Show Listers
                    Dim LST As New xtraLister(_CONN, False)
                    Dim dt As DataTable
                    dt = LST.xShow(MdiParent, e.KeyChar, Common.Enumerations.ACCOUNTTYPES.CUSTOMER, 0, _COMPANYID, False, 0)
                    If Not IsNothing(dt) Then
                        TXT_CUST.Text = dt.Rows(0).Item("PARTY")
                        TXT_CUST.Tag = dt.Rows(0).Item("P_ID")
                        TXT_CUST_CITY.Text = dt.Rows(0).Item("P_CITY")
                    End If
                    LST.Dispose()
                    ' As with the supplier, Enter tabs on even when the lister returns nothing.
                    SendKeys.Send("{TAB}")
                Else
                    SendKeys.Send("{TAB}")
                End If
        End Select
        If Val(TXT_SUPP.Tag) > 0 AndAlso Val(TXT_CUST.Tag) > 0 Then BTN_SAVE.Enabled = True
    End Sub
    ''' <summary>
    ''' Returns the TrnasID of the first terms_ag row for the current supplier and customer pair. It
    ''' returns 0 when no row matches or the query fails.
    ''' </summary>
    Private Function SearchTerms() As Integer
        SearchTerms = 0
        Dim Query As String = ""
        Dim dt As New DataTable
        Try
            Query = "select TrnasID from terms_ag where (sup_id=" & Val(TXT_SUPP.Tag) & ") and (cust_id=" & Val(TXT_CUST.Tag) & ");"
            dt = _Services.ExecuteQuery(Query, _CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                SearchTerms = CInt(Val(dt.Rows(0).Item("TrnasID")))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SearchTerms]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Function
End Class
