' A modal dialog that swaps one account on a single stored transaction for another account the
' user picks. The caller passes the transaction context to xShow and gets back whether the change
' went through. Typing a letter or space in the account box opens an account lister, and the pick
' is kept in the box's Tag. The change button sends the work to a handler chosen by the menu type.
' Each handler first asks GetAccountColumn which column holds the old account, then rewrites
' garretra through UpdateGARRETRA, then updates its own table.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports MySql.Data.MySqlClient

Public Class xtraChge_refac
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' The result xShow hands back. It is set True only after a successful change, and False on
    ''' cancel or failure.
    ''' </summary>
    Private _Return As Boolean
    Private _coid As Integer
    Private _billid As Integer
    Private _menutype As Integer
    ''' <summary>
    ''' The account id now on the transaction that is to be replaced. Every update matches on this
    ''' old value.
    ''' </summary>
    Private _existedid As Integer
    ''' <summary>
    ''' The account that stays fixed on the transaction. Queries use it as the counterpart filter,
    ''' and it is passed to the lister.
    ''' </summary>
    Private _acid As Integer
    Private _COMN As GARRETRA.Common.comfunc

    ''' <summary>
    ''' Names the column that holds the account being replaced, not the column of the fixed account.
    ''' </summary>
    Enum COLUMNNAME
        BOOK
        PARTY
    End Enum
    Sub New(ByVal mysqlConn As MySqlConnection)
        InitializeComponent()
        _COMN = New GARRETRA.Common.comfunc
        _CONN = mysqlConn
        _Return = False
    End Sub
    ''' <summary>
    ''' Stores the context in fields before ShowDialog, because every later query reads these
    ''' fields. Returns once the dialog closes.
    ''' </summary>
    Function xShow(ByVal parent As Form, ByVal coid As Integer, ByVal acid As Integer, ByVal existedid As Integer, ByVal billid As Integer, ByVal menutype As Integer) As Boolean
        Me.Text = "Change Reference Account"
        _coid = coid
        _billid = billid
        _menutype = menutype
        _existedid = existedid
        _acid = acid
        Me.ShowDialog(parent)
        Return _Return
    End Function

    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        _Return = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form disposes itself on close, so only the plain fields like _Return are read after
    ''' ShowDialog returns.
    ''' </summary>
    Private Sub xtraChge_refac_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            _COMN = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub xtraChge_refac_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape and F8 act only when no Ctrl, Shift or Alt key is held.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Escape Then BTN_CANCEL.PerformClick()
            If e.KeyCode = Keys.F8 Then BTN_CHANGE.PerformClick()
        End If
    End Sub

    Private Sub BTN_CHANGE_Click(sender As Object, e As EventArgs) Handles BTN_CHANGE.Click
        Dim hasAccountSelected As Boolean = False

        ' Val reads only the leading number of the Tag. For a Tag of "12,15" it gives 12, so the
        ' first picked id is what gets tested and used later.
        If Val(TXT_REF_AC.Tag) > 0 Then
            hasAccountSelected = True
        End If
        If hasAccountSelected = False Then
            XtraMessageBox.Show("Invalid selection of account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        If ChangeRefAccount() Then
            _Return = True
            Me.Close()
        Else
            _Return = False
        End If

    End Sub

    Private Sub TXT_REF_AC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_REF_AC.KeyPress
        ' Upper-casing first lets lower-case letters fall into the 65 to 90 range too.
        Dim asciikey As Integer = Asc(e.KeyChar.ToString.ToUpper)


        Select Case asciikey
            ' Only letters and space open the lister, and any other key types normally. The typed
            ' character becomes the lister's starting search text. A space trims to an empty
            ' string.
            Case 65 To 90, 32
                'Select Account
                Dim dt As New DataTable
                Dim lister As New accountLister.listerfrm
                Dim listerIDS As String = ""
                Dim listerName As String = ""
                Try
                    With lister
                        dt = .LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.FULLACLIST, e.KeyChar.ToString.Trim, "0.00", _coid, _CONN, 0, _acid, accountLister.listerfrm.BillEnum.getAll, "", accountLister.listerfrm.BillStatEnum.getAll, False, False, "", False, False, False)
                    End With

                    ' When several rows come back, ids and names are joined with commas. The
                    ' trailing comma is then cut off, giving a Tag like "12,15" and a Text like
                    ' "CASH,BANK".
                    If dt.Rows.Count > 0 Then
                        For Each dr As DataRow In dt.Rows
                            listerIDS &= dr("TrnasID").ToString & ","
                            listerName &= dr("account").ToString & ","
                        Next
                        If listerIDS.Contains(",") Then
                            listerIDS = Mid(listerIDS, 1, listerIDS.Length - 1)
                        End If
                        If listerName.Contains(",") Then
                            listerName = Mid(listerName, 1, listerName.Length - 1)
                        End If

                        TXT_REF_AC.Tag = listerIDS
                        TXT_REF_AC.Text = listerName

                        BTN_CHANGE.Focus()
                    End If
                    ' Clearing the character stops the key that opened the lister from also
                    ' landing in the box. This is skipped when the lister throws.
                    e.KeyChar = Chr(0)
                Catch ex As Exception
                    XtraMessageBox.Show("[Select Account]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    If Not IsNothing(dt) Then dt.Dispose()
                    lister.Dispose()
                End Try

        End Select
    End Sub
    Private Function ChangeRefAccount() As Boolean
        Dim bRet As Boolean = False
        Try
            ' Menu type picks the table: 301 to 399 and 401 to 499 go to recdtrn, 500 to 599 go to
            ' the journal tables, and everything else goes to billmaster.
            Select Case _menutype
                Case 301 To 399, 401 To 499 'Received / Payment
                    bRet = ChangeRecPay()
                Case 500 To 599 'Journal
                    bRet = ChangeJournal()
                Case Else
                    bRet = ChangeBills()
            End Select
        Catch ex As Exception
            bRet = False
            XtraMessageBox.Show("[ChangeRefAccount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRet
    End Function
    Private Function ChangeRecPay() As Boolean
        Dim bRet As Boolean = False
        Dim strQry As String = ""
        Dim selectedid As Integer = Val(TXT_REF_AC.Tag)
        Dim fldBook As String = ""
        Dim fldParty As String = ""

        Try
            ' fldBook is the column being rewritten and fldParty the column holding the fixed
            ' account. If GetAccountColumn throws, the catch below shows the error and returns
            ' False before anything is written.
            Select Case GetAccountColumn()
                Case COLUMNNAME.BOOK
                    fldBook = "mnuactransid"
                    fldParty = "actransid"
                Case COLUMNNAME.PARTY
                    fldBook = "actransid"
                    fldParty = "mnuactransid"
            End Select

            ' The garretra rows are updated and committed before recdtrn. If the recdtrn update
            ' then fails, those garretra changes remain.
            If UpdateGARRETRA(selectedid) Then
                ' Example: with _existedid 12, _acid 7 and PARTY, this sets actransid to the new
                ' id where actransid is 12 and mnuactransid is 7.
                strQry = "update recdtrn set " & fldBook & "=" & selectedid & " where (" & fldBook & "=" & _existedid & ") and (" & fldParty & "=" & _acid & ") and (mnutype=" & _menutype & _
                    ") and (companyid=" & _coid & ") and (trnasid=" & _billid & ") ; commit;"

                bRet = _COMN.ExecuteQry(strQry, _CONN)
            End If
        Catch ex As Exception
            bRet = False
            XtraMessageBox.Show("[ChangeRecPay]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRet
    End Function
    Private Function ChangeJournal() As Boolean
        Dim bRet As Boolean = False
        Dim strQry As String = ""
        Dim selectedid As Integer = Val(TXT_REF_AC.Tag)
        Dim fldBook As String = ""
        Dim fldParty As String = ""

        Try
            Select Case GetAccountColumn()
                Case COLUMNNAME.BOOK
                    fldBook = "mainacid"
                    fldParty = "partyacid"
                Case COLUMNNAME.PARTY
                    fldBook = "partyacid"
                    fldParty = "mainacid"
            End Select

            If UpdateGARRETRA(selectedid) Then
                ' A multi-table update. Only the detail column in journaltrn_trans is changed, and
                ' the join to journaltrn limits it to the detail lines of this one journal entry.
                strQry = "update journaltrn,journaltrn_trans set journaltrn_trans." & fldBook & "=" & selectedid & " where (journaltrn.trnasid=journaltrn_trans.mastertransid) and " &
                    "(journaltrn_trans." & fldBook & "=" & _existedid & ") and (journaltrn_trans." & fldParty & "=" & _acid & ") and (journaltrn.mnutype=" & _menutype & ") and " &
                    "(journaltrn.companyid=" & _coid & ") and (journaltrn.trnasid=" & _billid & ") ; commit;"
                bRet = _COMN.ExecuteQry(strQry, _CONN)
            End If
        Catch ex As Exception
            bRet = False
            XtraMessageBox.Show("[ChangeJournal]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRet
    End Function
    Private Function ChangeBills() As Boolean
        Dim bRet As Boolean = False
        Dim strQry As String = ""
        Dim selectedid As Integer = Val(TXT_REF_AC.Tag)
        Dim fldBook As String = ""
        Dim fldParty As String = ""

        Try
            Select Case GetAccountColumn()
                Case COLUMNNAME.BOOK
                    fldBook = "mnuactransid"
                    ' billmaster spells this column actrnasid, unlike recdtrn's actransid.
                    fldParty = "actrnasid"
                Case COLUMNNAME.PARTY
                    fldBook = "actrnasid"
                    fldParty = "mnuactransid"
            End Select

            If UpdateGARRETRA(selectedid) Then
                strQry = "update billmaster set " & fldBook & "=" & selectedid & " where (" & fldBook & "=" & _existedid & ") and (" & fldParty & "=" & _acid & ") and (menutype=" & _menutype & _
                    ") and (coid=" & _coid & ") and (trnasid=" & _billid & ") ; commit;"

                bRet = _COMN.ExecuteQry(strQry, _CONN)
            End If
        Catch ex As Exception
            bRet = False
            XtraMessageBox.Show("[ChangeBills]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Works out which side of the transaction holds the old account by testing both pairings of
    ''' _acid and _existedid. If mnuactransid (or mainacid) equals _acid and the other column equals
    ''' _existedid, the old account is the PARTY column. The reverse pairing means BOOK. The
    ''' book-side test runs first, so if both pairings exist, PARTY wins. When neither matches, or a
    ''' query fails, the method ends by throwing.
    ''' </summary>
    Private Function GetAccountColumn() As COLUMNNAME
        Dim qrystr As String = ""
        Dim dt As New DataTable

        Try
            Select Case _menutype
                Case 301 To 399, 401 To 499 'Received / Payment
                    'first check book account if none then its party account
                    qrystr = "select trnasid from recdtrn where (mnuactransid=" & _acid & ") and (actransid=" & _existedid & ") and (mnutype=" & _menutype & _
                        ") and (companyid=" & _coid & ") and (trnasid=" & _billid & ") group by mnutype;"
                    If _COMN.GetData(qrystr, _CONN, False).Rows.Count > 0 Then
                        Return COLUMNNAME.PARTY
                    Else
                        'then check party account if none then its book account 
                        qrystr = "select trnasid from recdtrn where (actransid=" & _acid & ") and (mnuactransid=" & _existedid & ") and (mnutype=" & _menutype & _
                            ") and (companyid=" & _coid & ") and (trnasid=" & _billid & ") group by mnutype;"
                        If _COMN.GetData(qrystr, _CONN, False).Rows.Count > 0 Then
                            Return COLUMNNAME.BOOK
                        End If
                    End If

                Case 500 To 599 'Journal
                    'first check book account if none then its party account
                    qrystr = "select journaltrn.trnasid as trnasid from journaltrn inner join journaltrn_trans on (journaltrn.trnasid=journaltrn_trans.mastertransid) where " &
                        "(journaltrn_trans.mainacid=" & _acid & ") and (journaltrn_trans.partyacid=" & _existedid & ") and (journaltrn.mnutype=" & _menutype & ") and " &
                        "(journaltrn.companyid=" & _coid & ") and (journaltrn.trnasid=" & _billid & ") group by journaltrn.mnutype;"
                    If _COMN.GetData(qrystr, _CONN, False).Rows.Count > 0 Then
                        Return COLUMNNAME.PARTY
                    Else
                        'then check party account if none then its book account 
                        qrystr = "select journaltrn.trnasid as trnasid from journaltrn inner join journaltrn_trans on (journaltrn.trnasid=journaltrn_trans.mastertransid) where " &
                            "(journaltrn_trans.partyacid=" & _acid & ") and (journaltrn_trans.mainacid=" & _existedid & ") and (journaltrn.mnutype=" & _menutype & ") and " &
                            "(journaltrn.companyid=" & _coid & ") and (journaltrn.trnasid=" & _billid & ") group by journaltrn.mnutype;"
                        If _COMN.GetData(qrystr, _CONN, False).Rows.Count > 0 Then
                            Return COLUMNNAME.BOOK
                        End If
                    End If

                Case Else
                    'first check book account if none then its party account
                    qrystr = "select trnasid from billmaster where (mnuactransid=" & _acid & ") and (actrnasid=" & _existedid & ") and (menutype=" & _menutype & _
                        ") and (coid=" & _coid & ") and (trnasid=" & _billid & ") group by menutype;"
                    If _COMN.GetData(qrystr, _CONN, False).Rows.Count > 0 Then
                        Return COLUMNNAME.PARTY
                    Else
                        'then check party account if none then its book account 
                        qrystr = "select trnasid from billmaster where (actrnasid=" & _acid & ") and (mnuactransid=" & _existedid & ") and (menutype=" & _menutype & _
                            ") and (coid=" & _coid & ") and (trnasid=" & _billid & ") group by menutype;"
                        If _COMN.GetData(qrystr, _CONN, False).Rows.Count > 0 Then
                            Return COLUMNNAME.BOOK
                        End If
                    End If

            End Select

        Catch ex As Exception
            ' The error is shown here, but the method still reaches the Throw below. The calling
            ' handler therefore shows a second message and returns False.
            XtraMessageBox.Show("[ChangeRecPay]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        ' Reached only when no pairing matched or a query threw. The caller's catch turns this
        ' into a False result.
        Throw New InvalidOperationException("Unable to determine the account column for this transaction.")
    End Function

    ''' <summary>
    ''' Replaces the old account id with newid in both the actrnasid and refactrnasid columns of
    ''' garretra for this bill. Returns True only when both updates report success.
    ''' </summary>
    Private Function UpdateGARRETRA(ByVal newid As Integer) As Boolean
        Dim bret As Boolean = False
        Dim qryStr As String = ""

        Try
            'update sales accounting station for account id
            qryStr = "update garretra set actrnasid=" & newid & " where (actrnasid=" & _existedid & ") and (menutype=" & _menutype &
                ") and (companyid=" & _coid & ") and (billid=" & _billid & "); commit;"
            ' Each statement ends with its own commit. If the first update succeeds and the second
            ' fails, the first change stays committed while the method returns False.
            If _COMN.ExecuteQry(qryStr, _CONN) = False Then
                GoTo leave
            End If

            'update sales accounting station for ref account id
            qryStr = "update garretra set refactrnasid=" & newid & " where (refactrnasid=" & _existedid & ") and (menutype=" & _menutype &
                ") and (companyid=" & _coid & ") and (billid=" & _billid & "); commit;"

            If _COMN.ExecuteQry(qryStr, _CONN) = False Then
                GoTo leave
            End If
            bret = True
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateGARRETRA]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
' Both failure jumps land here with bret still False.
leave:
        Return bret
    End Function
End Class
