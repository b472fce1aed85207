' Posts a saved purchase bill to the accounts through Services. It first reads the bill's stored
' clearing data, then removes the bill's earlier postings, then posts again according to
' AC_POSTING. The posted amount depends on the mode: no posting, only the add/less difference, the
' net after item-wise VAT rows, the GST total from the totals grid, or ACTUAL_NET_AMOUNT. Piece
' and quantity totals come from the entry grid through two helper functions. Any error is reported
' through Exceptions and makes the function return False, and the wait cursor is always reset.
Imports GARRETRA.Shared
Imports ClsLib.PAYROLL



Imports GARRETRA.Options.Interface
Imports GARRETRA.Users.Manager
Imports GARRETRA.Common
Imports GARRETRA.Listers.Product
Imports GARRETRA.Interfaces
Imports GARRETRA.Constants
Imports GARRETRA.Accounts
Imports GARRETRA.Printing
Imports GARRETRA.Validator.Interface

Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

#Region "GARRETRA Bill Transaction"
    ''' <summary>
    ''' A billclear of "@" means no value was passed, so the stored clearing value is used instead.
    ''' Only the item-wise VAT and GST branches use billclear; the other branches pass the stored
    ''' value directly.
    ''' </summary>
    Private Function SaveGARRETRABillTransactions(ByVal mBillMasterID As Integer, Optional ByVal billclear As String = "@") As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim pno As String
            ' A null, missing or blank cell gives an empty string; otherwise the text is cut to
            ' its first 100 characters.
            If IsDBNull(Me.flx_Misc_Defalt.Item(5, 1)) Or IsNothing(Me.flx_Misc_Defalt.Item(5, 1)) Or Me.flx_Misc_Defalt.Item(5, 1).ToString.Trim.Length = 0 Then
                pno = ""
            Else
                pno = Mid(Me.flx_Misc_Defalt.Item(5, 1).ToString, 1, 100)
            End If
            Dim sasvalues As String()
            ' The ";"-separated result must have at least three parts: part 0 is parsed as a date,
            ' and parts 1 and 2 are passed on. Fewer parts raise an index error, which the Catch
            ' turns into False.
            sasvalues = Services.GetGARRETRAClearingData(mBillMasterID, _CompanyID, conn, _mnuType).Split(";")
            ' The clearing data must be read before this removal, so the stored values can be
            ' carried into the new posting.
            Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PurchaseBill, CStr(mBillMasterID), _mnuType, _CompanyID, 0, 0, Me.conn)
            If billclear = "@" Then billclear = sasvalues(2)
            ' With "NO", the old postings are still removed but nothing new is posted.
            If AC_POSTING = "NO" Then
                SaveGARRETRABillTransactions = True
            ElseIf AC_POSTING = "ONLY-ADDLESS" Then
                ' Posts only NET_AMOUNT - ACTUAL_NET_AMOUNT, with the two account IDs in the
                ' reverse order from the other branches. For example, 1050 - 1000 gives 50, and
                ' the flag argument is True because 50 > 0.
                SaveGARRETRABillTransactions = Services.SaveGARRETRATransaction(CInt(Me.txt_VucherNo.Text), mBillMasterID, Me.txt_Bill.Text, _mnuMasterAcID, CInt(Me.txt_Account.Tag), _CompanyID, _mnuType,
                    Date.Parse(Me.txtmsk_Date.Text), NET_AMOUNT - ACTUAL_NET_AMOUNT, Val(Me.flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), GetTotalPcs, GetTotalQty, 0, pno, sasvalues(2), _UserID, sasvalues(1), Date.Parse(sasvalues(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, IIf(NET_AMOUNT - ACTUAL_NET_AMOUNT > 0, True, False), Me.conn, 0, Me.SINGLE_ACCOUNT_POSTING, 0, False, IIf(Me.SINGLE_ACCOUNT_POSTING, NET_AMOUNT - ACTUAL_NET_AMOUNT, 0), "", "BILL", "", "", "0", Date.MinValue, False, 0)

                ' The result is set to True whatever the save call returned.
                SaveGARRETRABillTransactions = True
            Else
                Dim VatAmt As Double = 0 : Dim BillNet As Double = ACTUAL_NET_AMOUNT
                If ITEMWISE_VAT_POSTING Then
                    ' Only rows with AL_AC_ID > 0 count. ADD and VAT amounts are taken off the net
                    ' and all other kinds are added back. For example, 1000 with a VAT row of 50
                    ' and a LESS row of 20 gives 970.
                    For Each r As DataRow In ITEMWISE_VAT_TABLE.Rows
                        If Val(r("AL_AC_ID")) > 0 Then
                            Dim KIND As String = r("KIND").ToString
                            Select Case KIND.ToUpper
                                Case "ADD", "VAT"
                                    BillNet -= Val(r("VATAMT"))
                                Case Else
                                    BillNet += Val(r("VATAMT"))
                            End Select
                        End If
                    Next
                    SaveGARRETRABillTransactions = Services.SaveGARRETRATransaction(CInt(Me.txt_VucherNo.Text), mBillMasterID, Me.txt_Bill.Text, CInt(Me.txt_Account.Tag), _mnuMasterAcID, _CompanyID, _mnuType,
                   Date.Parse(Me.txtmsk_Date.Text), BillNet, Val(Me.flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), GetTotalPcs, GetTotalQty, 0, pno, billclear, _UserID, sasvalues(1), Date.Parse(sasvalues(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, False, Me.conn, 0, False, 0, False, IIf(Me.SINGLE_ACCOUNT_POSTING, NET_AMOUNT, 0), "", "BILL", "", "", "0", Date.MinValue, False, 0)
                Else
                    If _ITEMWISE_GST = True Then

                        ' Both branches give the same value: the first Amount in the totals grid,
                        ' adjusted by GetPostingAmountForSinglePosting for this bill.
                        If Val(Me.flx_ETotals(0, "Amount")) > NET_AMOUNT Then
                            BillNet = Val(Me.flx_ETotals(0, "Amount"))
                            BillNet = _ComnFunc.GetPostingAmountForSinglePosting(BillNet, mBillMasterID, conn)
                        Else
                            BillNet = Val(Me.flx_ETotals(0, "Amount"))
                            BillNet = _ComnFunc.GetPostingAmountForSinglePosting(BillNet, mBillMasterID, conn)
                        End If
                        SaveGARRETRABillTransactions = Services.SaveGARRETRATransaction(CInt(Me.txt_VucherNo.Text), mBillMasterID, Me.txt_Bill.Text, CInt(Me.txt_Account.Tag), _mnuMasterAcID, _CompanyID, _mnuType,
                Date.Parse(Me.txtmsk_Date.Text), BillNet, Val(Me.flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), GetTotalPcs, GetTotalQty, 0, pno, billclear, _UserID, sasvalues(1), Date.Parse(sasvalues(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, False, Me.conn, 0, False, 0, False, IIf(Me.SINGLE_ACCOUNT_POSTING, NET_AMOUNT, 0), "", "BILL", "", "", "0", Date.MinValue, True, mdDifference)
                    Else
                        SaveGARRETRABillTransactions = Services.SaveGARRETRATransaction(CInt(Me.txt_VucherNo.Text), mBillMasterID, Me.txt_Bill.Text, CInt(Me.txt_Account.Tag), _mnuMasterAcID, _CompanyID, _mnuType,
Date.Parse(Me.txtmsk_Date.Text), ACTUAL_NET_AMOUNT, Val(Me.flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), GetTotalPcs, GetTotalQty, 0, pno, sasvalues(2), _UserID, sasvalues(1), Date.Parse(sasvalues(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, False, Me.conn, 0, False, 0, False, IIf(Me.SINGLE_ACCOUNT_POSTING, NET_AMOUNT, 0), "", "BILL", "", "", "0", Date.MinValue, True, mdDifference)
                    End If
                End If
            End If
        Catch ex As Exception
            ' The message is reported, and the caller sees False.
            SaveGARRETRABillTransactions = False
            Exceptions(ex.Message, "SaveGARRETRABillTransactions")
        Finally
            ' Runs on every path, including the early "NO" case and errors.
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Adds up the "pcs" column, counting only rows whose DESC1 text is not blank. It returns 0 if
    ''' FindColumn does not find the column. For example, rows with 3 and 2 pieces plus a
    ''' blank-description row with 5 give 5.
    ''' </summary>
    Private Function GetTotalPcs() As Double
        Try
            GetTotalPcs = 0
            If FindColumn("pcs") >= 0 Then
                With flx_Entry
                    Dim I As Integer
                    ' Starting at 1 skips row 0 of the grid.
                    For I = 1 To .Rows.Count - 1
                        If .GetDataDisplay(I, "DESC1").Trim.Length > 0 Then
                            GetTotalPcs += Val(.GetDataDisplay(I, "pcs"))
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalPcs")
        End Try
    End Function
    ''' <summary>
    ''' Works like GetTotalPcs but adds up the "qty" column, with the same DESC1 filter and the same
    ''' 0 result when the column is missing.
    ''' </summary>
    Private Function GetTotalQty() As Double
        Try
            GetTotalQty = 0
            If FindColumn("qty") >= 0 Then
                With flx_Entry
                    Dim I As Integer
                    For I = 1 To .Rows.Count - 1
                        If .GetDataDisplay(I, "DESC1").Trim.Length > 0 Then
                            GetTotalQty += Val(.GetDataDisplay(I, "qty"))
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalQty")
        End Try
    End Function

#End Region


End Class
