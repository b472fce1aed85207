' Shows a modal picker that lists bills for one reference account that still have pieces or
' quantity left over, and returns the lines the user ticks as a DataTable. The caller sets the
' write-only properties and then calls xShow. xShow runs SetControls, which lays out the master
' grid and builds the detail grid's columns, and then fills the bill list through SetMasterData,
' either directly or through the search box's change handler. Ticking a bill calls SetDetailData
' to append its lines or RemoveDetailData to drop them, and SetTotals keeps the pcs and qty totals
' current. The select button runs SetData, which copies the ticked lines into _DTBLE before the
' dialog closes.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Public Class xtraStockLister
#Region "Structures"
    ''' <summary>
    ''' Holds the column index of each master-grid column. SetControls assigns them 0 to 15, and
    ''' every FLX_MASTER access goes through these fields, so moving a column means changing only
    ''' that assignment block and Cols.Count.
    ''' </summary>
    Private Structure FCOLMST
        Public SRNO As Integer
        Public SEL As Integer
        Public BDT As Integer
        Public VHNO As Integer
        Public BNO As Integer
        Public PARTY As Integer
        Public BPCS As Integer
        Public BQTY As Integer
        Public RAC_NAME As Integer
        Public ID As Integer
        Public ACID As Integer
        Public PNAME As Integer
        Public REMARK As Integer
        Public BROKER As Integer
        Public BROKERID As Integer
        Public TRANSPORT As Integer
    End Structure

#End Region

    ''' <summary>
    ''' Stays all zeros until SetControls fills it, so any master-grid access before that would
    ''' point at column 0.
    ''' </summary>
    Private _FCOLMST As FCOLMST
    ''' <summary>
    ''' The result that xShow hands back. SetData rebuilds it and cancel sets it to Nothing. If the
    ''' form is closed any other way, it is returned as last left, which is the constructor's empty
    ''' table if SetData never succeeded.
    ''' </summary>
    Private _DTBLE As DataTable
    Private _COMPANYID As Integer
    ''' <summary>
    ''' Chooses whether parent and child lines come from ctrans or btrans. The constructor defaults
    ''' it to STK, which means btrans.
    ''' </summary>
    Private _CHECKTABLE As GARRETRA.Common.Enumerations.LSTCHECKINGTABLE
    ''' <summary>
    ''' Chooses how consumed amounts are joined, mainly in SetDetailData. The constructor defaults
    ''' it to COUNT.
    ''' </summary>
    Private _CHECKCOLUMN As GARRETRA.Common.Enumerations.LSTCHECKINGCOLUMN
    ''' <summary>
    ''' A required filter on billmaster.mnuactransid in SetMasterData. No "all accounts" case
    ''' exists, so the default 0 matches only bills whose column is 0.
    ''' </summary>
    Private _REFACCOUNTID As Integer
    ''' <summary>
    ''' Picks the inputdesign_child rows, loaded into _EPTDTBLE, that decide which extra detail
    ''' columns are shown.
    ''' </summary>
    Private _ENTRYPADID As Integer
    ''' <summary>
    ''' Child lines whose billtransid equals this value are left out of the consumed sums, so the
    ''' bill being edited does not count against the balance. For example, a line of 10 pcs with 4
    ''' taken by other bills and 3 by this one shows 6, not 3.
    ''' </summary>
    Private _CURRENTBILLID As Integer
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _COMN As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Controls whether the master tick column is visible. It is read once in SetControls, so it
    ''' must be set before xShow.
    ''' </summary>
    Private _SHOWSELCOLUMN As Boolean
    ''' <summary>
    ''' 0 means no party filter. Any other value restricts bills to billmaster.actrnasid.
    ''' </summary>
    Private _PARTYID As Integer
    ''' <summary>
    ''' Used as a prefix match on billmaster.bill. A blank or all-space value adds no filter. The
    ''' search box's change handler rewrites it.
    ''' </summary>
    Private _CHALLAN As String
    ''' <summary>
    ''' Design rows for _ENTRYPADID. IsColumnInSubList reads their ColDBField and ShowInBill values.
    ''' </summary>
    Private _EPTDTBLE As DataTable
    ''' <summary>
    ''' When True, detail lines are grouped by parent.itemcode and summed. When False, each parent
    ''' line gives one row.
    ''' </summary>
    Private _ENABLEITEMSUMMARY As Boolean = False

    ''' <summary>
    ''' These setters only store values that the queries and layout read later. SetControls uses
    ''' them as soon as xShow runs, so they must be set before calling it.
    ''' </summary>
    WriteOnly Property CHECKTABLE() As GARRETRA.Common.Enumerations.LSTCHECKINGTABLE
        Set(ByVal value As GARRETRA.Common.Enumerations.LSTCHECKINGTABLE)
            _CHECKTABLE = value
        End Set
    End Property
    WriteOnly Property CHECKCOLUMN() As GARRETRA.Common.Enumerations.LSTCHECKINGCOLUMN
        Set(ByVal value As GARRETRA.Common.Enumerations.LSTCHECKINGCOLUMN)
            _CHECKCOLUMN = value
        End Set
    End Property
    WriteOnly Property REFACCOUNTID() As Integer
        Set(ByVal value As Integer)
            _REFACCOUNTID = value
        End Set
    End Property
    WriteOnly Property ENTRYPADID() As Integer
        Set(ByVal value As Integer)
            _ENTRYPADID = value
        End Set
    End Property
    WriteOnly Property CURRENTBILLID() As Integer
        Set(ByVal value As Integer)
            _CURRENTBILLID = value
        End Set
    End Property

    WriteOnly Property SHOWSELCOLUMN() As Boolean
        Set(ByVal value As Boolean)
            _SHOWSELCOLUMN = value
        End Set
    End Property

    WriteOnly Property ENABLEITEMSUMMARY() As Boolean
        Set(ByVal value As Boolean)
            _ENABLEITEMSUMMARY = value
        End Set
    End Property


    ''' <summary>
    ''' In the shown code this is used only to apply grid appearance in SetControls. CloseMe
    ''' releases it.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Sets defaults. The connection stays Nothing until xShow supplies one, so no query can run
    ''' before then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Services = New RaldaDor.Services.Fetch("defaultsas")
        _DTBLE = New DataTable
        _EPTDTBLE = New DataTable
        _COMN = New GARRETRA.Common.comfunc
        _COMPANYID = 0
        _CHECKTABLE = GARRETRA.Common.Enumerations.LSTCHECKINGTABLE.STK
        _CHECKCOLUMN = GARRETRA.Common.Enumerations.LSTCHECKINGCOLUMN.COUNT
        _REFACCOUNTID = 0
        _ENTRYPADID = 0
        _CURRENTBILLID = 0
        _CONN = Nothing
        _SHOWSELCOLUMN = False
    End Sub

    ''' <summary>
    ''' Stores the call arguments and sets up the grids, then shows the dialog modally and returns
    ''' _DTBLE once the dialog ends. If SetControls fails, the form closes without being shown and
    ''' the table is returned as it stands.
    ''' </summary>
    Function xShow(ByVal ParantForm As Form, ByVal CompanyID As Integer, ByVal PartyID As Integer, ByVal Challan As String, ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Me.Text = "Pending Documents"
        PBAR.EditValue = 0
        _COMPANYID = CompanyID
        _CONN = mysqlConn
        _PARTYID = PartyID
        _CHALLAN = Challan
        ' Stays disabled until detail lines are loaded or a tick is seen, so SetData cannot run on
        ' an empty grid.
        BTN_SELECT.Enabled = False
        If SetControls() Then
            ' Setting the box to the text it already holds, such as an empty box with an empty
            ' challan on first open, would not raise its change handler, so the bill list is
            ' loaded directly in that case. Otherwise the assignment on the next line triggers the
            ' load.
            If TXT_SRCH_CHLAN.Text = Challan Then SetMasterData(False)
            TXT_SRCH_CHLAN.Text = Challan
            Me.ShowDialog(ParantForm)
        Else
            Me.Close()
        End If
        Return _DTBLE
    End Function

    ''' <summary>
    ''' Prepares both grids and returns whether the detail header could be built. Any exception
    ''' shows a message and returns False, which makes xShow close the form.
    ''' </summary>
    Private Function SetControls() As Boolean
        Dim MyReturn As Boolean = False
        Dim SQLSTR As String = ""
        Try
            Services.SetFlexGridAppearance(Me)
            ' Must run before SetDetailData below, because building the detail header calls
            ' IsColumnInSubList, which reads _EPTDTBLE.
            SQLSTR = "select * from inputdesign_child where (mastertransid=" & _ENTRYPADID & ");"
            _EPTDTBLE = _COMN.GetData(SQLSTR, _CONN)
            With _FCOLMST
                .SRNO = 0
                .SEL = 1
                .BDT = 2
                .VHNO = 3
                .BNO = 4
                .PARTY = 5
                .BPCS = 6
                .BQTY = 7
                .RAC_NAME = 8
                .ID = 9
                .ACID = 10
                .PNAME = 11
                .REMARK = 12
                .BROKER = 13
                .BROKERID = 14
                .TRANSPORT = 15
            End With
            With FLX_MASTER
                .AllowEditing = True
                ' Keeps only the header row. SetMasterData adds one data row per bill.
                .Rows.Count = 1
                ' Must match the 16 indexes, 0 to 15, assigned above.
                .Cols.Count = 16
                .Cols(_FCOLMST.SRNO).Caption = "SR.NO"
                .Cols(_FCOLMST.SEL).Caption = ""
                .Cols(_FCOLMST.BDT).Caption = "DATE"
                .Cols(_FCOLMST.VHNO).Caption = "VOUCHER"
                .Cols(_FCOLMST.BNO).Caption = "BILL"
                .Cols(_FCOLMST.PARTY).Caption = "PARTY"
                .Cols(_FCOLMST.BPCS).Caption = "BAL. PCS"
                .Cols(_FCOLMST.BQTY).Caption = "BAL. QTY"
                .Cols(_FCOLMST.RAC_NAME).Caption = "REF. ACCOUNT"
                .Cols(_FCOLMST.ID).Caption = "ID"
                .Cols(_FCOLMST.ACID).Caption = "ACID"
                .Cols(_FCOLMST.PNAME).Caption = "PNAME"
                .Cols(_FCOLMST.REMARK).Caption = "REMARK"
                .Cols(_FCOLMST.BROKER).Caption = "BROKER"
                .Cols(_FCOLMST.BROKERID).Caption = "BROKERID"
                .Cols(_FCOLMST.TRANSPORT).Caption = "TRANSPORT"

                .Cols(_FCOLMST.SRNO).Width = 45
                .Cols(_FCOLMST.SEL).Width = 40
                .Cols(_FCOLMST.BDT).Width = 80
                .Cols(_FCOLMST.VHNO).Width = 65
                .Cols(_FCOLMST.BNO).Width = 60
                .Cols(_FCOLMST.PARTY).Width = 100
                .Cols(_FCOLMST.BPCS).Width = 70
                .Cols(_FCOLMST.BQTY).Width = 70
                .Cols(_FCOLMST.RAC_NAME).Width = 140
                ' ID, ACID and PNAME are hidden below but keep their data. FindMasterRow and
                ' SetData read bill-level fields from these hidden cells.
                .Cols(_FCOLMST.ID).Width = 10
                .Cols(_FCOLMST.ACID).Width = 10
                .Cols(_FCOLMST.PNAME).Width = 10
                .Cols(_FCOLMST.SEL).DataType = GetType(System.Boolean)
                .Cols(_FCOLMST.BPCS).DataType = GetType(System.Int32)
                .Cols(_FCOLMST.BPCS).Format = "0"
                .Cols(_FCOLMST.BQTY).DataType = GetType(System.Double)
                .Cols(_FCOLMST.BQTY).Format = "0.000"
                ' Naming the column "sel" lets SelectAllRows and CheckAnyItemSelected, which look
                ' up Cols("sel"), work on both grids.
                .Cols(_FCOLMST.SEL).Name = "sel"
                .Cols(_FCOLMST.ID).Visible = False
                .Cols(_FCOLMST.ACID).Visible = False
                .Cols(_FCOLMST.PNAME).Visible = False
                .Cols(_FCOLMST.REMARK).Visible = False
                .Cols(_FCOLMST.BROKER).Visible = False
                .Cols(_FCOLMST.BROKERID).Visible = False
                .Cols(_FCOLMST.TRANSPORT).Visible = False
                ' The header cell's check box acts as select-all, handled in FLX_MASTER_AfterEdit.
                .SetCellCheck(0, _FCOLMST.SEL, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                .Cols(_FCOLMST.SEL).StyleFixedNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                .Cols(_FCOLMST.SEL).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                .Cols(_FCOLMST.SEL).Visible = _SHOWSELCOLUMN
                ' Runs after the visibility settings because SetColWidth sums only visible
                ' columns.
                SetColWidth(FLX_MASTER, _FCOLMST.PARTY)
            End With

            ' masterid 0 is used only to get the query's column set. SetGrdHeaderOnly keeps any
            ' rows from being added.
            MyReturn = SetDetailData(0, True)

        Catch ex As Exception
            MyReturn = False
            XtraMessageBox.Show("[SetControls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return MyReturn
    End Function

    ''' <summary>
    ''' Gives colIndex whatever width the other visible columns leave, minus 20. For example, with a
    ''' grid 800 wide and the default visible columns 45+80+65+60+70+70+140=530, PARTY gets
    ''' 800-530-20=250.
    ''' </summary>
    Private Sub SetColWidth(ByVal FlxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal colIndex As Integer)
        Dim xWidth As Integer = 0
        Try
            With FlxGrd
                For i As Integer = 0 To .Cols.Count - 1
                    If (.Cols(i).Visible) Then
                        If i <> colIndex Then xWidth += .Cols(i).Width
                    End If
                Next
                .Cols(colIndex).Width = .Width - xWidth - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColWidth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Lists bills with a positive remaining balance in the master grid and returns True when at
    ''' least one is found. StartUp only decides whether an empty result also pops a message box.
    ''' The callers here pass False, so an empty result just updates the label.
    ''' </summary>
    Private Function SetMasterData(Optional ByVal StartUp As Boolean = True) As Boolean
        Dim MyReturn As Boolean = False
        Dim SQLSTR As String = ""
        Dim strCtrl As String = ""
        Dim dtble As New DataTable
        Dim RNo As Integer = 0
        Dim InpTable As String = ""
        Dim ChildInpTable As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            PBAR.EditValue = 0
            ' Parent and child lines are read from the same table, so consumption is measured
            ' against lines of the same kind.
            Select Case _CHECKTABLE
                Case GARRETRA.Common.Enumerations.LSTCHECKINGTABLE.SR
                    InpTable = "ctrans"
                    ChildInpTable = "ctrans"
                Case GARRETRA.Common.Enumerations.LSTCHECKINGTABLE.STK
                    InpTable = "btrans"
                    ChildInpTable = "btrans"
            End Select
            ' Both cases build the same join. Because it yields one pre-summed row per source
            ' bill, each joined bill row subtracts its consumed total once, and sum(parent.pcs) is
            ' not multiplied by the number of child lines.
            Select Case _CHECKCOLUMN
                Case GARRETRA.Common.Enumerations.LSTCHECKINGCOLUMN.COUNT
                    ' Consumed pcs and qty are summed per source bill before the join.
                    strCtrl = "left join (select sum(jchild.pcs) as pcs,sum(jchild.qty) as qty,jchild.pur_bill_id from " & ChildInpTable & " jchild where (jchild.billtransid<>" & _CURRENTBILLID & ") group by jchild.pur_bill_id) child on (child.pur_bill_id=parent.billtransid) "
                Case GARRETRA.Common.Enumerations.LSTCHECKINGCOLUMN.DPCS
                    strCtrl = "left join (select sum(jchild.pcs) as pcs,sum(jchild.qty) as qty,jchild.pur_bill_id from " & ChildInpTable & " jchild where (jchild.billtransid<>" & _CURRENTBILLID & ") group by jchild.pur_bill_id) child on (child.pur_bill_id=parent.billtransid) "
            End Select

            ' For each bill, the balance is its summed line pcs or qty minus the consumed amount,
            ' where NULL counts as 0. For example, lines of 6 and 4 pcs with 3 consumed give bpcs
            ' 7. HAVING keeps bills whose pcs plus qty balance is above 0. Sorting by date, then
            ' by bill left-padded with '0' to 10 characters, puts "9" before "10". The city is
            ' added in brackets only when it is non-blank. The challan is escaped and matched as a
            ' prefix.
            SQLSTR = "select billmaster.trnasid as id,(case when length(trim(accountmaster.cityname))=0 then accountmaster.acname else concat(accountmaster.acname,' [',accountmaster.cityname,']') end) party,accountmaster.acname AS pname,refac.acname as rac_name,billmaster.billdate as bdt,billmaster.voucherno as vhno,billmaster.bill as bno,(sum(parent.pcs)-ifnull(child.pcs,0)) as bpcs,(sum(parent.qty)-ifnull(child.qty,0)) as bqty,accountmaster.trnasid as acid,billmaster.remarks,ifnull(brok.acname,space(1)) as broker,billmaster.brokercode as brokid,ifnull(transportermaster.trnsname,space(1)) as transport from billmaster " & _
                    "left join " & InpTable & " parent on (billmaster.trnasid=parent.billtransid) " & _
                    "left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) " & _
                    "left join accountmaster refac on (refac.trnasid=billmaster.mnuactransid) " & _
                    "left join accountmaster brok on (brok.trnasid=billmaster.brokercode) " & _
                    "left join transportermaster on (transportermaster.trnasid=billmaster.tranportrcode) " & strCtrl & _
                    "where (billmaster.mnuactransid=" & _REFACCOUNTID & ") " & IIf(_PARTYID = 0, "", "and (billmaster.actrnasid=" & _PARTYID & ") ") & _
                    IIf(_CHALLAN.Trim.Length = 0, "", "and (billmaster.bill like'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(_CHALLAN) & "%') ") & _
                    "group by parent.billtransid having ((bpcs+bqty)>0) order by bdt,lpad(bno,10,'0');"
            dtble = _COMN.GetData(SQLSTR, _CONN)
            With FLX_MASTER
                ' Resizes the grid to the header plus one row per bill. Earlier rows are
                ' overwritten or cut off, and every tick is reset to unchecked below.
                .Rows.Count = dtble.Rows.Count + 1
                PBAR.Properties.Maximum = dtble.Rows.Count
                .BeginUpdate()
                For Each rw As DataRow In dtble.Rows
                    RNo += 1
                    ' The serial is zero-padded to three digits, so 7 becomes "007".
                    .Item(RNo, _FCOLMST.SRNO) = RNo.ToString("000")
                    .SetCellCheck(RNo, _FCOLMST.SEL, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    ' The date is stored as dd/MM/yyyy display text. SetData copies this text as
                    ' BDT.
                    .Item(RNo, _FCOLMST.BDT) = Date.Parse(rw.Item("BDT")).ToString("dd/MM/yyyy")
                    .Item(RNo, _FCOLMST.VHNO) = rw.Item("VHNO")
                    .Item(RNo, _FCOLMST.BNO) = rw.Item("BNO")
                    .Item(RNo, _FCOLMST.PARTY) = rw.Item("PARTY")
                    .Item(RNo, _FCOLMST.BPCS) = rw.Item("BPCS")
                    .Item(RNo, _FCOLMST.BQTY) = rw.Item("BQTY")
                    .Item(RNo, _FCOLMST.RAC_NAME) = rw.Item("RAC_NAME")
                    .Item(RNo, _FCOLMST.ID) = rw.Item("ID")
                    .Item(RNo, _FCOLMST.ACID) = rw.Item("ACID")
                    .Item(RNo, _FCOLMST.PNAME) = rw.Item("PNAME")
                    .Item(RNo, _FCOLMST.REMARK) = rw.Item("Remarks")
                    .Item(RNo, _FCOLMST.BROKER) = rw.Item("broker")
                    .Item(RNo, _FCOLMST.BROKERID) = rw.Item("brokid")
                    .Item(RNo, _FCOLMST.TRANSPORT) = rw.Item("transport")

                    PBAR.EditValue += 1
                    PBAR.Refresh()
                Next
            End With
            If dtble.Rows.Count > 0 Then
                LBL_MSG.Text = dtble.Rows.Count.ToString & " Document(s) found"
                MyReturn = True
            Else
                LBL_MSG.Text = "There are no Pending Documents"
                If StartUp Then
                    XtraMessageBox.Show("There are no Pending Documents", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            MyReturn = False
            XtraMessageBox.Show("[SetMasterData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Ends the BeginUpdate from the loop on both the success and the error path, so the
            ' grid starts painting again.
            FLX_MASTER.EndUpdate()
            If Not IsNothing(dtble) Then
                dtble.Dispose()
            End If
            PBAR.EditValue = 0
            Me.Cursor = Cursors.Default
        End Try
        Return MyReturn
    End Function

    ''' <summary>
    ''' Appends the remaining lines of bill masterid to the detail grid, with every new line ticked.
    ''' With SetGrdHeaderOnly, it instead rebuilds the detail columns from the query's result
    ''' columns. It returns False only on an exception.
    ''' </summary>
    Private Function SetDetailData(ByVal masterid As Integer, Optional ByVal SetGrdHeaderOnly As Boolean = False) As Boolean
        Dim MyReturn As Boolean = False
        Dim SQLSTR As String = ""
        Dim dtble As New DataTable
        Dim RNo As Integer = 0
        Dim strCtrl As String = ""
        Dim InpTable As String = ""
        Dim ChildInpTable As String = ""
        Try
            PBAR.EditValue = 0
            ' Under COUNT, every other-bill child row that points at the parent's bill is joined
            ' to each parent line, so a line's sum(child.pcs) is the bill's total consumption.
            ' Under DPCS, consumption is pre-summed per child.uid and matched to parent.trnasid,
            ' so each line subtracts only what refers to it. For example, lines of 10 and 5 pcs
            ' with 3 consumed against the first line give 7 and 2 under COUNT, but 7 and 5 under
            ' DPCS.
            Select Case _CHECKTABLE
                Case GARRETRA.Common.Enumerations.LSTCHECKINGTABLE.SR
                    InpTable = "ctrans"
                    ChildInpTable = "ctrans"
                    Select Case _CHECKCOLUMN
                        Case GARRETRA.Common.Enumerations.LSTCHECKINGCOLUMN.COUNT
                            strCtrl = "left join " & ChildInpTable & " child on (parent.billtransid=child.pur_bill_id and child.billtransid<>" & _CURRENTBILLID & ") "
                        Case GARRETRA.Common.Enumerations.LSTCHECKINGCOLUMN.DPCS
                            strCtrl = "left join (select sum(jchild.pcs) as pcs,sum(jchild.qty) as qty,sum(jchild.weight) as weight,jchild.uid from " & ChildInpTable & " jchild where (jchild.billtransid<>" & _CURRENTBILLID & ") group by jchild.uid) child on (parent.trnasid=child.uid) "
                    End Select
                Case GARRETRA.Common.Enumerations.LSTCHECKINGTABLE.STK
                    InpTable = "btrans"
                    ChildInpTable = "btrans"
                    Select Case _CHECKCOLUMN
                        Case GARRETRA.Common.Enumerations.LSTCHECKINGCOLUMN.COUNT
                            strCtrl = "left join " & ChildInpTable & " child on (parent.billtransid=child.pur_bill_id and child.billtransid<>" & _CURRENTBILLID & ") "
                        Case GARRETRA.Common.Enumerations.LSTCHECKINGCOLUMN.DPCS
                            strCtrl = "left join (select sum(jchild.pcs) as pcs,sum(jchild.qty) as qty,sum(jchild.weight) as weight,jchild.uid from " & ChildInpTable & " jchild where (jchild.billtransid<>" & _CURRENTBILLID & ") group by jchild.uid) child on (parent.trnasid=child.uid) "
                    End Select
            End Select
            ' The leading "0 as slno" and "false as sel" columns exist so the grid gets SLNO and
            ' SEL columns. Both query forms follow them with parent.* and bill fields, and HAVING
            ' drops lines whose pcs plus qty remainder is not above 0. Summary mode sums per
            ' itemcode, including weight. Line mode returns one row per parent.trnasid.
            If _ENABLEITEMSUMMARY Then
                SQLSTR = "select 0 as slno,false as sel,parent.taka,billmaster.bill,parent.desc1,sum(parent.pcs) as dpcs,sum(parent.qty) as dqty,sum(parent.pcs)-ifnull(sum(child.pcs),0) as pcs,sum(parent.qty)-ifnull(sum(child.qty),0) as qty,sum(parent.weight)-ifnull(sum(child.weight),0) as weight,parent.trnasid as uid,parent.billtransid as pur_bill_id,parent.*, billmaster.remarks,ifnull(brok.acname,space(1)) as broker,billmaster.brokercode as brokid,ifnull(transportermaster.trnsname,space(1)) as transport,billmaster.trnasid as billid from billmaster " & _
                    "left join " & InpTable & " parent on (billmaster.trnasid=parent.billtransid) " & _
                    "left join accountmaster brok on (brok.trnasid=billmaster.brokercode) " & _
                    "left join transportermaster on (transportermaster.trnasid=billmaster.tranportrcode) " & strCtrl & _
                    " where (billmaster.trnasid=" & masterid & ") group by parent.itemcode having ((pcs+qty)>0);"
            Else
                SQLSTR = "select 0 as slno,false as sel,parent.taka,billmaster.bill,parent.desc1,parent.pcs as dpcs,parent.qty as dqty,parent.pcs-ifnull(sum(child.pcs),0) as pcs,parent.qty-ifnull(sum(child.qty),0) as qty,parent.trnasid as uid,parent.billtransid as pur_bill_id,parent.*, billmaster.remarks,ifnull(brok.acname,space(1)) as broker,billmaster.brokercode as brokid,ifnull(transportermaster.trnsname,space(1)) as transport,billmaster.trnasid as billid from billmaster " & _
                    "left join " & InpTable & " parent on (billmaster.trnasid=parent.billtransid) " & _
                    "left join accountmaster brok on (brok.trnasid=billmaster.brokercode) " & _
                    "left join transportermaster on (transportermaster.trnasid=billmaster.tranportrcode) " & strCtrl & _
                    " where (billmaster.trnasid=" & masterid & ") group by parent.trnasid having ((pcs+qty)>0);"
            End If


            dtble = _COMN.GetData(SQLSTR, _CONN)
            With FLX_DETAIL
                .BeginUpdate()
                If SetGrdHeaderOnly Then
                    .AllowEditing = True
                    .Rows.Count = 1
                    .Cols.Fixed = 1
                    ' Each grid column is named after a result column, so later code can address
                    ' cells by name, such as "pcs", "qty" and "billid".
                    .Cols.Count = dtble.Columns.Count
                    For Each clmn As DataColumn In dtble.Columns
                        .Cols(RNo).Name = clmn.ColumnName
                        ' Known names get fixed widths, captions and formats. Any other column is
                        ' 80 wide and visible only when the design table marks it with ShowInBill
                        ' 1.
                        Select Case clmn.ColumnName.ToUpper
                            Case "SLNO"
                                .Cols(RNo).Width = 45
                                .Cols(RNo).Caption = "SR.NO"
                            Case "SEL"
                                .Cols(RNo).Width = 40
                                .Cols(RNo).Caption = ""
                                .Cols(RNo).StyleFixedNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                                .Cols(RNo).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                            Case "TAKA"
                                .Cols(RNo).Width = 60
                                .Cols(RNo).Caption = "TAKA"
                                .Cols(RNo).DataType = GetType(System.Int32)
                                .Cols(RNo).Format = "0"
                            Case "PCS"
                                .Cols(RNo).Width = 40
                                .Cols(RNo).Caption = "PCS"
                                .Cols(RNo).DataType = GetType(System.Int32)
                                .Cols(RNo).Format = "0"
                            Case "QTY"
                                .Cols(RNo).Width = 70
                                .Cols(RNo).Caption = "QTY"
                                .Cols(RNo).DataType = GetType(System.Double)
                                .Cols(RNo).Format = "0.000"
                            Case "CUT"
                                .Cols(RNo).Width = 50
                                .Cols(RNo).Caption = "CUT"
                                .Cols(RNo).DataType = GetType(System.Double)
                                .Cols(RNo).Format = "0.00"
                            Case "RATE"
                                .Cols(RNo).Width = 60
                                .Cols(RNo).Caption = "RATE"
                                .Cols(RNo).DataType = GetType(System.Double)
                                .Cols(RNo).Format = "0.00"
                            Case "BILL"
                                .Cols(RNo).Width = 50
                                .Cols(RNo).Caption = "BILL"
                            Case "PER"
                                .Cols(RNo).Width = 40
                                .Cols(RNo).Caption = "PER"
                            Case "DESC1"
                                .Cols(RNo).Width = 150
                                .Cols(RNo).Caption = "PARTICULARS"
                            Case Else
                                .Cols(RNo).Width = 80
                                .Cols(RNo).Caption = clmn.ColumnName.ToUpper
                                .Cols(RNo).Visible = IsColumnInSubList(clmn.ColumnName)
                        End Select
                        RNo += 1
                    Next
                    .SetCellCheck(0, .Cols("sel").Index, C1.Win.C1FlexGrid.CheckEnum.Unchecked)

                    ' Places the total boxes under the PCS and QTY columns, with the label 5
                    ' pixels to their left.
                    TXT_TPCS.Width = .Cols("PCS").Width
                    TXT_TQTY.Width = .Cols("QTY").Width
                    TXT_TPCS.Left = .Cols("PCS").Left
                    TXT_TQTY.Left = .Cols("QTY").Left

                    LBL_TOTAL.Left = TXT_TPCS.Left - LBL_TOTAL.Width - 5
                    LBL_TOTAL.Top = TXT_TPCS.Top + 2

                Else
                    Me.Cursor = Cursors.WaitCursor
                    If dtble.Rows.Count > 0 Then
                        PBAR.Properties.Maximum = dtble.Rows.Count
                        RNo = .Rows.Count - 1
                        .Rows.Count += dtble.Rows.Count + 1
                        ' The header check box and each new line are set to checked, so freshly
                        ' loaded lines count in the totals and in SetData straight away.
                        .SetCellCheck(0, .Cols("sel").Index, 1)
                        For Each row As DataRow In dtble.Rows
                            RNo = RNo + 1
                            For Each col As DataColumn In dtble.Columns
                                Select Case col.ColumnName.ToUpper
                                    Case "SLNO"
                                        ' The serial comes from the grid row index, so it keeps
                                        ' counting across bills, for example 004 after three
                                        ' earlier lines.
                                        .Item(RNo, "SLNO") = RNo.ToString("000")
                                    Case "SEL"
                                        .SetCellCheck(RNo, .Cols("SEL").Index, 1)
                                    Case Else
                                        .Item(RNo, col.ColumnName) = row(col.ColumnName)
                                End Select
                            Next
                            PBAR.PerformStep()
                            ' Lets the progress bar repaint and the form respond between rows
                            ' while a large bill loads.
                            Application.DoEvents()
                        Next
                        .Rows.Remove(.Rows.Count - 1)
                        ' Enabled only when rows were added. An empty result leaves the grid and
                        ' the button as they were.
                        BTN_SELECT.Enabled = True
                    End If
                End If
            End With
            SetTotals()
            MyReturn = True
        Catch ex As Exception
            MyReturn = False
            XtraMessageBox.Show("[SetDetailData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            FLX_DETAIL.EndUpdate()
            If Not IsNothing(dtble) Then
                dtble.Dispose()
            End If
            PBAR.EditValue = 0
            Me.Cursor = Cursors.Default
        End Try
        Return MyReturn
    End Function

    ''' <summary>
    ''' Drops every detail line that belongs to billid. It marks the matching rows as selected and
    ''' then removes the grid's selected rows, so the row selection serves as the mark. Totals are
    ''' recomputed afterwards.
    ''' </summary>
    Private Sub RemoveDetailData(ByVal billid As Integer)
        Try
            With FLX_DETAIL
                For rwndx As Integer = 1 To .Rows.Count - 1
                    If .Item(rwndx, "billid") = billid Then
                        .Rows(rwndx).Selected = True
                    End If
                Next
                For Each rw As C1.Win.C1FlexGrid.Row In .Rows.Selected
                    .RemoveItem(rw.Index)
                Next
            End With
            SetTotals()
        Catch ex As Exception
            XtraMessageBox.Show("[RemoveDetailData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the master row whose hidden ID matches billid, comparing with Val so that text and
    ''' numeric cells compare alike. If nothing matches, it returns the current master row.
    ''' </summary>
    Private Function FindMasterRow(ByVal billid As Object) As Integer
        For r As Integer = 1 To FLX_MASTER.Rows.Count - 1
            If Val(FLX_MASTER.Item(r, _FCOLMST.ID)) = Val(billid) Then Return r
        Next
        Return FLX_MASTER.Row
    End Function

    ''' <summary>
    ''' Rebuilds _DTBLE from the ticked detail lines and returns True on success. The table gets one
    ''' column per grid column except SLNO and SEL, plus bill-level fields. On False the caller
    ''' keeps the dialog open.
    ''' </summary>
    Function SetData() As Boolean
        Dim MyReturn As Boolean = False
        Dim i As Integer = FLX_DETAIL.Row
        Dim rw As DataRow = Nothing
        Try
            _DTBLE.Rows.Clear()
            _DTBLE.Columns.Clear()
            _DTBLE.Reset()
            ' With no current detail row, only the header exists. The method warns and returns
            ' False, and _DTBLE is left empty.
            If i > 0 Then
                With FLX_DETAIL
                    For scntr As Integer = 0 To .Cols.Count - 1
                        Select Case .Cols(scntr).Name.ToUpper
                            Case "SLNO", "SEL"
                                Continue For
                            Case Else
                                _DTBLE.Columns.Add(.Cols(scntr).Name.ToUpper)
                        End Select
                    Next
                    ' Only these four are added. Remarks, broker, brokid and transport already
                    ' exist because the detail query returns columns with those names.
                    _DTBLE.Columns.Add("ACID")
                    _DTBLE.Columns.Add("PNAME")
                    _DTBLE.Columns.Add("BNO")
                    _DTBLE.Columns.Add("BDT")
                    For cntr As Integer = 1 To .Rows.Count - 1
                        ' A check state of 1 means checked. Unchecked lines are skipped.
                        If .GetCellCheck(cntr, .Cols("sel").Index) = 1 Then
                            rw = _DTBLE.NewRow
                            For scntr As Integer = 0 To .Cols.Count - 1
                                Select Case .Cols(scntr).Name.ToUpper
                                    Case "SLNO", "SEL"
                                        Continue For
                                    Case Else
                                        rw(.Cols(scntr).Name) = .Item(cntr, scntr)
                                End Select
                            Next
                            ' Bill-level fields come from the master row of the line's own bill.
                            Dim mRow As Integer = FindMasterRow(.Item(cntr, "billid"))
                            ' GetDataDisplay returns display text, so every value is a string and
                            ' BDT is in the dd/MM/yyyy form set in SetMasterData.
                            rw("ACID") = FLX_MASTER.GetDataDisplay(mRow, _FCOLMST.ACID)
                            rw("PNAME") = FLX_MASTER.GetDataDisplay(mRow, _FCOLMST.PNAME)
                            rw("BNO") = FLX_MASTER.GetDataDisplay(mRow, _FCOLMST.BNO)
                            rw("BDT") = FLX_MASTER.GetDataDisplay(mRow, _FCOLMST.BDT)
                            rw("Remarks") = FLX_MASTER.GetDataDisplay(mRow, _FCOLMST.REMARK)
                            rw("broker") = FLX_MASTER.GetDataDisplay(mRow, _FCOLMST.BROKER)
                            rw("brokid") = FLX_MASTER.GetDataDisplay(mRow, _FCOLMST.BROKERID)
                            rw("transport") = FLX_MASTER.GetDataDisplay(mRow, _FCOLMST.TRANSPORT)

                            _DTBLE.Rows.Add(rw)
                        End If
                    Next
                    MyReturn = True
                End With
            Else
                XtraMessageBox.Show("Invalid selection of data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MyReturn = False
            XtraMessageBox.Show("[IsColumnInSubList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rw = Nothing
        End Try
        Return MyReturn
    End Function

    ''' <summary>
    ''' Runs on FormClosed. It releases helpers, disposes the form and always disposes _EPTDTBLE,
    ''' while any exception is ignored. _DTBLE is not touched, because xShow returns it after
    ''' ShowDialog ends.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Services = Nothing
            _COMN = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_EPTDTBLE) Then
                _EPTDTBLE.Dispose()
            End If
        End Try
    End Sub

    Private Sub xtraStockLister_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CloseMe()
    End Sub

    Private Sub xtraStockLister_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Esc triggers cancel, F3 jumps to the search box with its text selected, and Shift+Enter
        ' triggers select. PerformClick does nothing while the button is disabled.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            BTN_CANCEL.PerformClick()
        End If
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F3 Then
            TXT_SRCH_CHLAN.SelectAll()
            TXT_SRCH_CHLAN.Focus()
        End If
        If Not e.Control And e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            BTN_SELECT.PerformClick()
        End If
    End Sub

    Private Sub BTN_CANCEL_Click(sender As System.Object, e As System.EventArgs) Handles BTN_CANCEL.Click
        ' Setting _DTBLE to Nothing makes xShow return Nothing, so a cancel can be told apart from
        ' an empty pick.
        _DTBLE = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' _CHALLAN must be updated before SetMasterData, because the query reads the field and not the
    ''' box.
    ''' </summary>
    Private Sub TXT_CHALLAN_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_SRCH_CHLAN.EditValueChanged
        _CHALLAN = TXT_SRCH_CHLAN.Text
        ' Re-queries on every text change. Ticks are reset, so listed lines are dropped too.
        FLX_DETAIL.Rows.Count = 1
        SetTotals()
        BTN_SELECT.Enabled = False
        SetMasterData(False)
    End Sub

    ''' <summary>
    ''' Up and Down move the master grid's current row while the user types, within rows 1 to
    ''' Rows.Count-1. Marking the key handled stops the text box from also acting on it.
    ''' </summary>
    Private Sub TXT_SRCH_CHLAN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_SRCH_CHLAN.KeyDown
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Up Then
            e.Handled = True
            If FLX_MASTER.Row > 1 Then
                FLX_MASTER.Row -= 1
            End If
        End If
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Down Then
            e.Handled = True
            If FLX_MASTER.Row < FLX_MASTER.Rows.Count - 1 Then
                FLX_MASTER.Row += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts on FLX_MASTER.Row, the row just ticked, using that row's hidden bill ID. deselect False
    ''' loads the bill's lines, and True removes them.
    ''' </summary>
    Private Sub SelectMasterData(ByVal deselect As Boolean)
        Dim s As Integer = 0
        Try
            With FLX_MASTER
                If .Row >= 1 Then
                    s = .Item(.Row, _FCOLMST.ID)
                    If deselect = False Then
                        SetDetailData(s)
                    Else
                        RemoveDetailData(s)
                    End If
                Else
                    XtraMessageBox.Show("Invalid selection of Master Data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectMasterData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the first design row whose ColDBField equals colName has ShowInBill
    ''' of 1. Columns with no design row stay hidden, and any exception also gives False.
    ''' </summary>
    Private Function IsColumnInSubList(ByVal colName As String) As Boolean
        Dim ChkPnt As Boolean = False
        Try
            Dim rw As DataRow() = _EPTDTBLE.Select("ColDBField='" & colName & "'")
            If rw.Length > 0 Then
                ChkPnt = Val(rw(0).Item("ShowInBill")) = 1
            End If
        Catch ex As Exception
            ChkPnt = False
            XtraMessageBox.Show("[IsColumnInSubList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ChkPnt
    End Function

    ''' <summary>
    ''' A click on the header tick sets every line to its state. A click on one line updates the
    ''' totals and whether select is enabled.
    ''' </summary>
    Private Sub FLX_DETAIL_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_DETAIL.AfterEdit
        If e.Col = FLX_DETAIL.Cols("sel").Index Then
            If e.Row = 0 Then
                If FLX_DETAIL.GetCellCheck(0, FLX_DETAIL.Cols("sel").Index) = 1 Then
                    SelectAllRows(FLX_DETAIL, True)
                Else
                    SelectAllRows(FLX_DETAIL, False)
                End If
                SetTotals()
            Else
                SetTotals()
                CheckAnyItemSelected(FLX_DETAIL)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the tick column can be edited. Any other edit is cancelled and the cursor moves back to
    ''' the tick column.
    ''' </summary>
    Private Sub FLX_DETAIL_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_DETAIL.BeforeEdit
        If e.Col <> FLX_DETAIL.Cols("SEL").Index Then
            e.Cancel = True
            FLX_DETAIL.Col = FLX_DETAIL.Cols("SEL").Index
        End If
    End Sub

    ''' <summary>
    ''' Sums pcs and qty over ticked lines only. Val turns blank cells into 0. For example, ticked
    ''' lines of 4 and 6 pcs with 12.5 and 7.25 qty show "10" and "19.750".
    ''' </summary>
    Private Sub SetTotals()
        Dim tpcs As Integer = 0
        Dim tqty As Double = 0
        Try
            With FLX_DETAIL
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, .Cols("sel").Index) = 1 Then
                        tpcs += Val(.Item(i, "pcs"))
                        tqty += Val(.Item(i, "qty"))
                    End If
                Next
                TXT_TPCS.Text = tpcs.ToString("0")
                TXT_TQTY.Text = tqty.ToString("0.000")
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetTotals]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub FLX_MASTER_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_MASTER.AfterEdit
        If e.Col = _FCOLMST.SEL Then
            If e.Row = 0 Then
                ' The comparison below must run before SelectAllRows changes the ticks. Otherwise
                ' every row would already match selAll, and no lines would be loaded or removed.
                ' For example, with bill 2 of 3 already ticked, ticking the header loads bills 1
                ' and 3 only, so bill 2's lines are not added twice.
                Dim selAll As Boolean = (FLX_MASTER.GetCellCheck(e.Row, e.Col) = 1)
                For r As Integer = 1 To FLX_MASTER.Rows.Count - 1
                    If (FLX_MASTER.GetCellCheck(r, _FCOLMST.SEL) = 1) <> selAll Then
                        If selAll Then SetDetailData(FLX_MASTER.Item(r, _FCOLMST.ID)) Else RemoveDetailData(FLX_MASTER.Item(r, _FCOLMST.ID))
                    End If
                Next
                SelectAllRows(FLX_MASTER, selAll)
            Else
                If FLX_MASTER.GetCellCheck(e.Row, _FCOLMST.SEL) = 1 Then
                    If FLX_MASTER.Rows.Count > 0 Then SelectMasterData(False)
                Else
                    If FLX_MASTER.Rows.Count > 0 Then SelectMasterData(True)
                End If
                ' The select button then follows the master ticks, so unticking the last bill
                ' disables it.
                CheckAnyItemSelected(FLX_MASTER)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the tick column can be edited. Other edits are cancelled and the cursor is moved to it.
    ''' </summary>
    Private Sub FLX_MASTER_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_MASTER.BeforeEdit
        If e.Col <> _FCOLMST.SEL Then
            e.Cancel = True
            FLX_MASTER.Col = _FCOLMST.SEL
        End If
    End Sub

    ''' <summary>
    ''' Sets every row, the header included, to checked (1) or unchecked (2), and then refreshes the
    ''' select button's state.
    ''' </summary>
    Private Sub SelectAllRows(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal selectall As Boolean)
        Try
            With flxGrd
                For i As Integer = 0 To .Rows.Count - 1
                    If selectall Then
                        .SetCellCheck(i, .Cols("sel").Index, 1)
                    Else
                        .SetCellCheck(i, .Cols("sel").Index, 2)
                    End If
                Next
            End With
            CheckAnyItemSelected(flxGrd)
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAllRows]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Enables select when any data row is ticked and stops at the first one. With no data rows,
    ''' the loop never runs and the button keeps its current state.
    ''' </summary>
    Private Sub CheckAnyItemSelected(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            With flxGrd
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, .Cols("sel").Index) = 1 Then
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
    ''' Ctrl+A toggles all lines by the header's state: all off when the header is ticked, all on
    ''' otherwise.
    ''' </summary>
    Private Sub FLX_DETAIL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FLX_DETAIL.KeyDown
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.A Then
            If FLX_DETAIL.GetCellCheck(0, FLX_DETAIL.Cols("sel").Index) = 1 Then
                FLX_DETAIL.SetCellCheck(0, FLX_DETAIL.Cols("sel").Index, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                SelectAllRows(FLX_DETAIL, False)
            Else
                SelectAllRows(FLX_DETAIL, True)
            End If
            SetTotals()
        End If
    End Sub

    ''' <summary>
    ''' Closes only when SetData succeeds. On failure the dialog stays open, and _DTBLE is not
    ''' returned yet.
    ''' </summary>
    Private Sub BTN_SELECT_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SELECT.Click
        If SetData() Then
            Me.Close()
        End If
    End Sub
End Class
