' Posts a sales bill's item-wise add/less rows to the accounts, lets the user drag the order-list
' panel around the form, and sets up the panel that lists inward items or purchase bills and
' challans for taka entry. Posting reads ITEMWISE_VAT_TABLE and sends each row flagged for posting
' to Services.SaveGARRETRATransaction, along with the voucher, account, date and broker taken from
' the form. It then folds the per-row results into one Boolean. The three mouse handlers share
' _mousedown and _mousepos, so a drag works only in the order down, move, up. ShowTakaEntry
' switches on EPT_NATURE and fills the lister grids through GetInwardItemData or GetPurchaseBills.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports GARRETRA.Common.CommonFunctions
Imports System.Math
Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    'IS POSTING IS DONE IN BOGBOOK OR NOT

    ''' <summary>
    ''' It is used to  save  into the tables for garretra.
    ''' </summary>
    ''' <returns>False if exceptions and true when everything is OK.</returns>
    ''' <remarks></remarks>
    Private Function SaveGARRETRAItemwise_AL(ByVal mBillMasterID As Integer) As Boolean
        ' Starts True so a bill with no rows to post succeeds. Each posting call overwrites it, and
        ' any posted row that fails makes the result False.
        SaveGARRETRAItemwise_AL = True
        Dim mPostFailed As Boolean = False
        Try
            ' When account posting is switched off, the bill counts as saved; the Finally block
            ' still runs and restores the cursor.
            If AC_POSTING = "NO" Then Return True
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                For Each R As DataRow In ITEMWISE_VAT_TABLE.Rows
                    ' Only rows whose POST column is the text "1" are sent; every other row is
                    ' skipped and leaves the result unchanged.
                    If R("POST").ToString = "1" Then
                        ' The kinds listed below pass True in the argument after _AcYear, and
                        ' every other kind passes False; apart from that and the CAL_BILL_AMT
                        ' choice, the four calls are the same.
                        Select Case R("KIND").ToString.ToUpper
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", _
                                 "STAX", "INTEREST", "IGST", "SGST", "CGST", "GCESS", "TCS"
                                ' With CAL_BILL_AMT "0", the argument after SINGLE_ACCOUNT_POSTING
                                ' is 0; in the Else branch it is 1 only when
                                ' SINGLE_ACCOUNT_POSTING is True. For example, a VAT row with
                                ' CAL_BILL_AMT "1" under single-account posting sends True and 1.
                                If R("CAL_BILL_AMT") = "0" Then
                                    SaveGARRETRAItemwise_AL = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                            R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, SINGLE_ACCOUNT_POSTING, 0, _
                                                            False, 0, "", "ITEM", "", _GODWN, "0", Date.MinValue, False, 0)

                                Else
                                    SaveGARRETRAItemwise_AL = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                            R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING = True, 1, 0), _
                                                            False, 0, "", "ITEM", "", _GODWN, "0", Date.MinValue, False, 0)
                                End If

                            Case Else
                                If R("CAL_BILL_AMT") = "0" Then
                                    SaveGARRETRAItemwise_AL = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                           R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, SINGLE_ACCOUNT_POSTING, 0, _
                                                           False, 0, "", "ITEM", "", _GODWN, "0", Date.MinValue, False, 0)

                                Else
                                    SaveGARRETRAItemwise_AL = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                           R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING = True, 1, 0), _
                                                           False, 0, "", "ITEM", "", _GODWN, "0", Date.MinValue, False, 0)
                                End If
                        End Select
                        ' Each call overwrites the function's value, so this flag is needed: if
                        ' row one fails and row two succeeds, the value would read True again, and
                        ' the failure is latched here instead.
                        If Not SaveGARRETRAItemwise_AL Then mPostFailed = True
                    End If
                Next
                If mPostFailed Then SaveGARRETRAItemwise_AL = False
            End With
        Catch ex As Exception
            ' An exception, such as a date in txtmsk_Date that Date.Parse rejects or a non-numeric
            ' account tag, stops the loop at that row, and the save reports False.
            SaveGARRETRAItemwise_AL = False
            Exceptions(ex.Message, "SaveGARRETRAItemwise_AL")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub pnl_odr_lst_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_odr_lst.MouseDown

        _mousedown = True
        ' Keeps the grab point in panel coordinates so MouseMove can hold that same point under
        ' the cursor.
        _mousepos = New Point(e.X, e.Y)

    End Sub

    Private Sub pnl_odr_lst_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_odr_lst.MouseMove

        If _mousedown Then
            ' Subtracting the grab point gives where the panel's corner should be, in the panel's
            ' own coordinates; going through screen coordinates turns that into form coordinates.
            ' Example: grabbed at (10,5) and the mouse now at (15,5) gives (5,0), so the panel
            ' moves 5 pixels right.
            pnl_odr_lst.Location = Me.PointToClient(pnl_odr_lst.PointToScreen(New Point(e.X - _mousepos.X, e.Y - _mousepos.Y)))
        End If

    End Sub


    Private Sub pnl_odr_lst_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_odr_lst.MouseUp

        ' Without this reset, later mouse moves over the panel would keep dragging it.
        _mousedown = False

    End Sub

    ''' <summary>
    ''' With pShow False it hides the panel and re-enables both context menus. With pShow True it
    ''' prepares the lister for the form's EPT_NATURE and leaves the screen as it was for natures it
    ''' does not handle. pRow is not read here.
    ''' </summary>
    Private Sub ShowTakaEntry(ByVal pShow As Boolean, Optional ByVal pQuality As String = "", Optional ByVal pRow As Integer = 0, Optional ByVal pItemcode As Integer = 0, Optional ByVal Challan As String = "")
        lbl_msg.Text = ""
        If pShow Then
            ' Option "1" means item search: only BPBILL is handled, and it shows the inward items
            ' of pItemcode in flx_taka_Entry, moved up into flx_purbills' place.
            If APP_OPTIONS.CO_SALE_PBILL_LST_ITEM_SRCH = "1" Then

                txt_search.Visible = False

                Select Case EPT_NATURE.ToUpper
                    Case "DEFAULT"
                        Exit Sub
                    Case "BPBILL"
                        Me.Label1.Text = "Inward Lister of Product " & pQuality
                        ' Both context menus stay disabled while the lister is up; only the pShow
                        ' False branch re-enables them.
                        cntxtAddLessmnu.Enabled = False
                        cntxtMnuSrp.Enabled = False
                        lbl_taka.Text = EPT_NATURE & " [From " & DATA_GETTING_TABLE & " to " & DATA_SAVING_TABLE & "]"
                        flx_purbills.Visible = False
                        flx_taka_Entry.Top = flx_purbills.Top
                        GetInwardItemData(pItemcode)

                End Select
            Else
                txt_search.Clear()
                Select Case EPT_NATURE.ToUpper
                    Case "DEFAULT"
                        Exit Sub
                    Case "BPBILL", "BEMBOUT"
                        Me.Label1.Text = "Search Voucher:"
                        cntxtAddLessmnu.Enabled = False
                        cntxtMnuSrp.Enabled = False
                        lbl_taka.Text = EPT_NATURE & " [From " & DATA_GETTING_TABLE & " to " & DATA_SAVING_TABLE & "]"
                        ' Setting Rows.Count to 1 drops the data rows and keeps only the first row
                        ' before the grid is refilled.
                        flx_purbills.Rows.Count = 1
                        flx_taka_Entry.Rows.Count = 1
                        GetPurchaseBills(Challan, "", 0, 0)
                    Case "BSCHALLAN"
                        Me.Label1.Text = "Search Challan:"
                        cntxtAddLessmnu.Enabled = False
                        cntxtMnuSrp.Enabled = False
                        lbl_taka.Text = EPT_NATURE & " [From " & DATA_GETTING_TABLE & " to " & DATA_SAVING_TABLE & "]"
                        flx_purbills.Rows.Count = 1
                        flx_taka_Entry.Rows.Count = 1
                        ' Companies whose nature begins with AGE first pick query text and a
                        ' sub-broker from the xtrachalndt dialog; other companies filter challans
                        ' by the chosen account.
                        If Mid(_CoNature, 1, 3).ToUpper = "AGE" Then
                            Dim dataconsor As New DataTable
                            Dim sqtext As String = ""
                            Dim brok As String = ""
                            Dim brokid As Integer = 0
                            Dim xtrachal As New xtrachalndt(conn)
                            dataconsor = xtrachal.XShow(MdiParent, _CompanyID)
                            If Not IsNothing(dataconsor) Then
                                ' Only the first returned row is read, so a table that is not
                                ' Nothing must hold at least one row.
                                sqtext = dataconsor.Rows(0)("qry")
                                brok = dataconsor.Rows(0)("subbroker")
                                brokid = dataconsor.Rows(0)("subbrokerid")
                                dataconsor.Dispose()
                                GetPurchaseBills(Challan, sqtext, 0, brokid)
                                ' A sub-broker id above 0 replaces the bill's account and misc row
                                ' 4 with that broker, and clears misc row 0 with UserData 0; an id
                                ' of 0 leaves them untouched.
                                If brokid > 0 Then
                                    txt_Account.Tag = brokid
                                    txt_Account.Text = brok
                                    flx_Misc_Defalt(0, 1) = ""
                                    flx_Misc_Defalt.Rows(0).UserData = 0
                                    flx_Misc_Defalt(4, 1) = brok
                                    flx_Misc_Defalt.Rows(4).UserData = brokid
                                End If
                            Else
                                dataconsor = Nothing
                            End If

                        Else
                            ' Val turns a non-numeric tag into 0, which is then passed as the
                            ' account id.
                            GetPurchaseBills(Challan, "", CInt(Val(txt_Account.Tag)), 0)
                        End If
                    Case Else
                        Exit Sub
                End Select
            End If
        Else
            ' pShow is False here, so this line hides the panel.
            pnl_odr_lst.Visible = pShow
            cntxtAddLessmnu.Enabled = True
            cntxtMnuSrp.Enabled = True
        End If
    End Sub
End Class
