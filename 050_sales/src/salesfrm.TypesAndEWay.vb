' Supports the sales bill form: grid column-index structures, lookup enumerations and routines
' that post item-wise GST accounts, split a bill across companies, check stock, open the e-way
' bill dialog, validate HSN codes, fill the last transporter, re-save a run of bills and send bill
' messages. Most routines share the current bill id held in txt_Bill.Tag, the open MySQL
' connection conn, and _CompanyID, _mnuType and NET_AMOUNT. AutoUpdateVouchers drives the form's
' own load, add/less check, save and new-bill steps once per bill, under the _AUTO_UPDATE and
' EditMode flags, which it resets in Finally.
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Options
Imports GARRETRA.Users.Manager
Imports GARRETRA.Validator
Imports GARRETRA.Validator.Interface
Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

#Region "Parameters"
#End Region

#Region "Properties"

#End Region
  
    Public Structure flxPurDhara
        Dim srno As Integer
        Dim perc As Integer
        Dim gross As Integer
        Dim less As Integer
        Dim total As Integer
    End Structure
    Public Structure pbillgrd
        Dim SrNo As Integer
        Dim sel As Integer
        Dim voucher As Integer
        Dim billno As Integer
        Dim billdt As Integer
        Dim desg_type As Integer
        Dim party As Integer
        Dim Gross As Integer
        Dim menu As Integer
        Dim billid As Integer
        Dim color As Integer
        Dim accode As Integer
        Dim trsporter As Integer
        Dim desti As Integer
        Dim broker As Integer
        Dim brokerid As Integer
        Dim haste As Integer
        Dim remarks As Integer
        Dim dhara As Integer
        Dim packrate As Integer
        Dim godown As Integer
        Dim caseno As Integer
        Dim noofcases As Integer
        Dim order As Integer
        Dim lrno As Integer
        Dim delvacname As Integer
        Dim delvacid As Integer
        Dim party_ch As Integer
    End Structure
    ''' <summary>
    ''' Each field holds a column index in the add/less grid; CheckAddLessEntry reads PostInAC and
    ''' ACTransID through the flxALCols instance to address cells by index.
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
        Dim recpay_id As Integer
        Dim rg_id As Integer
    End Structure

#Region "Enumerations"
    Private Enum EnumEPTStyle
        ''' <summary>
        ''' Design Sublist EPT designing Format
        ''' </summary>
        ''' <remarks></remarks>
        Normal = 0
        DesignSubList = 1

        ''' <summary>
        ''' Machine no sublist EPT designing format
        ''' </summary>
        ''' <remarks></remarks>
        MachineNoSubList = 2
    End Enum

    Private Enum EumRefresh
        ''' <summary>
        ''' Refresh All lister
        ''' </summary>
        ''' <remarks></remarks>
        All = 0

        ''' <summary>
        ''' Refresh EntryType
        ''' </summary>
        ''' <remarks></remarks>
        EntryType = 1

        ''' <summary>
        ''' Refresh Item list
        ''' </summary>
        ''' <remarks></remarks>
        ItemList = 2

        ''' <summary>
        ''' New Broker
        ''' </summary>
        ''' <remarks></remarks>
        Broker = 3

        ''' <summary>
        ''' New Transporter
        ''' </summary>
        ''' <remarks></remarks>
        Transporter = 4

        ''' <summary>
        ''' New Haste
        ''' </summary>
        ''' <remarks></remarks>
        Haste = 5
    End Enum
    ''' <summary>
    ''' Name has no explicit value, so it takes 2, one more than HTML.
    ''' </summary>
    Public Enum ColorType
        ''' <summary>
        ''' Get a color from the known color list
        ''' </summary>
        ''' <remarks></remarks>
        KnownColor = 0

        ''' <summary>
        ''' Get a color from the html color style representation
        ''' </summary>
        ''' <remarks></remarks>
        HTML = 1

        ''' <summary>
        ''' Parse a color by its name from string.
        ''' </summary>
        ''' <remarks></remarks>
        Name
    End Enum
#End Region

    ''' <summary>
    ''' Posts one account transaction per item-wise GST row, taking the account, amount, add/less
    ''' id, rate and base amount from the row and the rest from the form. An exception ends the
    ''' loop, so rows after the failing one are not posted while earlier ones stay posted; the error
    ''' is reported through Exceptions with this method's name.
    ''' </summary>
    Private Sub SaveGSTItemwiseAccounts(d As DataTable, billid As Integer)
        Try
            For Each r As DataRow In d.Rows
                ' Only positive rates post; a row with rateamount 0 produces no entry.
                If Val(r("rateamount")) > 0 Then
                    ' SINGLE_ACCOUNT_POSTING is passed both as a flag and as 1 or 0 through IIf.
                    ' Date.Parse on the masked date box throws on a malformed date, which lands in
                    ' the Catch.
                    Services.SaveGARRETRATransaction(txt_VucherNo.Text, billid, txt_Bill.Text, txt_Account.Tag, r("actransid"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), r("amount"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0.0, 0.0, "", "0", _UserID, "", Date.Parse("26/05/1979"), "0", r("altransid"), r("rateamount"), r("onamount"), _BrokerCode, _EPTemplateID, _AcYear, True, conn, Nothing, SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "ITEM", "", _GODWN, "0", Date.MinValue, False, 0)
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SaveGSTItemwiseAccounts")
        End Try
    End Sub

    Private Sub BTN_BILL_ARNGE_Click(sender As Object, e As EventArgs) Handles BTN_BILL_ARNGE.Click

        If Not _ComnFunc.CheckAutoGeneratedInvoice(Val(txt_Bill.Tag), conn) Then
            If Not _ComnFunc.IsBillAutoGenerated(Val(txt_Bill.Tag), conn) Then
                If _ComnFunc.SlipBillDataToCompanies(Val(txt_Bill.Tag), conn) Then
                    MessageBox.Show("Invoice(s) generated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ShowCopy(False)
                End If
            Else
                MessageBox.Show("Invoice(s) already generated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show("Auto generated Invoice.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Scans data rows from 1 and returns True at the first row with a nonzero ccd value; no such
    ''' row, or any exception, yields False.
    ''' </summary>
    Private Function EnableGenerateInv() As Boolean
        EnableGenerateInv = False
        Try
            With Me.flx_Entry
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, "ccd")) <> 0 Then
                        EnableGenerateInv = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            EnableGenerateInv = False
            Exceptions(ex.Message, "EnableGenerateInv")
        End Try
    End Function

    ''' <summary>
    ''' Reads pcs and itemcode before the Try, so a bad cell value throws to the caller rather than
    ''' to Exceptions.
    ''' </summary>
    Private Function GetStock(ByVal irow As Integer) As Integer
        Dim _sql As String = ""
        Dim dtab As New DataTable
        Dim _stock As Integer = 0
        Dim _pcs As Integer = flx_Entry.Item(irow, "pcs")
        Dim _itemcode As Integer = flx_Entry.Item(irow, "itemcode")
        Try

            ' Balance is purchased minus sold pieces for the item in this company, leaving out
            ' menu types 200001 to 200099; grouping by itemcode gives at most one row, and a null
            ' sum becomes 0 through ifnull.
            _sql = "select ifnull(sum(ppcs)-sum(spcs),0) as bal from btrans where (itemcode=" & _itemcode & ") and (COMPANYID=" & _CompanyID & ") and (menu_type not between 200001 and 200099) group by itemcode;"

            dtab = _ComnFunc.GetData(_sql, conn, False)
            ' No rows leaves the stock at 0. Example: ppcs 100 and spcs 70 give 30; entering 40
            ' pieces shows the warning, and 30 is still returned.
            If dtab.Rows.Count > 0 Then
                _stock = dtab.Rows(0).Item("bal")
            End If
            ' Only warns; the entry is not blocked and the caller receives the stock figure either
            ' way.
            If _pcs > _stock Then
                MessageBox.Show("There is no stock." & vbCrLf & "Current Stock: " & CStr(_stock), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetStock")
        Finally
            If Not IsNothing(dtab) Then dtab.Dispose()
        End Try
        Return _stock
    End Function
    Private Sub BTN_EWAY_Click(sender As Object, e As EventArgs) Handles BTN_EWAY.Click
        ' Val of an empty or non-numeric Tag gives 0, which SetEWay treats as no bill.
        Dim myid As Integer = Val(txt_Bill.Tag)
        SetEWay(myid)
    End Sub
    Private Sub SetEWay(ByVal billid As Integer)
        Dim issaleOK As Boolean = False
        Try
            ' _ewaygen "1" always allows the dialog and "2" only when NET_AMOUNT exceeds 50000, so
            ' exactly 50000 is refused; any other value never opens it.
            Select Case _ewaygen
                Case "1"
                    issaleOK = True
                Case "2"
                    If NET_AMOUNT > 50000 Then issaleOK = True
            End Select
            If issaleOK Then
                ' A bill must already be saved, with an id above 0, before its e-way details can
                ' be opened.
                If billid > 0 Then
                    Me.Cursor = Cursors.WaitCursor
                    Dim ewayfrm As New GARRETRA.Common.xtraEwayDetails(conn)
                    ewayfrm.xShow(Me.MdiParent, billid, _CompanyID, EditMode)
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("[SetEWay]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' A row needs an HSN code only when its item code is above 0; blank rows are ignored.
    ''' </summary>
    Private Function CheckHSNCodes() As Boolean
        Dim _isok As Boolean = False
        With Me.flx_Entry
            If _ComnFunc.IsGridColumnExist(flx_Entry, "HSNCODE") Then
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, "ITEMCODE")) > 0 Then
                        If .GetDataDisplay(i, "HSNCODE").Trim.Length <= 0 Then
                            _isok = False
                            MessageBox.Show("HSN Code not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.flx_Entry.Select()
                            Me.flx_Entry.Focus()
                            Me.flx_Entry.Row = i
                            Me.flx_Entry.Col = Me.flx_Entry.Cols("HSNCODE").Index
                            ' Exit Function returns the function's own unassigned value, False,
                            ' not _isok, after placing the cursor on the offending HSN cell.
                            Exit Function
                        End If
                    End If
                Next
                _isok = True
            Else
                ' A template without the HSNCODE column only informs the user and returns True, so
                ' validation passes.
                MessageBox.Show("HSN Code Column not found in the EPT.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                _isok = True
            End If
        End With
        Return _isok
    End Function
    ''' <summary>
    ''' Fills the transporter cell flx_Misc(0, 7) from the party's latest bill of this menu type,
    ''' taken as the highest voucherno.
    ''' </summary>
    Private Sub GetLastBillDetails(ByVal partyid As Integer, mastertransport As String)
        Dim _sql As String = ""
        Dim dtab As New DataTable
        Try
            _sql = "select ifnull(transportermaster.trnsname,space(1)) as transport from billmaster left join transportermaster on (transportermaster.trnasid=billmaster.tranportrcode) where (billmaster.actrnasid = " & partyid & ") and (billmaster.menutype=" & _mnuType & ") order by billmaster.voucherno desc;"
            dtab = _ComnFunc.GetData(_sql, conn, False)
            If dtab.Rows.Count > 0 Then
                ' A last bill with no transporter yields a single space from the left join and
                ' space(1), not mastertransport.
                flx_Misc.Item(0, 7) = dtab.Rows(0).Item("transport")
            Else
                ' The master transporter is used only when the party has no bill of this menu
                ' type.
                flx_Misc.Item(0, 7) = mastertransport
            End If
        Catch ex As Exception
            MessageBox.Show("[GetLastBillDetails]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dtab) Then dtab.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Re-saves bills one by one after confirmation, with No as the default button. With a current
    ''' bill id, only bills whose trnasid is at least that id are taken, while the order is by
    ''' voucherno; with id 0 every bill of the menu type and company is taken.
    ''' </summary>
    Private Function AutoUpdateVouchers() As Boolean
        AutoUpdateVouchers = False
        Dim sql As String = ""
        Dim dtab As New DataTable
        Dim _bid As Integer = Val(txt_Bill.Tag)
        Try
            If MessageBox.Show("Are you sure you want to start auto update?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If _bid <> 0 Then
                    sql = "select trnasid,voucherno from billmaster where (menutype=" & _mnuType & ") and (coid=" & _CompanyID & ") and (trnasid>=" & _bid & ") order by voucherno;"
                Else
                    sql = "select trnasid,voucherno from billmaster where (menutype=" & _mnuType & ") and (coid=" & _CompanyID & ") order by voucherno;"
                End If
                dtab = _ComnFunc.GetData(sql, conn, False)
                If dtab.Rows.Count > 0 Then
                    _AUTO_UPDATE = True
                    ' Per bill: set EditMode and the bill id, load it, clear unusable add/less
                    ' postings, trigger the save button, then reset to a new bill. DoEvents lets
                    ' queued UI messages run between these steps.
                    For Each r As DataRow In dtab.Rows
                        EditMode = True
                        txt_Bill.Tag = r("trnasid")
                        PrepareToLoadBill()
                        Application.DoEvents()
                        CheckAddLessEntry()
                        btn_Save.PerformClick()
                        Application.DoEvents()
                        PrepareToNewBill(REPEAT_PARTY_ACCOUNT, True)
                        ' _AUTO_UPD_BREAK is read only after a bill finishes, so a break request
                        ' stops the run after the current bill.
                        If _AUTO_UPD_BREAK Then
                            Exit For
                        End If
                    Next
                Else
                    MessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "AutoUpdateVouchers")
        Finally
            If Not IsNothing(dtab) Then dtab.Dispose()
            ' Runs even on error, so the form leaves auto-update and edit mode whichever way the
            ' loop ends.
            _AUTO_UPDATE = False
            EditMode = False
        End Try
    End Function
    ''' <summary>
    ''' Unticks PostInAC on add/less rows whose account id is 0 or blank, so only rows with an
    ''' account stay marked for posting.
    ''' </summary>
    Private Sub CheckAddLessEntry()
        Try
            With Me.flx_AddLess
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, Me.flxALCols.PostInAC) = CheckEnum.Checked Then
                        If Val(.GetDataDisplay(i, Me.flxALCols.ACTransID)) = 0 Then
                            .SetCellCheck(i, Me.flxALCols.PostInAC, CheckEnum.Unchecked)
                        End If
                    End If
                Next
                Application.DoEvents()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckAddLessEntry")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the e-data dialog for the current bill with its id, number, company, user and menu
    ''' type.
    ''' </summary>
    Private Sub btnEData_Click(sender As Object, e As EventArgs) Handles btnEData.Click
        Dim efrmret As New GARRETRA.Common.XtraEData
        efrmret.XShow(Me.MdiParent, txt_Bill.Tag, txt_Bill.Text, _CompanyID, _UserID, _mnuType, conn)
    End Sub
    ''' <summary>
    ''' Sends a bill notification for the current bill whether or not whatsAppEnabled is set;
    ''' SendWhatsApp instead checks that flag and passes PAYMENT_SUPPLIER with False as the last
    ''' argument.
    ''' </summary>
    Private Sub btnWhatApp_Click(sender As Object, e As EventArgs) Handles btnWhatApp.Click
        Dim whatsapp As New GARRETRA.Messaging.WhatsAppDirect
        whatsapp.Send(MdiParent, txt_Bill.Tag, NET_AMOUNT, txt_Bill.Text, _mnuType,
                      txt_Account.Text, txt_Account.Tag, _CompanyID, GARRETRA.Common.Enumerations.PRINTMODEL.INVOICE, conn, True, GARRETRA.Common.Enumerations.MessageOption.BILL_NOTIFY, True)
        whatsapp = Nothing
    End Sub
    ''' <summary>
    ''' The bill id comes from the caller, while the amount, bill number and party are still read
    ''' from the form's current fields.
    ''' </summary>
    Private Sub SendWhatsApp(ByVal billid As Integer)

        If whatsAppEnabled Then

            Dim whatsapp As New GARRETRA.Messaging.WhatsAppDirect
            whatsapp.Send(MdiParent, billid, NET_AMOUNT, txt_Bill.Text, _mnuType,
                          txt_Account.Text, txt_Account.Tag, _CompanyID, GARRETRA.Common.Enumerations.PRINTMODEL.INVOICE, conn, True, GARRETRA.Common.Enumerations.MessageOption.PAYMENT_SUPPLIER, False)
            whatsapp = Nothing
        End If
    End Sub

End Class
