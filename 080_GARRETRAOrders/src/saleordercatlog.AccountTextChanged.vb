' Drives the account pickers on the sale order form: typing the first character into the
' main-account or account box opens the account lister, and the chosen row fills that box's Text
' and its Tag with the account ID. Each lister call passes the other box's Tag. Choosing an
' account then fills other form state from the same row: the rate level combo, the broker and
' party rows of flx_Misc_Defalt, the alias name and address, pack rate, TDS percentage and days.
' In edit mode several of these are only filled while their stored ID is still 0, so values
' already loaded for the voucher are kept. After a main account is chosen, focus moves to the
' account box.
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports GARRETRA.Options
Imports accountLister

Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clearing the box resets the account ID, TDS percentage and days to 0. Only the first typed
    ''' character opens the lister, so typing further characters does nothing here.
    ''' </summary>
    Private Sub txt_Account_TextChanged(sender As Object, e As EventArgs) Handles txt_Account.TextChanged
        Dim d As New DataTable
        Try

            If txt_Account.Text.Length = 0 Then
                txt_Account.Tag = 0
                _TDSPercentage = 0
                _SDays = 0
            ElseIf txt_Account.Text.Length = 1 Then

            d = New listerfrm().LoadLister(Me.MdiParent, listerfrm.ListerEnum.LISTER_ACCOUNT, _
                                                txt_Account.Text, "0", _CompanyID, conn, 0, _
                                                Val(txt_MainAc.Tag), listerfrm.BillEnum.ALL, "", _
                                         listerfrm.BillStatEnum.UNMARK, False, False, "", False, True, False)

                If d.Rows.Count > 0 Then
                    txt_Account.Tag = d.Rows(0).Item("TrnasID")
                    ' Assigning Text raises this handler again; when the name is longer than one
                    ' character, that second call matches neither branch.
                    txt_Account.Text = d.Rows(0).Item("Account")

                    If APP_OPTIONS.CO_ITEM_RATE_LEVEL = "PARTYWISE" Then
                    CMB_RATE_LVL.SelectedIndex = CMB_RATE_LVL.FindStringExact(d.Rows(0).Item("LEVELS"))
                    CMB_RATE_LVL.Enabled = False
                Else
                    ' False converts to 0 here, so the first rate level is selected and the user
                    ' may change it.
                    CMB_RATE_LVL.SelectedIndex = False
                    CMB_RATE_LVL.Enabled = True
                End If

                If EditMode Then
                    ' A nonzero broker ID in row 0 means the loaded voucher already has a broker,
                    ' and it is kept.
                    If Val(flx_Misc_Defalt.Rows(0).UserData) = 0 Then
                        flx_Misc_Defalt(0, 1) = d.Rows(0).Item("Broker") ' BROKER
                        flx_Misc_Defalt.Rows(0).UserData = Val(d.Rows(0).Item("BROKER_ID"))  'BROKER ID
                    End If
                Else
                    flx_Misc_Defalt(0, 1) = d.Rows(0).Item("Broker") ' BROKER
                    flx_Misc_Defalt.Rows(0).UserData = Val(d.Rows(0).Item("BROKER_ID"))  'BROKER ID
                End If

                If txt_VucherNo.ReadOnly = True Then
                    txt_Bill.Focus()
                Else
                    txt_VucherNo.Focus()
                End If


                ' For cash accounts with the alias option set to "1", the alias dialog opens just
                ' below the header group box. It is seeded with the current party name, or the
                ' account name when that is blank. If the dialog returns nothing, the previous
                ' name and address stay.
                If APP_OPTIONS.CO_ALIAS_ON_SCHALN = "1" Then
                    If d.Rows(0).Item("AC_TR_TYPE").ToString.Trim.ToUpper = "CASH" Then
                        Dim aliases As DataTable
                        Dim aliasFrm As xtraalias
                        aliasFrm = New xtraalias()
                        aliases = aliasFrm.xShow(Me.MdiParent, gpBx_Head_1.Top + gpBx_Head_1.Height + 100, IIf(_PARTYNAME.Trim.Length = 0, txt_Account.Text, _PARTYNAME), _PARTYADD)
                        If IsNothing(aliases) = False Then
                            _PARTYNAME = aliases.Rows(0).Item("party")
                            _PARTYADD = aliases.Rows(0).Item("desc")
                        End If
                    Else
                        _PARTYNAME = d.Rows(0).Item("Account")
                        _PARTYADD = d.Rows(0).Item("ACAddress")
                    End If
                Else
                    _PARTYNAME = d.Rows(0).Item("Account")
                    _PARTYADD = d.Rows(0).Item("ACAddress")
                End If

                TXT_ALIAS.Text = _PARTYNAME
                PACK_RATE = Val(d.Rows(0).Item("PCK_RATE"))

                    If EditMode = False Then  'this will be alocated from edit function
                        _TDSPercentage = Val(d.Rows(0).Item("TDSPER"))
                        _SDays = Val(d.Rows(0).Item("SDAYS"))

                        flx_Misc_Defalt(4, 1) = d.Rows(0).Item("Account") '"MISC_PARTY_ACNT"
                        flx_Misc_Defalt.Rows(4).UserData = d.Rows(0).Item("TrnasID") 'MISC_PARTY_ACNT_ACID
                        If ALLOW_DESPATCH_DETAILS = True Then
                            flx_Misc(1, 7) = d.Rows(0).Item("CityName")  '"CITY"
                        End If

                        SetAccountMiscInfo(txt_Account.Tag)
                    Else
                        ' In edit mode, the party row is only filled when no party ID is stored
                        ' yet.
                        If Val(flx_Misc_Defalt.Rows(4).UserData) = 0 Then
                            flx_Misc_Defalt(4, 1) = d.Rows(0).Item("Account") '"MISC_PARTY_ACNT"
                            flx_Misc_Defalt.Rows(4).UserData = d.Rows(0).Item("TrnasID") 'MISC_PARTY_ACNT_ACID
                        End If
                    End If
                Else
                    ' No account was picked, so the ID is cleared but the typed character stays in
                    ' the box.
                    txt_Account.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            d.Dispose() : d = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Works like the account handler, but it sets the main account, its menu fields and the form
    ''' title.
    ''' </summary>
    Private Sub txt_MainAc_TextChanged(sender As Object, e As EventArgs) Handles txt_MainAc.TextChanged
        Dim d As New DataTable
        Try

            If txt_MainAc.Text.Length = 0 Then
                txt_MainAc.Tag = 0
            ElseIf txt_MainAc.Text.Length = 1 Then
                d = New listerfrm().LoadLister(Me.MdiParent, listerfrm.ListerEnum.LISTER_ACCOUNT, _
                                           txt_MainAc.Text, "0", _CompanyID, conn, 0, _
                                           Val(txt_Account.Tag), listerfrm.BillEnum.ALL, "", _
                                     listerfrm.BillStatEnum.UNMARK, False, False, "", False, True, False)

                If d.Rows.Count > 0 Then
                    txt_MainAc.Tag = d.Rows(0).Item("TrnasID")
                    txt_MainAc.Text = d.Rows(0).Item("Account")
                    _mnuMasterAcID = txt_MainAc.Tag
                    _mnuAccountName = txt_MainAc.Text

                    If EditMode = False Then  'this will be alocated from edit function
                        Me.Text = "New Sale Order Entry of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"

                        ' The party row defaults to the main account only while its displayed text
                        ' is empty, so a party already taken from the account box is not
                        ' overwritten.
                        If flx_Misc_Defalt.GetDataDisplay(4, 1).Trim.Length = 0 Then
                            flx_Misc_Defalt(4, 1) = d.Rows(0).Item("Account") '"MISC_PARTY_ACNT"
                            flx_Misc_Defalt.Rows(4).UserData = Val(d.Rows(0).Item("TrnasID")) 'MISC_PARTY_ACNT_ACID
                        End If
                    Else
                        Me.Text = "Sale Order Entry Edit of Voucher [" & txt_VucherNo.Text & "]"
                    End If
                    txt_Account.Focus()

                Else
                    txt_MainAc.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            d.Dispose() : d = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Hides the item lister whenever the item grid loses focus.
    ''' </summary>
    Private Sub flx_ItemList_Leave(sender As Object, e As EventArgs) Handles flx_ItemList.Leave
        ShowItemLister(False)
    End Sub

End Class
