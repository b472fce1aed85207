' Fills the receipt form's header for the current menu type and company. SetMenuItems reads the
' menu row and its linked account, then sets the book, its balance, the window caption and which
' optional controls are enabled. AutoGenerations fills in the voucher number and its upper limit,
' then the slip number. Both use the shared _Services, _CONN, _MENUTYPE and _COMPANYID values and
' show any exception in a message box.
#Region "Imports"

Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports RaldaDor.Services
Imports RaldaDor
Imports GARRETRA.Options
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

#End Region

Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#End Region

#Region "Function"

    Private Sub SetMenuItems(ByVal VoucherNo As Integer)
        Dim Query As String = ""
        Dim dtParent As New DataTable
        Try

            ' The left join still returns the menu row when no account is linked: book reads
            ' 'account not found', book_id is 0 and ac_tr_type is a single space. Only the first
            ' row is used.
            Query = "select ifnull(concat(accountmaster.acname,' [',accountmaster.accode,']'),'account not found') as book,ifnull(accountmaster.`trnasid`,0) as book_id,ifnull(accountmaster.ac_tr_type,space(1)) as ac_tr_type, menumaster.* from menumaster left join `accountmaster` on (`menumaster`.actrnasid = `accountmaster`.trnasid) where (menumaster.menutype=" & _MENUTYPE & ");"
            dtParent = _Services.ExecuteQuery(Query, _CONN).Tables(0)
            If dtParent.Rows.Count > 0 Then
                TXT_BOOK.Text = dtParent.Rows(0).Item("BOOK")
                ' The account id kept in Tag is what the balance lookup below reads.
                TXT_BOOK.Tag = Val(dtParent.Rows(0).Item("BOOK_ID"))
                ' A VoucherNo of 0 marks a new receipt, and anything else marks an edit.
                If VoucherNo = 0 Then
                    Me.Text = "Receipt" & " [" & dtParent.Rows(0).Item("MenuDesc") & "] [NEW]"
                Else
                    Me.Text = "Receipt" & " [" & dtParent.Rows(0).Item("MenuDesc") & "] [EDIT]"
                End If
                TXT_BOOK_BAL.Text = GetAccountBalance(CInt(Val(TXT_BOOK.Tag)))
                ' The match ignores case. A missing account's space value falls to the else
                ' branch.
                If dtParent.Rows(0).Item("ac_tr_type").ToString.ToUpper = "CASH" Then
                    EnableOptionalCtrls(False, "CASH")
                Else
                    EnableOptionalCtrls(True, "")
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SetMenuItems]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtParent.Dispose()
        End Try
    End Sub

    Private Function AutoGenerations() As Boolean
        AutoGenerations = False
        Dim _NewContraNo As Integer = 0


        Try

            TXT_VOUCHER.Properties.MaxValue = _Services.GetMaxNo("recdtrn", "VoucherNo", "(mnuType=" & _MENUTYPE & ") and (CompanyID=" & _COMPANYID & ")", _CONN)

            _NewContraNo = _Services.GetMaxNo("recdtrn", "VoucherNo", "mnuType=" & _MENUTYPE & " and CompanyID=" & _COMPANYID, _CONN)
            ' A result of 0 leaves the voucher text as it was and the function returns False.
            If (_NewContraNo <> 0) Then
                TXT_VOUCHER.Text = _NewContraNo.ToString("0")
                AutoGenerations = True
            End If

            ' The slip number is generated whether or not a voucher number was found, but is
            ' skipped if an earlier call throws.
            GenerateSlipNo()

        Catch ex As Exception
            AutoGenerations = False
            XtraMessageBox.Show("[AutoGenerations]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class
