' Modal picker that lists pending orders for a supplier and customer group and returns the order
' lines the user ticks as a DataTable. The caller sets SUPPLIERID, CUSTOMERID, ENTRYPADID and
' CURRENTBILLID, then calls xShow. xShow builds both grid layouts, loads the order list and blocks
' in ShowDialog. Typing in the search box reloads the order list, and clicking an order or
' pressing Enter loads its lines, with the pieces and quantity still pending, into the detail grid
' and remembers that order's row. Select copies the ticked lines plus fields of the remembered
' order into _DTBLE and closes the form, Cancel sets _DTBLE to Nothing, and xShow returns
' whichever is left.
Option Explicit On
Imports System.Math
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

Public Class xtraAGOrdrLister
    ''' <summary>
    ''' Column indexes of FLX_MASTER, matching the trailing numbers. All are zero until SetControls
    ''' assigns them, which happens before any master row is filled.
    ''' </summary>
    Private Structure FCOLMST
        Dim SRNO As Integer '--00
        Dim BDT As Integer '--01
        Dim VHNO As Integer '--02
        Dim BNO As Integer '--03
        Dim SUPPLIER As Integer '--04
        Dim CUSTOMER As Integer '--05
        Dim STOCK As Integer '--06
        Dim SID As Integer '--07
        Dim CID As Integer '--08
        Dim BID As Integer '--09
        Dim SCODE As Integer '--10
        Dim CCODE As Integer '--11
        Dim PUR_BILL_ID As Integer '--12
        Dim REMARKS As Integer '--13
    End Structure
    Private _FCOLMST As FCOLMST
    ''' <summary>
    ''' Result handed back by xShow: SetData rebuilds it and Cancel sets it to Nothing.
    ''' </summary>
    Private _DTBLE As DataTable
    Private _COMPANYID As Integer
    Private _ENTRYPADID As Integer
    Private _CONN As MySqlConnection
    Private _COMN As comfunc
    Private _PARTYID As Integer
    Private _CHALLAN As String
    ''' <summary>
    ''' Rows of inputdesign_child for ENTRYPADID, which IsColumnInSubList reads to decide which
    ''' extra detail columns are shown.
    ''' </summary>
    Private _EPTDTBLE As DataTable
    Private _SUPPLIERID As Integer
    Private _CUSTOMERID As Integer
    ''' <summary>
    ''' The bill being entered. Its own btrans lines are left out when SetDetailData works out what
    ''' is still pending, so reopening that bill does not count its own lines against the order.
    ''' </summary>
    Private _CURRENTBILLID As Integer
    ''' <summary>
    ''' Master row whose lines were last loaded. SetData reads the order fields from this row, not
    ''' from the current cursor.
    ''' </summary>
    Private _MASTERROW As Integer
    Public WriteOnly Property SUPPLIERID() As Integer
        Set(value As Integer)
            _SUPPLIERID = value
        End Set
    End Property
    Public WriteOnly Property CUSTOMERID() As Integer
        Set(value As Integer)
            _CUSTOMERID = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before xShow, because SetControls reads it to load the column design.
    ''' </summary>
    Public WriteOnly Property ENTRYPADID() As Integer
        Set(value As Integer)
            _ENTRYPADID = value
        End Set
    End Property
    Public WriteOnly Property CURRENTBILLID() As Integer
        Set(value As Integer)
            _CURRENTBILLID = value
        End Set
    End Property
    Public Sub New()
        MyBase.New()
        '-- This call is required by the Windows Form Designer.
        InitializeComponent()
        '-- Add any initialization after the InitializeComponent() call.
        _DTBLE = New DataTable
        _EPTDTBLE = New DataTable
        _COMN = New comfunc
        _SUPPLIERID = 0
        _CUSTOMERID = 0
        _COMPANYID = 0

        _CURRENTBILLID = 0

        _CONN = Nothing
    End Sub
    ''' <summary>
    ''' Returns the filled table after Select, Nothing after Cancel, or the table as it stands if
    ''' SetControls fails and the form is never shown.
    ''' </summary>
    Public Function xShow(ByVal ParantForm As Form, ByVal CompanyID As Integer, ByVal Order As String, ByVal mysqlConn As MySqlConnection) As DataTable
        Me.Text = "Agency Pending Order Lister"
        PBAR.EditValue = 0
        _COMPANYID = CompanyID
        _CONN = mysqlConn
        TXT_REMARKS.Text = ""
        BTN_SELECT.Enabled = False
        If SetControls() = True Then
            ' Assigning the same text raises no EditValueChanged, so the list is loaded here
            ' explicitly. When the text differs, the assignment below triggers the load through
            ' TXT_CHALLAN_EditValueChanged.
            If TXT_SRCH_CHLAN.Text = Order Then SetMasterData(False)
            TXT_SRCH_CHLAN.Text = Order
            ' ShowDialog blocks until the form closes, so Select or Cancel has already set _DTBLE
            ' by the time it is returned.
            Me.ShowDialog(ParantForm)
        Else
            Me.Close()
        End If
        Return _DTBLE
    End Function

    ''' <summary>
    ''' Loads the column design, fixes the master grid layout and builds the detail grid's columns.
    ''' A False result makes xShow close instead of showing the form.
    ''' </summary>
    Private Function SetControls() As Boolean
        SetControls = False
        Dim sqlText As String = ""
        Try
            sqlText = "select * from inputdesign_child where (MasterTransID=" & _ENTRYPADID & ");"
            _EPTDTBLE = _COMN.GetData(sqlText, _CONN, False)
            With _FCOLMST
                .SRNO = 0
                .BDT = 1
                .VHNO = 2
                .BNO = 3
                .SUPPLIER = 4
                .CUSTOMER = 5
                .STOCK = 6
                .SID = 7
                .CID = 8
                .BID = 9
                .SCODE = 10
                .CCODE = 11
                .PUR_BILL_ID = 12
                .REMARKS = 13
            End With
            With FLX_MASTER
                .Styles.Normal.Border.Color = _COMN.GetVisualGridBoarderColour
                ' Row 0 is the caption row, so data rows start at 1.
                .Rows.Count = 1 : .Cols.Count = 14
                .Cols(_FCOLMST.SRNO).Caption = "SR.NO"
                .Cols(_FCOLMST.BDT).Caption = "DATE"
                .Cols(_FCOLMST.VHNO).Caption = "VOUCHER"
                .Cols(_FCOLMST.BNO).Caption = "ORDER"
                .Cols(_FCOLMST.SUPPLIER).Caption = "SUPPLIER"
                .Cols(_FCOLMST.CUSTOMER).Caption = "CUSTOMER"
                .Cols(_FCOLMST.STOCK).Caption = "STOCK"
                .Cols(_FCOLMST.SID).Caption = "SUPID"
                .Cols(_FCOLMST.CID).Caption = "CUSID"
                .Cols(_FCOLMST.BID).Caption = "BILID"
                .Cols(_FCOLMST.SCODE).Caption = "SCODE"
                .Cols(_FCOLMST.CCODE).Caption = "CCODE"
                .Cols(_FCOLMST.PUR_BILL_ID).Caption = "PUR_BILL_ID"
                .Cols(_FCOLMST.REMARKS).Caption = "REMARKS"
                .Cols(_FCOLMST.SRNO).Width = 40
                .Cols(_FCOLMST.BDT).Width = 80
                .Cols(_FCOLMST.VHNO).Width = 65
                .Cols(_FCOLMST.BNO).Width = 60
                .Cols(_FCOLMST.SUPPLIER).Width = 150
                .Cols(_FCOLMST.CUSTOMER).Width = 150
                .Cols(_FCOLMST.STOCK).Width = 70
                .Cols(_FCOLMST.SID).Visible = False
                .Cols(_FCOLMST.CID).Visible = False
                .Cols(_FCOLMST.BID).Visible = False
                .Cols(_FCOLMST.SCODE).Visible = False
                .Cols(_FCOLMST.CCODE).Visible = False
                .Cols(_FCOLMST.PUR_BILL_ID).Visible = False
                .Cols(_FCOLMST.REMARKS).Visible = False
                ' Supplier and customer share whatever width the visible fixed columns leave.
                SetColWidth(FLX_MASTER, _FCOLMST.SUPPLIER, _FCOLMST.CUSTOMER)
            End With
            ' Master id 0 is passed only to get the query's columns for the detail header. No
            ' lines are loaded here.
            SetControls = SetDetailData(0, True)
        Catch ex As Exception
            SetControls = False
            XtraMessageBox.Show("[SetControls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Stretches one or two columns to fill the grid width left after the other visible columns,
    ''' less 20 pixels. A colIndex2 of 0 selects the single-column branch, so column 0 can never act
    ''' as the second column. Example for a master grid 715 wide: the visible others are
    ''' 40+80+65+60+70 = 315, so 715-315-20 = 380 and supplier and customer get 190 each.
    ''' </summary>
    Private Sub SetColWidth(ByVal FlxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal colIndex1 As Integer, ByVal colIndex2 As Integer)
        Dim ColWidth As Integer = 0
        Try
            With FlxGrd
                If colIndex2 <> 0 Then
                    For i As Integer = 0 To .Cols.Count - 1
                        If .Cols(i).Visible Then
                            If i <> colIndex1 And i <> colIndex2 Then ColWidth += .Cols(i).Width
                        End If
                    Next
                    ColWidth = .Width - ColWidth - 20
                    ' The Integer is divided as a Double and rounded back, so an odd remainder
                    ' such as 381 gives 190, because 190.5 rounds to even.
                    ColWidth /= 2
                    .Cols(colIndex1).Width = ColWidth
                    .Cols(colIndex2).Width = ColWidth
                Else
                    For i As Integer = 0 To .Cols.Count - 1
                        If .Cols(i).Visible Then
                            If i <> colIndex1 Then ColWidth += .Cols(i).Width
                        End If
                    Next
                    .Cols(colIndex1).Width = .Width - ColWidth - 20
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColWidth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Refills the order list from the database and returns True only when at least one order
    ''' matches. StartUp decides whether an empty result also pops a message. Both calls in this
    ''' form pass False, so here an empty result only sets LBL_MSG.
    ''' </summary>
    Private Function SetMasterData(Optional ByVal StartUp As Boolean = True) As Boolean
        SetMasterData = False
        Dim sqlText As String = ""
        Dim billNo As String = ""
        Dim myDtble As New DataTable
        Dim Indx As Integer = 0
        ' The group id lists are spliced into the IN clauses below as GetPartyGroupIDs returns
        ' them, and they are built outside the Try, so errors there are not caught by this method.
        Dim SupplierList As String = _COMN.GetPartyGroupIDs(_SUPPLIERID, _CONN)
        Dim CustomerList As String = _COMN.GetPartyGroupIDs(_CUSTOMERID, _CONN)
        Try
            Cursor = Cursors.WaitCursor
            PBAR.EditValue = 0
            ' STOCK is the order's total ctrans stock minus the stock already entered against it
            ' in btrans, grouped by PUR_BILL_ID; for example, 50 ordered and 20 entered shows
            ' 30.00. Only bills of this company with MenuType 100001 and takacleared '0' whose
            ' order number contains the search text are listed, by date and then voucher.
            sqlText = "select billmaster.BillDate AS BDT,billmaster.VoucherNo AS VHNO,billmaster.Bill AS ORDR," & _
                      "IFNULL(CONCAT(SUPP.AcName,' [',SUPP.CityName,']'),SPACE(1)) AS SUPPLIER," & _
                      "IFNULL(CONCAT(CUST.AcName,' [',CUST.CityName,']'),SPACE(1)) AS CUSTOMER," & _
                      "IFNULL(CONCAT(SUPP.AcName,' [',SUPP.accode,']'),SPACE(1)) AS SCODE," & _
                      "IFNULL(CONCAT(CUST.AcName,' [',CUST.accode,']'),SPACE(1)) AS CCODE," & _
                      "IFNULL(SUM(ctrans.STOCK),0)-IFNULL(tble.stock,0) AS STOCK,IFNULL(SUPP.TrnasID,0) AS SUPPID,IFNULL(CUST.TrnasID,0) AS CUSTID,billmaster.TrnasID AS BID,billmaster.TrnasID AS PUR_BILL_ID, billmaster.Remarks " & _
                      "from billmaster " & _
                      "left join ctrans on (ctrans.BILLTRANSID=billmaster.TrnasID) " & _
                      "left join accountmaster SUPP ON (SUPP.TrnasID=BILLMASTER.mnuAcTransID) " & _
                      "left join accountmaster CUST ON (CUST.TrnasID=BILLMASTER.AcTrnasID) " & _
                      "left join  (select sum(btrans.STOCK) as stock,btrans.PUR_BILL_ID from btrans group by btrans.PUR_BILL_ID) tble on (billmaster.TrnasID=tble.PUR_BILL_ID) " & _
                      "where (billmaster.MenuType=100001) and (SUPP.TrnasID in (" & SupplierList & ")) and (CUST.TrnasID in (" & CustomerList & ")) and (billmaster.CoID=" & _COMPANYID & ") and (billmaster.takacleared='0') " & _
                      "and (IFNULL(billmaster.Bill,'') like concat('%',@order,'%')) " & _
                      "group by billmaster.TrnasID " & _
                      "order by billmaster.BillDate,billmaster.VoucherNo;"
            Using adp As New MySqlDataAdapter(sqlText, _CONN)
                ' A Nothing search text becomes empty, and LIKE '%%' then matches every order
                ' number, including missing ones, since IFNULL turns NULL into an empty string.
                adp.SelectCommand.Parameters.AddWithValue("@order", If(_CHALLAN, ""))
                adp.Fill(myDtble)
            End Using
            With FLX_MASTER
                ' Grid rows equal the result rows plus the caption row, so an empty result leaves
                ' only the caption row.
                .Rows.Count = myDtble.Rows.Count + 1
                PBAR.Properties.Maximum = myDtble.Rows.Count
                .BeginUpdate()
                For Each mdr As DataRow In myDtble.Rows
                    Indx += 1
                    .Item(Indx, _FCOLMST.SRNO) = Indx.ToString("000")
                    ' BDT is parsed and rewritten as day/month/year text, and that string is what
                    ' SetData later copies into the result.
                    .Item(Indx, _FCOLMST.BDT) = Date.Parse(mdr!BDT).ToString("dd/MM/yyyy")
                    .Item(Indx, _FCOLMST.VHNO) = mdr!VHNO
                    .Item(Indx, _FCOLMST.BNO) = mdr!ORDR
                    .Item(Indx, _FCOLMST.SUPPLIER) = mdr!SUPPLIER
                    .Item(Indx, _FCOLMST.SCODE) = mdr!SCODE
                    .Item(Indx, _FCOLMST.CUSTOMER) = mdr!CUSTOMER
                    .Item(Indx, _FCOLMST.CCODE) = mdr!CCODE
                    .Item(Indx, _FCOLMST.STOCK) = Val(mdr!STOCK).ToString("0.00")
                    .Item(Indx, _FCOLMST.SID) = mdr!SUPPID
                    .Item(Indx, _FCOLMST.CID) = mdr!CUSTID
                    .Item(Indx, _FCOLMST.BID) = mdr!BID
                    .Item(Indx, _FCOLMST.PUR_BILL_ID) = mdr!PUR_BILL_ID
                    .Item(Indx, _FCOLMST.REMARKS) = mdr!Remarks
                    PBAR.EditValue += 1 : PBAR.Refresh()
                Next
            End With
            If myDtble.Rows.Count > 0 Then
                LBL_MSG.Text = myDtble.Rows.Count.ToString & " Bill(s) found"
                SetMasterData = True
            Else
                LBL_MSG.Text = "There are no Pending Orders"
                If StartUp Then XtraMessageBox.Show("There are no Pending Orders.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            SetMasterData = False
            XtraMessageBox.Show("[SetMasterData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            FLX_MASTER.EndUpdate() : myDtble.Dispose()
            PBAR.EditValue = 0 : Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Runs one query for the lines of bill masterid. With SetGrdHeaderOnly it uses only the
    ''' result's columns to build FLX_DETAIL's columns. Otherwise it fills rows into columns built
    ''' earlier, so the header pass must come first, as SetControls does.
    ''' </summary>
    Private Function SetDetailData(ByVal masterid As Integer, Optional ByVal SetGrdHeaderOnly As Boolean = False) As Boolean
        SetDetailData = False
        Dim sqlText As String = ""
        Dim myDtble As New DataTable
        Dim rowCount As Integer = 0
        Dim Temp As String = ""


        Try
            PBAR.EditValue = 0
            ' Btrans rows that point at a line through uid count as already used, except those of
            ' the current bill. Example: a line of 10 pcs with 4 taken in bill 7 and 3 in bill 9,
            ' while the current bill is 9, shows pcs 6 and keeps 10 in dpcs.
            Temp = "left join btrans chld on (ctrans.trnasid=chld.uid and chld.billtransid<>" & _CURRENTBILLID & ") "
            ' slno and sel are placeholders for the serial and tick columns, and dpcs and dqty
            ' keep the original amounts beside the pending pcs and qty.
            sqlText = "select 0 as slno,false as sel,ctrans.desc1,ctrans.pcs as dpcs,ctrans.qty as dqty,ctrans.pcs-ifnull(sum(chld.pcs),0) as pcs,ctrans.qty-ifnull(sum(chld.qty),0) as qty,ctrans.trnasid as uid,ctrans.billtransid as pur_bill_id,ctrans.* " &
                      "from billmaster " &
                      "left join ctrans on (billmaster.trnasid=ctrans.billtransid) " & Temp &
                      " where (billmaster.coid=" & _COMPANYID & ") and (billmaster.trnasid=" & masterid & ") group by ctrans.trnasid;"
            myDtble = _COMN.GetData(sqlText, _CONN, False)
            With FLX_DETAIL
                .Styles.Normal.Border.Color = _COMN.GetVisualGridBoarderColour
                .BeginUpdate()
                If SetGrdHeaderOnly Then
                    .AllowEditing = True
                    .Rows.Count = 1 : .Cols.Fixed = 1
                    ' Grid columns take the names of the result columns, so later cells are
                    ' addressed by column name.
                    .Cols.Count = myDtble.Columns.Count
                    For Each dc As DataColumn In myDtble.Columns
                        .Cols(rowCount).Name = CStr(dc.ColumnName)
                        Select Case dc.ColumnName.ToUpper
                            Case "SLNO"
                                .Cols(rowCount).Width = 40 : .Cols(rowCount).Caption = "SR.NO"
                            Case "SEL"
                                .Cols(rowCount).Width = 45 : .Cols(rowCount).Caption = "SEL"
                                .Cols(rowCount).StyleNew.ImageAlign = ImageAlignEnum.CenterCenter
                            Case "PCS"
                                .Cols(rowCount).Width = 70 : .Cols(rowCount).Caption = "PCS"
                                .Cols(rowCount).DataType = GetType(System.Int32) : .Cols(rowCount).Format = "0"
                            Case "QTY"
                                .Cols(rowCount).Width = 70 : .Cols(rowCount).Caption = "QTY"
                                .Cols(rowCount).DataType = GetType(System.Double) : .Cols(rowCount).Format = "0.000"
                            Case "DESC1"
                                .Cols(rowCount).Width = 120 : .Cols(rowCount).Caption = "PARTICULARS"
                            Case Else
                                .Cols(rowCount).Width = 80
                                .Cols(rowCount).Caption = dc.ColumnName.ToUpper
                                ' Columns not named above start hidden and appear only when the
                                ' entry design marks them ShowInBill = 1.
                                .Cols(rowCount).Visible = IsColumnInSubList(dc.ColumnName)
                        End Select
                        rowCount += 1
                    Next
                    .SetCellCheck(0, .Cols("sel").Index, CheckEnum.Unchecked)
                    ' DESC2 takes the spare width when the design shows it; otherwise DESC1 does.
                    If IsColumnInSubList("desc2") Then
                        SetColWidth(FLX_DETAIL, .Cols("DESC2").Index, 0)
                    Else
                        SetColWidth(FLX_DETAIL, .Cols("DESC1").Index, 0)
                    End If
                    ' The total boxes line up under the PCS and QTY columns, with the label placed
                    ' just left of the pieces box.
                    TXT_TPCS.Width = .Cols("PCS").Width
                    TXT_TQTY.Width = .Cols("QTY").Width
                    TXT_TPCS.Left = .Cols("PCS").Left
                    TXT_TQTY.Left = .Cols("QTY").Left
                    LBL_TOTAL.Left = TXT_TPCS.Left - LBL_TOTAL.Width - 5
                    LBL_TOTAL.Top = TXT_TPCS.Top + 2
                Else
                    rowCount = 0
                    Cursor = Cursors.WaitCursor
                    ' With no rows, the grid keeps its current rows and the Select button keeps
                    ' its state.
                    If myDtble.Rows.Count > 0 Then
                        PBAR.Properties.Maximum = myDtble.Rows.Count
                        .Rows.Count = myDtble.Rows.Count + 1
                        For Each dr As DataRow In myDtble.Rows
                            rowCount += 1
                            For Each dc As DataColumn In myDtble.Columns
                                Select Case dc.ColumnName.ToUpper
                                    Case "SLNO"
                                        .Item(rowCount, "SLNO") = rowCount.ToString("000")
                                    ' Each line is ticked here first, and the PCS case then
                                    ' unticks lines with nothing pending; this works because sel
                                    ' comes before pcs in the query's column order.
                                    Case "SEL"
                                        .SetCellCheck(rowCount, .Cols("SEL").Index, CheckEnum.Checked)
                                    Case "PCS"
                                        .Item(rowCount, dc.ColumnName) = dr(dc.ColumnName)
                                        If Val(dr(dc.ColumnName)) = 0 Then
                                            .SetCellCheck(rowCount, .Cols("sel").Index, CheckEnum.Unchecked)
                                        Else
                                            .SetCellCheck(rowCount, .Cols("sel").Index, CheckEnum.Checked)
                                        End If
                                    Case Else
                                        .Item(rowCount, dc.ColumnName) = dr(dc.ColumnName)
                                End Select
                            Next
                            PBAR.EditValue += 1 : PBAR.Refresh()
                        Next
                        BTN_SELECT.Enabled = True
                    End If
                End If
            End With
            ' Totals are recomputed on both passes so the boxes agree with the ticks.
            SetTotals()
            SetDetailData = True
        Catch ex As Exception
            SetDetailData = False
            XtraMessageBox.Show("[SetDetailData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            FLX_DETAIL.EndUpdate() : myDtble.Dispose()
            PBAR.EditValue = 0 : Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds _DTBLE from the ticked detail lines and returns True whenever a data row is current
    ''' in the detail grid, even if no line is ticked; the table then has columns but no rows.
    ''' Columns are added by name only, so every value is stored as a string.
    ''' </summary>
    Public Function SetData() As Boolean
        SetData = False
        ' The detail grid's current row is only checked for being a data row; its value is not
        ' used as an id.
        Dim MasterID As Integer = FLX_DETAIL.Row
        Dim newRow As DataRow = Nothing
        Try
            _DTBLE.Rows.Clear()
            _DTBLE.Columns.Clear()
            ' Reset also drops the schema, so each call starts from an empty table.
            _DTBLE.Reset()
            If MasterID > 0 Then
                With FLX_DETAIL
                    For i As Integer = 0 To .Cols.Count - 1
                        Select Case .Cols(i).Name.ToUpper
                            Case "SLNO"
                            Case Else
                                ' Names are upper-cased here, and the lower-case grid names used
                                ' below still match because DataTable column lookup ignores case
                                ' when there is no exact match.
                                _DTBLE.Columns.Add(.Cols(i).Name.ToUpper)
                        End Select
                    Next
                    _DTBLE.Columns.Add("BID")
                    _DTBLE.Columns.Add("BNO")
                    _DTBLE.Columns.Add("BDT")
                    _DTBLE.Columns.Add("SCODE")
                    _DTBLE.Columns.Add("CCODE")
                    _DTBLE.Columns.Add("SUPPID")
                    _DTBLE.Columns.Add("CUSTID")
                    For rwInx As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(rwInx, .Cols("sel").Index) = CheckEnum.Checked Then
                            newRow = _DTBLE.NewRow()
                            For colInx As Integer = 0 To .Cols.Count - 1
                                Select Case .Cols(colInx).Name.ToUpper
                                    Case "SLNO"
                                    Case "PUR_BILL_ID"
                                        ' PUR_BILL_ID and the order fields below come from the
                                        ' master row whose lines were last loaded.
                                        newRow.Item("PUR_BILL_ID") = FLX_MASTER.GetDataDisplay(_MASTERROW, _FCOLMST.PUR_BILL_ID)
                                    Case Else
                                        newRow.Item(.Cols(colInx).Name) = .Item(rwInx, colInx)
                                End Select
                            Next
                            ' These are the master grid's display strings, so BDT arrives as
                            ' dd/MM/yyyy text.
                            newRow.Item("SUPPID") = FLX_MASTER.GetDataDisplay(_MASTERROW, _FCOLMST.SID)
                            newRow.Item("CUSTID") = FLX_MASTER.GetDataDisplay(_MASTERROW, _FCOLMST.CID)
                            newRow.Item("SCODE") = FLX_MASTER.GetDataDisplay(_MASTERROW, _FCOLMST.SCODE)
                            newRow.Item("CCODE") = FLX_MASTER.GetDataDisplay(_MASTERROW, _FCOLMST.CCODE)
                            newRow.Item("BNO") = FLX_MASTER.GetDataDisplay(_MASTERROW, _FCOLMST.BNO)
                            newRow.Item("BDT") = FLX_MASTER.GetDataDisplay(_MASTERROW, _FCOLMST.BDT)
                            newRow.Item("BID") = FLX_MASTER.GetDataDisplay(_MASTERROW, _FCOLMST.BID)
                            _DTBLE.Rows.Add(newRow)
                        End If
                    Next
                    SetData = True
                End With
            Else
                XtraMessageBox.Show("Invalid selection of data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            SetData = False
            XtraMessageBox.Show("[IsColumnInSubList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            newRow = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Runs after the form has closed and frees the design table and the form itself. Any failure
    ''' here is swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _EPTDTBLE.Dispose()
            _COMN = Nothing : Dispose(True) : GC.SuppressFinalize(Me)
        Catch ex As Exception
        End Try
    End Sub
#Region " [AREA] Forms events "
    Private Sub xtraStockLister_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        CloseMe()
    End Sub
    ''' <summary>
    ''' Escape cancels, F3 jumps to the search box and Shift+Enter selects. Combinations with Ctrl
    ''' or Alt are ignored.
    ''' </summary>
    Private Sub xtraStockLister_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            Select Case e.KeyCode
                Case Keys.Escape : BTN_CANCEL.PerformClick()
                Case Keys.F3 : TXT_SRCH_CHLAN.SelectAll() : TXT_SRCH_CHLAN.Focus()
            End Select
        End If
        If e.Control = False And e.Shift = True And e.Alt = False Then
            Select Case e.KeyCode
                Case Keys.Enter : BTN_SELECT.PerformClick()
            End Select
        End If
    End Sub
#End Region
    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        '-- Do not change below
        _DTBLE = Nothing
        Me.Close()
    End Sub
    Private Sub TXT_CHALLAN_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_SRCH_CHLAN.EditValueChanged
        _CHALLAN = TXT_SRCH_CHLAN.Text
        ' The list changes with the text, so lines loaded from an order of the old list are dropped.
        FLX_DETAIL.Rows.Count = 1 : SetTotals() : BTN_SELECT.Enabled = False
        Call SetMasterData(False)
    End Sub
    ''' <summary>
    ''' Enter loads the lines of the highlighted order. Up and Down move through the order list
    ''' while focus stays in the search box, and Handled keeps the box from acting on those keys.
    ''' The row stays between 1 and the last row.
    ''' </summary>
    Private Sub TXT_SRCH_CHLAN_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SRCH_CHLAN.KeyDown
        If e.Alt = False And e.Shift = False And e.Control = False Then
            If e.KeyCode = Keys.Enter Then SelectMasterData()
        End If
        If e.Alt = False And e.Shift = False And e.Control = False Then
            If e.KeyCode = Keys.Up Then
                e.Handled = True
                If FLX_MASTER.Row > 1 Then FLX_MASTER.Row -= 1
            End If
        End If
        If e.Alt = False And e.Shift = False And e.Control = False Then
            If e.KeyCode = Keys.Down Then
                e.Handled = True
                If FLX_MASTER.Row < FLX_MASTER.Rows.Count - 1 Then FLX_MASTER.Row += 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the lines of the current master row and warns on the caption row. The row is stored in
    ''' _MASTERROW before loading, so SetData takes order fields from the same row even if the
    ''' cursor moves later.
    ''' </summary>
    Private Sub SelectMasterData()
        Dim MasterID As Integer = 0
        Try
            With FLX_MASTER
                If Not .Row < 1 Then
                    ' BID holds billmaster.TrnasID, and a CInt failure on it is caught below.
                    MasterID = CInt(.Item(.Row, _FCOLMST.BID))
                    _MASTERROW = .Row
                    Call SetDetailData(MasterID, False)
                Else
                    XtraMessageBox.Show("Invalid selection of Master Data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectMasterData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' True only when the first design row whose ColDBField equals colName has ShowInBill 1. No
    ''' match gives False, and the filter compares text without regard to case by default.
    ''' </summary>
    Private Function IsColumnInSubList(ByVal colName As String) As Boolean
        IsColumnInSubList = False
        Try
            Dim dRow() As DataRow = _EPTDTBLE.Select("ColDBField='" & colName & "'")
            If dRow.Length > 0 Then IsColumnInSubList = Val(dRow(0).Item("ShowInBill")) = 1
        Catch ex As Exception
            IsColumnInSubList = False
            XtraMessageBox.Show("[IsColumnInSubList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Only the sel column can reach this branch, since BeforeEdit cancels edits on every other
    ''' column.
    ''' </summary>
    Private Sub FLX_DETAIL_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_DETAIL.AfterEdit
        If e.Col = FLX_DETAIL.Cols("sel").Index Then
            ' Ticking the header ticks or unticks every line. Ticking a single line updates the
            ' Select button and the totals.
            If e.Row = 0 Then
                If FLX_DETAIL.GetCellCheck(0, FLX_DETAIL.Cols("sel").Index) = CheckEnum.Checked Then
                    SelectAllRows(FLX_DETAIL, True)
                Else
                    SelectAllRows(FLX_DETAIL, False)
                End If
                SetTotals()
            Else
                CheckAnyItemSelected(FLX_DETAIL)
                SetTotals()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every column but SEL is read-only, and a refused edit moves the cursor to SEL.
    ''' </summary>
    Private Sub FLX_DETAIL_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX_DETAIL.BeforeEdit
        If Not e.Col = FLX_DETAIL.Cols("SEL").Index Then
            e.Cancel = True : FLX_DETAIL.Col = FLX_DETAIL.Cols("SEL").Index
        End If
    End Sub
    ''' <summary>
    ''' Sums pcs and qty of ticked lines only. Example: ticked lines with 6 and 4 pcs and 12.5 and
    ''' 3.25 qty show 10 and 15.750. The pieces total is an Integer, so fractional pieces are
    ''' rounded as each is added.
    ''' </summary>
    Private Sub SetTotals()
        Dim TOTAL_PCS As Integer = 0
        Dim TOTAL_QTY As Double = 0
        Try
            With FLX_DETAIL
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, .Cols("sel").Index) = CheckEnum.Checked Then
                        TOTAL_PCS += Val(.Item(i, "pcs"))
                        TOTAL_QTY += Val(.Item(i, "qty"))
                    End If
                Next
                TXT_TPCS.Text = TOTAL_PCS.ToString("0")
                TXT_TQTY.Text = TOTAL_QTY.ToString("0.000")
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetTotals]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub FLX_MASTER_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_MASTER.AfterEdit

    End Sub

    ''' <summary>
    ''' Shows the remarks of the order under the cursor. Row 1 is refreshed even when the row number
    ''' did not change; any other row is refreshed only when the row changed. Errors are ignored.
    ''' </summary>
    Private Sub FLX_MASTER_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles FLX_MASTER.AfterRowColChange
        Try
            If Not IsNothing(FLX_MASTER) Then
                If e.NewRange.r1 = 1 Then
                    TXT_REMARKS.Text = FLX_MASTER.GetDataDisplay(e.NewRange.r1, _FCOLMST.REMARKS)
                Else
                    If Not e.NewRange.r1 = e.OldRange.r1 Then
                        TXT_REMARKS.Text = FLX_MASTER.GetDataDisplay(e.NewRange.r1, _FCOLMST.REMARKS)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub FLX_MASTER_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX_MASTER.BeforeEdit

    End Sub

    ''' <summary>
    ''' SelectMasterData itself warns when no data row is current.
    ''' </summary>
    Private Sub FLX_MASTER_Click(sender As Object, e As EventArgs) Handles FLX_MASTER.Click
        If FLX_MASTER.Rows.Count > 0 Then SelectMasterData()
    End Sub
    Private Sub FLX_MASTER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles FLX_MASTER.KeyPress
        ' Character 13 is Enter.
        If Asc(e.KeyChar) = 13 Then
            SelectMasterData()
        End If
    End Sub
    ''' <summary>
    ''' Loops from row 0 so the header tick follows the lines, then updates the Select button.
    ''' </summary>
    Private Sub SelectAllRows(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal selectall As Boolean)
        Try
            With flxGrd
                For rwInx As Integer = 0 To .Rows.Count - 1
                    If selectall Then
                        .SetCellCheck(rwInx, .Cols("sel").Index, CheckEnum.Checked)
                    Else
                        .SetCellCheck(rwInx, .Cols("sel").Index, CheckEnum.Unchecked)
                    End If
                Next
            End With
            CheckAnyItemSelected(flxGrd)
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAllRows]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Enables Select when any line is ticked and disables it otherwise. With no data rows, the
    ''' loop does not run and the button keeps its state.
    ''' </summary>
    Private Sub CheckAnyItemSelected(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            With flxGrd
                For rwInx As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(rwInx, .Cols("sel").Index) = CheckEnum.Checked Then
                        BTN_SELECT.Enabled = True
                        Exit For
                    Else
                        BTN_SELECT.Enabled = False
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CheckAnyItemSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+A toggles by the header tick. When the header is ticked, everything is unticked;
    ''' otherwise everything is ticked, header included.
    ''' </summary>
    Private Sub FLX_DETAIL_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX_DETAIL.KeyDown
        If e.Control = True And e.Shift = False And e.Alt = False Then
            Select Case e.KeyCode
                Case Keys.A
                    If FLX_DETAIL.GetCellCheck(0, FLX_DETAIL.Cols("sel").Index) = CheckEnum.Checked Then
                        FLX_DETAIL.SetCellCheck(0, FLX_DETAIL.Cols("sel").Index, CheckEnum.Unchecked)
                        SelectAllRows(FLX_DETAIL, False)
                    Else
                        SelectAllRows(FLX_DETAIL, True)
                    End If
                    SetTotals()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The form closes only when SetData succeeds, and its table is what xShow returns.
    ''' </summary>
    Private Sub BTN_SELECT_Click(sender As Object, e As EventArgs) Handles BTN_SELECT.Click
        If SetData() Then Me.Close()
    End Sub
End Class
