' Routines of the receipt slip that the part did not ship. ReceiptAdvFrm is the twin of
' PaymentAdvfrm (101); these are the routines PaymentAdvfrm.GridsAndRefreshData.vb writes for it, with the
' receipt's sale bills, plus the balances shown and the form's reset for a new slip.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class ReceiptAdvFrm

    ''' <summary>What RefreshData reloads.</summary>
    Private Enum EumRefresh
        All = 1
        BillList = 2
        EntryTypes = 3
        AccountList = 4
    End Enum

    ''' <summary>
    ''' Reloads the account lister (name, id), the entry types (SELECT BILL, PAYMENT and the
    ''' add/less descriptions into _DSt_EntryTypes and the type combo) and the pending sale
    ''' bills of the party in txt_Source (into _DSt_Bills_OtherInfo and the bill list).
    ''' </summary>
    Private Function RefreshData(ByVal What As EumRefresh) As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            If What = EumRefresh.All OrElse What = EumRefresh.AccountList Then
                Dim dt As DataTable = Services.ExecuteQuery("SELECT AcName, TrnasID FROM accountmaster ORDER BY AcName;", conn).Tables(0)
                With flx_AccList
                    .Redraw = False
                    .Rows.Count = 0
                    For Each r As DataRow In dt.Rows
                        .AddItem(r("AcName").ToString & vbTab & r("TrnasID").ToString)
                    Next
                    .Redraw = True
                End With
            End If
            If What = EumRefresh.All OrElse What = EumRefresh.EntryTypes Then
                _DSt_EntryTypes = New DataSet
                Using da As New MySqlDataAdapter("SELECT TrnasID, ALDescptn, ALRemark, RateAmount, ALFormula, ALBehavior, ALOutput, AcTrnasID FROM addless_master ORDER BY ALDescptn;", conn)
                    da.Fill(_DSt_EntryTypes)
                End Using
                cmb_grd_EtryType.Items.Clear()
                cmb_grd_EtryType.Items.Add(New ItemData3("SELECT BILL", 0))
                cmb_grd_EtryType.Items.Add(New ItemData3("PAYMENT", -1))
                For Each r As DataRow In _DSt_EntryTypes.Tables(0).Rows
                    cmb_grd_EtryType.Items.Add(New ItemData3(r("ALDescptn").ToString, CInt(r("TrnasID"))))
                Next
                cmb_grd_EtryType.DisplayMember = "Name"
            End If
            If What = EumRefresh.All OrElse What = EumRefresh.BillList Then
                _DSt_Bills_OtherInfo = New DataSet
                Using da As New MySqlDataAdapter("SELECT billmaster.TrnasID, billmaster.Bill, DATE_FORMAT(billmaster.BillDate,'%d/%m/%Y') AS BillDate, " & _
                                                 "billmaster.NetAmount, IFNULL(broker.AcName,'') AS BrokerName, billmaster.TOT_PCS AS TotalPcs, " & _
                                                 "billmaster.TOT_QTY AS TotalQty, billmaster.OTHERS AS TDSAmount, billmaster.PayDays, billmaster.Remarks " & _
                                                 "FROM billmaster LEFT JOIN accountmaster broker ON (broker.TrnasID = billmaster.BrokerCode) " & _
                                                 "WHERE (billmaster.AcTrnasID = @party) AND (billmaster.CoID = @coid) AND (billmaster.Upd = '0') " & _
                                                 "AND (billmaster.MenuType BETWEEN 200 AND 299) " & _
                                                 "ORDER BY billmaster.BillDate, billmaster.Bill;", conn)
                    da.SelectCommand.Parameters.AddWithValue("@party", CInt(Val("" & txt_Source.Tag)))
                    da.SelectCommand.Parameters.AddWithValue("@coid", _CompanyID)
                    da.Fill(_DSt_Bills_OtherInfo)
                End Using
                GetPartyBills()
                _BillListLoaded = True
            End If
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshData")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Cheque rows (TypeID -1) are numbered on from the first one: each later cheque row gets
    ''' the number after the one above it, when the first has a number. mFirstTranId returns the
    ''' first cheque row (0 when there is none). False when the numbering failed.
    ''' </summary>
    Private Function IncrementChequeNo(Optional ByRef mFirstTranId As Integer = 0) As Boolean
        Dim lastNo As Long = 0
        mFirstTranId = 0
        Try
            With flx_Entry
                For i As Integer = 1 To .Rows.Count - 1
                    If Val("" & .Item(i, entryCols.TypeID)) = -1 Then
                        If mFirstTranId = 0 Then
                            mFirstTranId = i
                            lastNo = CLng(Val("" & .Item(i, entryCols.BillOrCheqno)))
                        ElseIf lastNo > 0 Then
                            lastNo += 1
                            .Item(i, entryCols.BillOrCheqno) = lastNo.ToString
                        End If
                    End If
                Next
            End With
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "IncrementChequeNo")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Sets the paid flag (upd) of a bill of the company; with SetAmount its paid amount is set
    ''' to Amount as well (a removed slip leaves its bills unpaid).
    ''' </summary>
    Private Sub UpdateBillMaster_upd(ByVal BillID As Object, ByVal Bill As Object, ByVal CompanyID As Integer, ByVal Upd As Char, ByVal SetAmount As Boolean, ByVal Amount As Double)
        Try
            Dim sql As String = "UPDATE billmaster SET Upd=@upd" & If(SetAmount, ", RecPayAmount=@amt", "") & " WHERE (TrnasID=@id) AND (CoID=@coid);"
            Using cmd As New MySqlCommand(sql, conn)
                cmd.Parameters.AddWithValue("@upd", Upd.ToString)
                cmd.Parameters.AddWithValue("@amt", Amount)
                cmd.Parameters.AddWithValue("@id", CInt(Val("" & BillID)))
                cmd.Parameters.AddWithValue("@coid", CompanyID)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateBillMaster_upd")
        End Try
    End Sub


    ''' <summary>
    ''' Shows the party's ledger balance (debits less credits in this company) and, with
    ''' WithMainAccount, the receiving account's balance.
    ''' </summary>
    Private Sub ShowCurrentBalances(ByVal PartyID As Integer, ByVal WithMainAccount As Boolean)
        Try
            lbl_txt_Prty_Bal.Text = Format(GetAccountBalance(PartyID), "#0.00")
            If WithMainAccount Then lbl_txt_C_Bal.Text = Format(GetAccountBalance(CInt(Val("" & txt_Destination.Tag))), "#0.00")
        Catch ex As Exception
            Exceptions(ex.Message, "ShowCurrentBalances")
        End Try
    End Sub


    ''' <summary>The digits of the slip number ("RS-12A5" gives 125, none gives 0).</summary>
    Private Shared Function NumeralOf(ByVal Text As String) As Integer
        Dim digits As String = "0"
        For Each c As Char In If(Text, "").Trim
            If Char.IsDigit(c) Then digits &= c
        Next
        Return Integer.Parse(digits)
    End Function

    ''' <summary>Clears the form for the next receipt slip with new voucher and slip numbers.</summary>
    Private Sub PrepareForNewEntry()
        Try
            txt_Source.Tag = 0
            txt_Source.Clear()
            flx_Entry.Rows.Count = 1
            flx_BillDetails.Rows.Count = 1
            flx_OldBills.Rows.Count = 0
            RefreshData(EumRefresh.All)
            lbl_txt_Prty_Bal.Text = "0.00"
            AutoGenerations()
            txt_Source.Focus()
            flx_Entry.Rows.Add()
            flx_Entry.Item(1, flxEcols.Type) = "RECEIPT"
            flx_Entry.Item(1, flxEcols.SrNo) = "001"
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareForNewEntry")
        End Try
    End Sub

End Class
