' Pops up a read-only grid showing up to ten earlier bill lines for one item, so the user can look
' at past prices. A caller passes the party, item, company, menu types and current bill to xShow.
' xShow stores them, builds the grid with InitializeGrd, and fills it with GetItemData. The form
' only opens as a modal dialog when at least one row came back. Otherwise it shows a message and
' is disposed through CloseMe, which also runs on every FormClosing.
Imports GARRETRA.SAControls
Imports GARRETRA.SAConstants
Public Class xtraProRates
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _Servives As RaldaDor.Services.Fetch

    Private _COID As Integer
    Private _PARTYID As Integer
    ''' <summary>
    ''' Holds grid column indices rather than data; InitializeGrd sets them to 0 through 7 to match
    ''' the eight grid columns.
    ''' </summary>
    Public Structure fcol
        Dim srno As Integer
        Dim bdt As Integer
        Dim bno As Integer
        Dim party As Integer
        Dim pcs As Integer
        Dim qty As Integer
        Dim rate As Integer
        Dim amt As Integer
    End Structure
    Private _fcol As fcol
    Private _billid As Integer
    Private _menutype As String

    ''' <summary>
    ''' Only the connection's database name reaches the Fetch service; the connection object itself
    ''' is not stored here.
    ''' </summary>
    Public Sub New(ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Servives = New RaldaDor.Services.Fetch(mysqlConn.Database)

    End Sub
    ''' <summary>
    ''' Fields must be set before InitializeGrd and GetItemData run, because the query reads them. A
    ''' pAcid of 0 means no party filter. pmenutype is pasted straight into an SQL IN (...) clause,
    ''' so it must already be valid list syntax.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal pAcid As Integer, ByVal pItem As String, ByVal pItemCode As Integer, ByVal pCompanyID As Integer, pmenutype As String, pbillid As Integer)
        Me.Text = "Product Data"
        TXT_PRODUCT.Text = pItem
        TXT_PRODUCT.Tag = pItemCode
        _PARTYID = pAcid
        _COID = pCompanyID
        _menutype = pmenutype
        _billid = pbillid
        Call InitializeGrd()
        ' ShowDialog is reached only when GetItemData returns True, meaning at least one row was
        ' loaded without error.
        If GetItemData() = True Then
            Me.ShowDialog(parant)
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("There is no previous entries.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseMe()
        End If
    End Sub
    Private Sub InitializeGrd()
        Dim lWid As Integer = 0
        Try
            ' These indices must stay in 0..7, because Cols.Count is set to 8 just below.
            With _fcol
                .srno = 0
                .bdt = 1
                .bno = 2
                .party = 3
                .pcs = 4
                .qty = 5
                .rate = 6
                .amt = 7
            End With
            With FLX
                .AllowEditing = False
                ' Starts with just the fixed header row; GetItemData later grows the row count to
                ' the number of data rows plus one.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 8
                .Cols.Fixed = 1

                .Cols(_fcol.srno).Caption = "SRNO"
                .Cols(_fcol.bdt).Caption = "DATE"
                .Cols(_fcol.bno).Caption = "BILL"
                .Cols(_fcol.party).Caption = "PARTY"
                .Cols(_fcol.pcs).Caption = "PCS"
                .Cols(_fcol.qty).Caption = "QTY"
                .Cols(_fcol.rate).Caption = "RATE"
                .Cols(_fcol.amt).Caption = "AMOUNT"

                .Cols(_fcol.srno).Width = 45
                .Cols(_fcol.bdt).Width = 75
                .Cols(_fcol.bno).Width = 75
                ' Party width starts at 0 and is recomputed below to fill whatever space the other
                ' columns leave.
                .Cols(_fcol.party).Width = 0
                .Cols(_fcol.pcs).Width = 80
                .Cols(_fcol.pcs).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Cols(_fcol.qty).Width = 90
                .Cols(_fcol.qty).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Cols(_fcol.rate).Width = 90
                .Cols(_fcol.rate).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Cols(_fcol.rate).StyleNew.ForeColor = Color.Red
                .Cols(_fcol.amt).Width = 100
                .Cols(_fcol.amt).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

                ' Adds up all fixed widths except party: 45+75+75+80+90+90+100 = 555. A grid 800
                ' wide then gives party 800-555-20 = 225.
                For ii As Integer = 0 To .Cols.Count - 1
                    If ii = _fcol.party Then Continue For
                    lWid = lWid + .Cols(ii).Width
                Next
                .Cols(_fcol.party).Width = .Width - lWid - 20
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeGrd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Function GetItemData() As Boolean
        GetItemData = False
        Dim strSQl As String = ""
        Dim dt As New DataTable
        Dim iimx As Integer = 0
        Try
            Try

                ' The two queries differ only in the extra billmaster.AcTrnasID filter. Both leave
                ' out the bill currently being edited (_billid) and group by bill and item, so
                ' each bill gives one row. Ordering by VoucherNo descending with LIMIT 10 keeps
                ' the ten highest voucher numbers.
                If _PARTYID = 0 Then
                    strSQl = "select billmaster.`Bill` as BNO,billmaster.`BillDate` AS BDT,btrans.PCS,btrans.`QTY`, btrans.`RATE`,btrans.`AMOUNT`,IFNULL(accountmaster.acname,SPACE(1)) as PARTY,ifnull(itemmaster.ITEMSALERATE,0) as MSTRATE from btrans left join billmaster on (billmaster.`TrnasID`=btrans.`BILLTRANSID`) left join accountmaster on (accountmaster.`TrnasID`=billmaster.AcTrnasID) left join itemmaster on (itemmaster.`TrnasID`=btrans.`ITEMCODE`) where (btrans.`ITEMCODE`=" & Val(TXT_PRODUCT.Tag) & ") AND (btrans.`COMPANYID`=" & _COID & ") and (btrans.`BILLTRANSID`<>" & _billid & ") and (btrans.`MENU_TYPE` IN (" & _menutype & ")) GROUP BY billmaster.`TrnasID`, btrans.`ITEMCODE` ORDER BY billmaster.`VoucherNo` DESC LIMIT 10;"
                Else
                    strSQl = "select billmaster.`Bill` as BNO,billmaster.`BillDate` AS BDT,btrans.PCS,btrans.`QTY`, btrans.`RATE`,btrans.`AMOUNT`,IFNULL(accountmaster.acname,SPACE(1)) as PARTY,ifnull(itemmaster.ITEMSALERATE,0) as MSTRATE from btrans left join billmaster on (billmaster.`TrnasID`=btrans.`BILLTRANSID`) left join accountmaster on (accountmaster.`TrnasID`=billmaster.AcTrnasID) left join itemmaster on (itemmaster.`TrnasID`=btrans.`ITEMCODE`) where (billmaster.AcTrnasID=" & _PARTYID & ")  and (btrans.`ITEMCODE`=" & Val(TXT_PRODUCT.Tag) & ") and (btrans.`BILLTRANSID`<>" & _billid & ") and (btrans.`COMPANYID`=" & _COID & ") AND (btrans.`MENU_TYPE` IN (" & _menutype & ")) GROUP BY billmaster.`TrnasID`, btrans.`ITEMCODE` ORDER BY billmaster.`VoucherNo` DESC LIMIT 10;"

                End If

                dt = _Servives.ExecuteQuery(strSQl, _CONN).Tables(0)
                If dt.Rows.Count > 0 Then
                    With FLX
                        ' One grid row is added per data row, plus one for the header, so iimx
                        ' runs from 1 to dt.Rows.Count.
                        .Rows.Count = dt.Rows.Count + 1
                        .BeginUpdate()
                        For Each vrow As DataRow In dt.Rows
                            iimx = iimx + 1
                            ' Serial number is zero-padded to two digits; row 3 shows "03".
                            .Item(iimx, _fcol.srno) = iimx.ToString("00")
                            .Item(iimx, _fcol.bdt) = Date.Parse(vrow("BDT")).ToString("dd/MM/yyyy")
                            .Item(iimx, _fcol.bno) = vrow("BNO")
                            .Item(iimx, _fcol.party) = vrow("PARTY")
                            .Item(iimx, _fcol.pcs) = vrow("PCS")
                            .Item(iimx, _fcol.qty) = Val(vrow("QTY")).ToString("0.00")
                            .Item(iimx, _fcol.rate) = Val(vrow("RATE")).ToString("0.00")
                            .Item(iimx, _fcol.amt) = Val(vrow("AMOUNT")).ToString("0.00")

                            ' Every row joins the same item, so this master sale rate repeats; the
                            ' text box keeps the last row's value, or 0.00 when the item has no
                            ' master rate.
                            TXT_MST_RATE.Text = Val(vrow("MSTRATE")).ToString("0.00")
                        Next
                        .EndUpdate()
                        ' Set only after the loop finishes; an empty result or any exception
                        ' leaves the function returning False.
                        GetItemData = True
                    End With
                End If
            Catch ex As Exception
                GetItemData = False
                DevExpress.XtraEditors.XtraMessageBox.Show("[GetItemData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Finally
            ' Runs even after an error; the grid already holds copied values, so the table is no
            ' longer needed.
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Clears the service reference and disposes the form. Any exception is swallowed so closing
    ''' never raises.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Servives = Nothing
            MyBase.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub xtraProRates_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtraProRates_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Only a bare Escape closes the form; Escape with Ctrl, Shift or Alt held is ignored.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Escape Then
                BTN_CLOSE.PerformClick()
            End If
        End If
    End Sub

    Private Sub xtraProRates_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
