' Declares refresh selectors and grid column-index structures for a purchase-return form, and
' handles typing in its bill box. While the item lister is enabled, each non-empty text change
' looks up bills by number for the account whose id is in txt_Account.Tag. The first match
' replaces the typed text, stores its id in the Tag, may fill an empty cell of the misc grid, and
' tabs on. Errors go to Exceptions, and focus then moves to flx_Entry.
Imports GARRETRA.Common
Imports GARRETRA.Validator.Interface

Imports MySql.Data.MySqlClient
Imports GARRETRA.Options.Interface

Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form

#Region "Enumeration"
    ''' <summary>
    ''' Numbering starts at 1, so a value of 0 matches no member.
    ''' </summary>
    Private Enum EumRefresh
        All = 1
        EntryType = 2
        ItemList = 3
        Broker = 4
        Transporter = 5
        Haste = 6
        Checker = 7
        Godown = 8
    End Enum
    ''' <summary>
    ''' Structures for grid columns
    ''' </summary>
    Private Structure grdvhcols
        ''' <summary>
        ''' Each field holds a column index into the grid, not cell data.
        ''' </summary>
        Dim srno As Integer
        Dim sel As Integer
        Dim vhdt As Integer
        Dim vh As Integer
        Dim bill As Integer
        Dim party As Integer
        Dim tpcs As Integer
        Dim tmtrs As Integer
        Dim billid As Integer
    End Structure
#End Region

#Region "Bill No Business object"
    ''' <summary>
    ''' Being Public, this column-index layout can be used outside the form.
    ''' </summary>
    Public Structure AddLessCols
        Dim SrNo As Integer
        Dim Description As Integer
        Dim PostInAC As Integer
        Dim RateAmount As Integer
        Dim OnAmount As Integer
        Dim ALAmount As Integer
        Dim Remarks As Integer
        Dim OutPut As Integer
        Dim TransID As Integer
        Dim ACTransID As Integer
        Dim Expression As Integer
        Dim Behavior As Integer
        Dim CalWithBill As Integer
        Dim Kind As Integer
        Dim SourceVal As Integer
    End Structure
#End Region

    Private Sub txt_sbill_TextChanged(sender As Object, e As System.EventArgs)
        If Not SHOW_ITEM_LISTER Then Exit Sub
        ' Clearing the box also resets the Tag to 0, so no stale bill id is left behind.
        If txt_sbill.Text.Length < 1 Then
            txt_sbill.Text = ""
            txt_sbill.Tag = 0
        Else
            ' Both are created before Try so that Finally can dispose them.
            Dim ltfrm As New accountLister.listerfrm
            Dim tbl As New DataTable

            Try
                tbl = ltfrm.LoadLister(Me.MdiParent, _
                                        accountLister.listerfrm.ListerEnum.LristerByBillNo, _
                                        txt_sbill.Text.Trim, "", _CompanyID, _
                                        conn, Val(txt_Account.Tag), _
                                        0, _
                                        accountLister.listerfrm.BillEnum.AllBills, "",
                                        accountLister.listerfrm.BillStatEnum.Normal, True,
                                        False, "", False, True, False)
                ' With no match, the typed text stays, the Tag is reset to 0 and focus does not
                ' tab on.
                If tbl.Rows.Count > 0 Then
                    ' Without detaching, writing Text would re-enter this method and repeat the
                    ' lookup. Finally re-attaches the handler even if the assignment throws.
                    RemoveHandler txt_sbill.TextChanged, AddressOf txt_sbill_TextChanged
                    Try
                        txt_sbill.Text = tbl.Rows(0).Item("Bill")
                    Finally
                        AddHandler txt_sbill.TextChanged, AddressOf txt_sbill_TextChanged
                    End Try
                    txt_sbill.Tag = tbl.Rows(0).Item("Billid")
                    ' Cell (5,1) is filled only when blank, so a value already there is kept.
                    If flx_Misc_Defalt.GetDataDisplay(5, 1).Trim.Length = 0 Then
                        flx_Misc_Defalt(5, 1) = tbl.Rows(0).Item("Bill")
                    End If

                    SendKeys.Send("{TAB}")
                Else
                    txt_sbill.Tag = 0
                End If
            Catch ex As Exception
                Exceptions(ex.Message, "Load Purchase bill Lister")
            Finally
                ltfrm.Dispose()
                tbl.Dispose()
                ' Runs on a match, on no match and after an error alike.
                flx_Entry.Focus()
            End Try
        End If

    End Sub
End Class
