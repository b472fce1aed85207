' The ledger form's partial class deletes the voucher on the selected ledger grid row, recomputes
' running balances from the bottom of the grid upward, and toggles a row's checked flag in both
' the database and the row colors. DeleteData first takes the voucher number, menu type, company
' ID, bill ID and transaction ID from the current row. It then passes the validations in
' DeleteValidations and a confirmation prompt, and runs a chain of deletes on the shared MySQL
' connection, each only after the previous one succeeded. Every grid read goes through the column
' indexes held in grdcol. The small ItemData classes pair a name with integer values and return
' the name from ToString, and ReadLedgerData copies the grid's visible header row into a one-row
' DataSet.
Imports System.Data.SqlClient
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Printing
Imports RaldaDor
Imports MIVOTOR
Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tag names for the ledger fields; values count up from 0, so CL is 0 and QTY is 13.
    ''' </summary>
    Public Enum xmlTag
        CL
        CONAME
        DATES
        CLEARING
        VOUCHER
        BILLCHQ
        SLIP
        SDAYS
        REFERENCE
        DEBIT
        CREDIT
        BALANCE
        PCS
        QTY
    End Enum

    ''' <summary>
    ''' Whole is fixed at 0 and the rest follow in order: Tallied 1, Pending 2, Fixed 3, Deficiency
    ''' 4.
    ''' </summary>
    Public Enum LedgerTypeEnum
        Whole = 0
        Tallied
        Pending
        Fixed
        Deficiency
    End Enum

    ''' <summary>
    ''' Column indexes into flx_ledger; every GetDataDisplay and Item call in this form passes one
    ''' of these fields as the column, so a wrong value reads or writes the wrong cell.
    ''' </summary>
    Public Structure grdcols
        Public COM_SHRT As Integer
        Public TICK As Integer
        Public VH_DATE As Integer
        Public CL_DATE As Integer
        Public VH_NO As Integer
        Public BILL_CHEQUE As Integer
        Public SLIP_NO As Integer
        Public ACC_REMARKS As Integer
        Public DEBIT As Integer
        Public CREDIT As Integer
        Public BALANCE As Integer
        Public MENU_TYPE As Integer
        Public CO_ID As Integer
        Public MONTHS As Integer
        Public ACCOUNT As Integer
        Public TYPE As Integer
        Public EPT_ID As Integer
        Public MENU_AC_NAME As Integer
        Public PARTY_ID As Integer
        Public GARRETRA_TRAND_ID As Integer
        Public BILL_ID As Integer
        Public DAYS As Integer
        Public ALCODE As Integer
        Public REF_ID As Integer
        Public EXPCOLAPS As Integer
        Public PCS As Integer
        Public QTY As Integer
        Public ONAMT As Integer
        Public ALRATE As Integer
        Public ORDERNO As Integer
        Public REF_ADDRESS As Integer
        Public CODE As Integer
        Public LRNO As Integer
        Public TRANSPORT As Integer
        Public PARTY_GROUP As Integer
        Public BOOKACCOUNT As Integer
        Public COM_NAME As Integer
        Public AADHAAR As Integer
        Public ACCHECK As Integer
        Public FIXED As Integer
        Public BDAYS As Integer
    End Structure

    ''' <summary>
    ''' Column indexes for a grid listing accounts with address and balance; like every Integer
    ''' field, each is 0 until assigned.
    ''' </summary>
    Public Structure navgrdcols
        Public srno As Integer
        Public account As Integer
        Public address As Integer
        Public balance As Integer
        Public acid As Integer
    End Structure

    ''' <summary>
    ''' Column indexes for a grid of companies with a selection column and year.
    ''' </summary>
    Public Structure cogrdcols
        Public srno As Integer
        Public sel As Integer
        Public coname As Integer
        Public coyear As Integer
        Public coid As Integer
    End Structure


    ''' <summary>
    ''' Instance whose fields supply the column argument for every ledger grid access below.
    ''' </summary>
    Private grdcol As grdcols
    Private USER_ID As Integer
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Connection used for every delete and update here; its Database name is what
    ''' DeleteValidations compares with DEFAULT_DATABASE.
    ''' </summary>
    Private CONN As MySqlConnection
    Private _CONFUN As comfunc
    ''' <summary>
    ''' Format string passed to Double.ToString when SetDescBalance writes balances.
    ''' </summary>
    Private COMPANY_DESIMALS_FORMAT As String
    Private BALANCE As Double
    ''' <summary>
    ''' Compared case-insensitively with CONN.Database so that only entries in this database can be
    ''' deleted.
    ''' </summary>
    Private DEFAULT_DATABASE As String
    ''' <summary>
    ''' Passed as the year argument to IsVoucherLocked.
    ''' </summary>
    Private DEFAULT_YEAR As String

    ''' <summary>
    ''' The returned value is set only by the single delete in the -1 branch; the other branches
    ''' show success by reloading the grid through btn_show after their last delete.
    ''' </summary>
    Private Function DeleteData() As Boolean
        Dim result As Boolean = False
        Dim query As String = ""
        Dim Currow, VId, MenuType, COID, BillID, TransID As Integer
        Currow = flx_ledger.Row
        ' Val reads the leading number from the displayed text, so a cell showing 12A gives 12 and
        ' text with no leading digits gives 0.
        VId = Val(flx_ledger.GetDataDisplay(Currow, grdcol.VH_NO))
        MenuType = Val(flx_ledger.GetDataDisplay(Currow, grdcol.MENU_TYPE))
        COID = Val(flx_ledger.GetDataDisplay(Currow, grdcol.CO_ID))
        BillID = Val(flx_ledger.GetDataDisplay(Currow, grdcol.BILL_ID))
        TransID = Val(flx_ledger.GetDataDisplay(Currow, grdcol.GARRETRA_TRAND_ID))

        Try
            ' Each validation that fails ends the method here, before the user is asked anything.
            If DeleteValidations(MenuType, BillID, COID) = False Then Exit Function

            ' Button2 (No) is the default, so pressing Enter on the prompt keeps the voucher.
            If MessageBox.Show("This voucher will be removed permanently." & vbCrLf & _
                            "Are you sure you want to remove?", My.Application.Info.Title, _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                            MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                ' A menu type outside all the listed ranges matches no case, so nothing is deleted
                ' and False is returned.
                Select Case MenuType
                    ' Opening balance entries are matched by transaction ID with billid fixed at
                    ' -100 instead of by voucher number, and they have no detail or master rows to
                    ' remove.
                    Case -1
                        query = "delete from garretra where (TrnasID=" & TransID & ")" & _
                            " and (menutype=" & MenuType & ")" & _
                            " and (companyid=" & COID & ")" & _
                            " and (billid=" & -100 & "); commit;"

                        result = Services.ExecuteQuery(query, True, CONN)
                    ' Bill-type menus: the ledger row goes first, then the btrans lines, then the
                    ' add/less lines, and last the billmaster header, each step running only if
                    ' the previous ExecuteQuery returned True.
                    Case 100 To 299, 600 To 999, 1100 To 1199, 4100 To 7199
                        query = "delete from garretra where (voucherno=" & VId & ")" & _
                            " and (menutype=" & MenuType & ")" & _
                            " and (companyid=" & COID & ")" & _
                            " and (billid=" & BillID & "); commit;"

                        If Services.ExecuteQuery(query, True, CONN) Then
                            ' Bill lines are keyed by the same BillID that identified the ledger
                            ' row, narrowed by menu type.
                            query = "delete from btrans where (billtransid=" & BillID & ")" & _
                               " and (menu_type=" & MenuType & "); commit;"
                            If Services.ExecuteQuery(query, True, CONN) Then
                                query = "delete from bill_add_less_trans where" & _
                                " (billtransid=" & BillID & "); commit;"

                                If Services.ExecuteQuery(query, True, CONN) Then

                                    'delete the master one also
                                    query = "delete from billmaster where (VoucherNo=" & VId & ")" & _
                                        " and (MenuType=" & MenuType & ")" & _
                                        " and (CoID=" & COID & ")" & _
                                        " and (TrnasID=" & BillID & "); commit;"

                                    'set the LOG
                                    _CONFUN.WriteActionLog(Me.MdiParent, COID, USER_ID, BillID, _
                                                           MenuType, _
                                                           GARRETRA.Common.Enumerations.LogActions.Delete, _
                                                           CONN, "")
                                    ' The log call above runs before this master delete, so a
                                    ' Delete entry is written even when this query does not
                                    ' succeed; on success btn_show re-queries the ledger.
                                    If Services.ExecuteQuery(query, True, CONN) Then btn_show.PerformClick()
                                End If
                            End If
                        End If
                    ' Menu types 300 to 499 use the slip tables: the ledger row, then
                    ' recdtrn_trans rows matched on SlipID = BillID, then the recdtrn header.
                    Case 300 To 499
                        query = "delete from garretra where (voucherno=" & VId & ")" & _
                            " and (menutype=" & MenuType & ")" & _
                            " and (companyid=" & COID & ")" & _
                            " and (billid=" & BillID & "); commit;"
                        If Services.ExecuteQuery(query, True, CONN) Then
                            query = "delete from recdtrn_trans where (SlipID=" & BillID & "); commit;"
                            If Services.ExecuteQuery(query, True, CONN) Then
                                query = "delete from recdtrn where (VoucherNo=" & VId & ")" & _
                                        " and (mnuType=" & MenuType & ")" & _
                                        " and (CompanyID=" & COID & ")" & _
                                        " and (TrnasID=" & BillID & "); commit;"

                                'set the LOG
                                _CONFUN.WriteActionLog(Me.MdiParent, COID, USER_ID, BillID, _
                                                       MenuType, _
                                                       GARRETRA.Common.Enumerations.LogActions.Delete, _
                                                       CONN, "")
                                ' As in the bill branch, the log is written before the header
                                ' delete and the grid reloads only if that delete succeeds.
                                If Services.ExecuteQuery(query, True, CONN) Then btn_show.PerformClick()
                            End If
                        End If
                    ' Menu types 500 to 599 use the journal tables: the ledger row, then
                    ' journaltrn_trans rows matched on MasterTransID = BillID, then the journaltrn
                    ' header.
                    Case 500 To 599
                        query = "delete from garretra where (voucherno=" & VId & ")" & _
                        " and (menutype=" & MenuType & ")" & _
                        " and (companyid=" & COID & ")" & _
                        " and (billid=" & BillID & "); commit;"
                        If Services.ExecuteQuery(query, True, CONN) Then
                            query = "delete from journaltrn_trans where (MasterTransID=" & BillID & "); commit;"
                            If Services.ExecuteQuery(query, True, CONN) Then
                                query = "delete from journaltrn where (VoucherNo=" & VId & ")" & _
                                        " and (mnuType=" & MenuType & ")" & _
                                        " and (CompanyID=" & COID & ")" & _
                                        " and (TrnasID=" & BillID & "); commit;"

                                'set the LOG
                                _CONFUN.WriteActionLog(Me.MdiParent, COID, USER_ID, BillID, _
                                                       MenuType, _
                                                       GARRETRA.Common.Enumerations.LogActions.Delete, _
                                                       CONN, "")
                                If Services.ExecuteQuery(query, True, CONN) Then btn_show.PerformClick()

                            End If
                        End If
                End Select
            End If
        Catch ex As Exception
            ' On an exception result keeps the value it already had, so the caller sees False
            ' unless the -1 delete had already succeeded.
            Exceptions(ex.Message, "DeleteData")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Runs the checks in a fixed order: current-year database, company not closed, voucher not
    ''' fixed, and for bill-type menus voucher not locked. It returns True only when every check
    ''' passes and no exception is raised.
    ''' </summary>
    Private Function DeleteValidations(ByVal menutype As Integer, ByVal billid As Integer, ByVal companyid As Integer) As Boolean
        Dim result As Boolean = False
        Try
            'check whether the selectee is not of priror year
            If DEFAULT_DATABASE.ToLower <> CONN.Database.ToLower Then
                MessageBox.Show("It's not current year entry.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            'make sure that the co is not closed
            If _CONFUN.IsCompanyClosed(DEFAULT_DATABASE, companyid, CONN) Then Exit Function

            'check whether the selectee is not fixed
            If _CONFUN.IsFixedVoucher(billid, menutype, companyid, CONN) Then Exit Function

            ' Only the bill-type ranges get the lock check; -1 and menus 300 to 599 fall through
            ' to True.
            Select Case menutype

                Case -1 '' For Opening Balance Type Entry

                Case 100 To 299, 600 To 999, 1100 To 1199, 4100 To 7199

                    If _CONFUN.IsVoucherLocked(billid, CONN, companyid, DEFAULT_YEAR, True) Then Exit Function

            End Select
            result = True
        Catch ex As Exception
            Exceptions(ex.Message, "DeleteValidations")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Builds a running balance from the bottom up. It skips row 0 and the last row and adds debit
    ''' minus credit for each row. Example: row 3 debit 100, row 2 credit 40, row 1 debit 10 gives
    ''' balances 100, 60 and 70.
    ''' </summary>
    Private Sub SetDescBalance()
        Dim db As Double = 0
        Try
            With Me.flx_ledger
                For rw As Integer = .Rows.Count - 2 To 1 Step -1
                    ' Val of a blank debit or credit cell adds 0, so rows with only one side
                    ' filled still accumulate correctly.
                    db += Val(.GetDataDisplay(rw, grdcol.DEBIT)) - Val(.GetDataDisplay(rw, grdcol.CREDIT))
                    .Item(rw, grdcol.BALANCE) = db.ToString(COMPANY_DESIMALS_FORMAT)
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetDescBalance")
        End Try
    End Sub

    Private Sub CHK_BRKER_KeyPress(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                               Handles CHK_BRKER.KeyPress


        ' Character 13 is Enter; sending TAB moves focus to the next control so Enter steps
        ' through the form.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub ChangeAccountCheckedStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeAccountCheckedStatusToolStripMenuItem.Click
        ChangeAccountStatus()
    End Sub

    ''' <summary>
    ''' Treats a green row background as the checked state and flips it: green becomes accheck 0
    ''' with white and black colors, and any other color becomes accheck 1 with green and white.
    ''' </summary>
    Private Sub ChangeAccountStatus()
        Dim qry As String = ""
        Dim rowID As Integer = 0
        Dim trnid As Integer = 0
        Try
            With Me.flx_ledger
                rowID = .Row
                ' Rows with a transaction ID of 0 or less are left untouched, with no query and no
                ' color change.
                trnid = .Item(rowID, grdcol.GARRETRA_TRAND_ID)

                If trnid > 0 Then
                    ' The range spans columns 1 to the last column, so column 0 is neither tested
                    ' nor recolored.
                    If .GetCellRange(rowID, 1, rowID, (.Cols.Count - 1)).StyleDisplay.BackColor = Color.Green Then
                        qry = "update garretra set accheck=0 where (trnasid=" & trnid & "); commit;"

                        'change color of the row to white (background) and black (fore color)
                        .GetCellRange(rowID, 1, rowID, (.Cols.Count - 1)).StyleNew.BackColor = Color.White
                        .GetCellRange(rowID, 1, rowID, (.Cols.Count - 1)).StyleNew.ForeColor = Color.Black
                    Else
                        qry = "update garretra set accheck=1 where (trnasid=" & trnid & "); commit;"

                        'change color of the row to green (background) and white (fore color)
                        .GetCellRange(rowID, 1, rowID, (.Cols.Count - 1)).StyleNew.BackColor = Color.Green
                        .GetCellRange(rowID, 1, rowID, (.Cols.Count - 1)).StyleNew.ForeColor = Color.White
                    End If
                    'set the query
                    Me._CONFUN.ExecuteQry(qry, CONN)
                End If
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "ChangeAccountStatus")
        End Try
    End Sub


End Class

''' <summary>
''' Holds a display name, an integer ID and an optional description; ToString returns the name, so a
''' list or combo box holding these objects shows the name while the ID travels with it.
''' </summary>
Public Class ItemData1
    Private sName As String = ""
    Private iID As Integer = 0
    Private iDesc As String = ""
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Description defaults to an empty string when omitted.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ID As Integer, Optional ByVal Description As String = "")
        sName = Name
        iID = ID
        iDesc = Description
    End Sub

    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property

    Public Property ItemDataID() As Integer
        Get
            Return iID
        End Get
        Set(ByVal Value As Integer)
            iID = Value
        End Set
    End Property

    Public Property ItemDataDesc() As String
        Get
            Return iDesc
        End Get
        Set(ByVal Value As String)
            iDesc = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class

Public Class ReadLedgerData
    ''' <summary>
    ''' Shows a critical message box naming the method in brackets, followed by the exception text.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MsgBox("An exception was encountered." & vbCrLf & vbCrLf & "Please contact us to inform about this exception." & vbCrLf & _
                     "We are sorry for the inconvenience." & vbCrLf & vbCrLf & "Exception Description: [ " & _
                      ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, MsgBoxStyle.Critical, My.Application.Info.Title)
    End Sub


    ''' <summary>
    ''' Returns a DataSet holding one table with one row: a string column for each visible grid
    ''' column, named c plus the grid index, filled with that column's row 0 text. For example,
    ''' visible columns 0, 2 and 5 give c0, c2 and c5, so hidden columns leave gaps in the
    ''' numbering.
    ''' </summary>
    Public Function ReadLedgerHeads(ByVal LedgerGrd As C1.Win.C1FlexGrid.C1FlexGrid) As System.Data.DataSet

        Dim Ds As New System.Data.DataSet("DS_Details")
        Dim Dr As DataRow
        Dim Dt As New DataTable

        Dt.Reset()
        Try
            For Col As Integer = 0 To LedgerGrd.Cols.Count - 1
                If LedgerGrd.Cols(Col).Visible = True Then
                    ' The name passed to Add already sets ColumnName, and assigning it again gives
                    ' the same value.
                    Dt.Columns.Add("c" & CStr(Col), GetType(String)).ColumnName = "c" & CStr(Col)
                End If
            Next

            Dr = Dt.NewRow

            For Col As Integer = 0 To LedgerGrd.Cols.Count - 1
                If LedgerGrd.Cols(Col).Visible = True Then
                    ' Row 0 is read as the header row; the value stored is whatever object that
                    ' cell holds.
                    Dr("c" & CStr(Col)) = LedgerGrd(0, Col)
                End If
            Next

            Dt.Rows.Add(Dr)
        Catch ex As Exception
            Exceptions(ex.Message, "ReadLedgerHeads")
        Finally
            Dr = Nothing
            Dt.Dispose()

        End Try
        ' The table is added even after an exception, so the caller may get a table with columns
        ' but no row, or with fewer columns.
        Ds.Tables.Add(Dt)
        Return Ds
    End Function

End Class
''' <summary>
''' Pairs a name with an integer; ToString returns the name for display in list controls.
''' </summary>
Public Class ItemData2
    Private s2Name As String = ""
    Private i2ID As Integer = 0
    Public Sub New()

    End Sub
    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        s2Name = Name
        i2ID = ID
    End Sub
    Public Property Name() As String
        Get
            Return s2Name
        End Get
        Set(ByVal Value As String)
            s2Name = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the integer given as ID in the constructor.
    ''' </summary>
    Public Property b() As Integer
        Get
            Return i2ID
        End Get
        Set(ByVal Value As Integer)
            i2ID = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return s2Name
    End Function
End Class
''' <summary>
''' Pairs a name with an integer; ToString returns the name for display in list controls.
''' </summary>
Public Class ItemData3
    Private s3Name As String = ""
    Private i3ID As Integer = 0
    Public Sub New()

    End Sub
    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        s3Name = Name
        i3ID = ID
    End Sub
    Public Property Name() As String
        Get
            Return s3Name
        End Get
        Set(ByVal Value As String)
            s3Name = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the integer given as ID in the constructor.
    ''' </summary>
    Public Property c() As Integer
        Get
            Return i3ID
        End Get
        Set(ByVal Value As Integer)
            i3ID = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return s3Name
    End Function
End Class
''' <summary>
''' Holds a name, an ID and two extra integers; ToString returns the name, so list controls show it
''' while the three numbers stay available through the properties.
''' </summary>
Public Class ItemData4
    Private sName As String = ""
    Private iID As Integer = 0
    Private ExtraItem1 As Integer = 0
    Private ExtraItem2 As Integer = 0
    Public Sub New()

    End Sub
    Public Sub New(ByVal Name As String, ByVal ID As Integer, ByVal ExtraItm1 As Integer, ByVal ExtraItm2 As Integer)
        sName = Name
        iID = ID
        ExtraItem1 = ExtraItm1
        ExtraItem2 = ExtraItm2
    End Sub

    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property

    Public Property ItemDataID() As Integer
        Get
            Return iID
        End Get
        Set(ByVal Value As Integer)
            iID = Value
        End Set
    End Property
    Public Property ItemDataExtra1() As Integer
        Get
            Return ExtraItem1
        End Get
        Set(ByVal Value As Integer)
            ExtraItem1 = Value
        End Set
    End Property
    Public Property ItemDataExtra2() As Integer
        Get
            Return ExtraItem2
        End Get
        Set(ByVal Value As Integer)
            ExtraItem2 = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
