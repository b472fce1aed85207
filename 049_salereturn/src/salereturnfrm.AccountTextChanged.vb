' Handles input events of the sale return form: checking the bill reference, reloading lookup
' data, and filling the main account and account fields from a lister popup. Each account lister
' is filtered by the other field's Tag. Both text boxes keep the chosen account ID in Tag, which
' is reset to 0 when the box is cleared or the lister returns no row. The chosen account's broker,
' rates, TDS and days seed the defaults grid only when not editing.
Imports C1.Win.C1FlexGrid
Imports accountLister.listerfrm
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient


Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form


    Private Sub txt_Bill_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Bill.Validating
        If txt_Bill.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_Bill, "Invalid Bill Number reference." & vbCrLf & _
                               "Bill Number should be provided.")
        ElseIf Services.EntryExist("billmaster", "actrnasid=" & txt_Account.Tag & " and bill='" & MySqlHelper.EscapeString(txt_Bill.Text) & "' and coid=" & _CompanyID & " and menutype=" & _mnuType & " and trnasid<>" & Val(txt_Bill.Tag), conn, False) <> 0 Then
            ErrProvdr.SetError(txt_Bill, "Ambiguous Bill reference detected." & vbCrLf & _
                              "A Bill, with this reference already exist.")
        Else
            ' The challan defaults to the bill number only when it is blank, so a typed challan is
            ' kept.
            If txt_Challan.Text.Trim.Length = 0 Then
                txt_Challan.Text = txt_Bill.Text.Trim
            End If
            ErrProvdr.SetError(txt_Bill, "")
        End If
    End Sub
    Private Sub RefreshALDescriptionListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshALDescriptionListToolStripMenuItem.Click
        RefreshAllData(EumRefresh.EntryType)
    End Sub

    Private Sub RecalculateWithDefaultvaluesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecalculateWithDefaultvaluesToolStripMenuItem.Click
        RefreshAllData(EumRefresh.EntryType)
        CalculateNETAmount(True)
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Refresh.Click
        ' The decimal count becomes a pattern of zeros: for 2, Space(2) gives two spaces, which
        ' Replace turns into "00", making "0.00". The format is set before the data refresh.
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        RefreshAllData(EumRefresh.All)
        RefreshExistedBills()
    End Sub

    Private Sub txt_Account_TextChanged(sender As Object, e As EventArgs) Handles txt_Account.TextChanged
        Dim Dt As New DataTable
        Try
            ' The lister opens only on the first typed character. Setting Text to the full name
            ' below raises this event again with a longer text, and that second call does nothing.
            If txt_Account.Text.Length = 0 Then
                txt_Account.Tag = 0 : _TDSPercentage = 0 : _SDays = 0
            ElseIf txt_Account.Text.Length = 1 Then
                Dt = (New accountLister.listerfrm).LoadLister(MdiParent, ListerEnum.AccountByMenuType, txt_Account.Text, "0", _CompanyID, conn, , Val(txt_MainAc.Tag))
                If Dt.Rows.Count > 0 Then
                    txt_Account.Tag = Dt.Rows(0)!TrnasID : txt_Account.Text = Dt.Rows(0)!Account
                    ' When the voucher number is read-only, focus skips straight to the bill.
                    If txt_VucherNo.ReadOnly Then
                        txt_Bill.Focus()
                    Else
                        txt_VucherNo.Focus()
                    End If
                    ' In edit mode the stored broker, rates and misc info are kept, not
                    ' overwritten from the account master.
                    If EditMode = False Then
                        With flx_Misc_Defalt
                            ' Row 0 shows the broker name and keeps its numeric ID in UserData.
                            ' Row 4 does the same for the account.
                            .Item(0, 1) = Dt.Rows(0)!Broker : .Rows(0).UserData = Val(Dt.Rows(0)!BROKER_ID)
                            PACK_RATE = Val(Dt.Rows(0)!PCK_RATE)
                            _DISC_PERC = Val(Dt.Rows(0)!pdisc)
                            _TDSPercentage = Val(Dt.Rows(0)!TDSPER)
                            _SDays = Val(Dt.Rows(0)!SDAYS)
                            .Item(4, 1) = Dt.Rows(0)!Account : .Rows(4).UserData = Dt.Rows(0)!TrnasID
                        End With
                        If ALLOW_DESPATCH_DETAILS Then flx_Misc.Item(1, 7) = Dt.Rows(0)!cityname
                        SetAccountMiscInfo(Val(txt_Account.Tag))
                    End If
                Else
                    ' When nothing is picked, the typed text stays but the Tag is 0, so later ID
                    ' lookups see no account.
                    txt_Account.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            ' Dt is disposed even when the lister throws.
            Dt.Dispose()
        End Try
    End Sub

    Private Sub txt_MainAc_TextChanged(sender As Object, e As EventArgs) Handles txt_MainAc.TextChanged
        Dim Dt As New DataTable
        Try
            If txt_MainAc.Text.Length = 0 Then
                txt_MainAc.Tag = 0
            ElseIf txt_MainAc.Text.Length = 1 Then
                Dt = (New accountLister.listerfrm).LoadLister(MdiParent, ListerEnum.MainAccount, txt_MainAc.Text, "0", _CompanyID, conn, , Val(txt_Account.Tag))
                If Dt.Rows.Count > 0 Then
                    txt_MainAc.Tag = Dt.Rows(0)!TrnasID : txt_MainAc.Text = Dt.Rows(0)!Account
                    _mnuMasterAcID = Val(txt_MainAc.Tag) : _mnuAccountName = txt_MainAc.Text
                    If EditMode = False Then
                        ' Menu types 901 to 999 are titled as credit notes, and all others as sale
                        ' returns.
                        Select Case _mnuType
                            Case 901 To 999
                                Me.Text = "New Credit Note of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"
                            Case Else
                                Me.Text = "New Sale Retutn Entry of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"
                        End Select
                    Else
                        Select Case _mnuType
                            Case 901 To 999
                                Me.Text = "Sale Credit Note Edit of Voucher [" & txt_VucherNo.Text & "]"
                            Case Else
                                Me.Text = "Sale Return Entry Edit of Voucher [" & txt_VucherNo.Text & "]"
                        End Select
                    End If
                    ' After the main account is picked, focus moves to the account field, whose
                    ' lister is then filtered by this Tag.
                    txt_Account.Focus()
                Else
                    txt_MainAc.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            Dt.Dispose()
        End Try
    End Sub

    Private Sub flx_ItemList_Leave(sender As Object, e As EventArgs) Handles flx_ItemList.Leave
        ' Leaving the item grid hides the item lister.
        ShowItemLister(False)
    End Sub

End Class
