' A parameter dialog that lets the user pick account groups and a date range, then prints a
' two-sided (T-shaped) ledger with debits on the left and credits on the right. The constructor
' opens one MySQL connection that the Load and ReportOK handlers both use, and the Disposed
' handler releases it. Load fills the oBook selection list from a two-column query. ReportOK binds
' the selected values as parameters and runs one union query for opening balances, debits and
' credits. It then walks the rows one RefName at a time, lays the two sides next to each other,
' and adds subtotal, net and balance rows.
Imports MIVOTOR.Class1
Imports System.Math
Imports MySql.Data.MySqlClient

Public Class RptTShapeLedger
    Inherits MIVOTOR.ParamDlg
    ''' <summary>
    ''' Built in the constructor from the database name; it supplies the connection string and the
    ''' account-group lister read at load time.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' VB names are case-insensitive, so the later uses of Conn refer to this field.
    ''' </summary>
    Private conn As MySqlConnection
    Dim dtName As String = ""
    ''' <summary>
    ''' Passed to the SlReport constructor; nothing shown here assigns it, so it goes in as 0.
    ''' </summary>
    Dim iCompanyid As Integer = 0

    Private Sub RptSaleBill_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.oSDate.SetValue = Now.Date.ToString("dd-MM-yyyy")
        Me.oEDate.SetValue = Now.Date.ToString("dd-MM-yyyy")
        Me.oSDate.Focus()

        Dim _Dt As New DataTable
        Dim _cods As New DataTable
        Dim _Str As String = ""
        Dim dtstr2 As String = ""
        Try
            ' Only the column captions and TableName of this result are used; the rows are read
            ' again by the query built below.
            _cods = Services.Rep_AcGrPMasterLister(0, Conn, "")
            ' The column list holds at most the first two captions, because the loop exits after i
            ' = 1 before adding a comma. Captions A, B, C give "A, B".
            For i As Integer = 0 To _cods.Columns.Count - 1
                dtstr2 += _cods.Columns(i).Caption
                If (i = 1) Then Exit For
                dtstr2 &= ", "
            Next
            ' "order by 2" sorts the selection list by its second column.
            _Str = "select " & dtstr2 & " from " & _cods.TableName & " order by 2;"
            Using Da As New MySqlDataAdapter(_Str, Conn)
                Da.Fill(_Dt)
            End Using

            ' The values the user picks in this list become the group filter for ReportOK.
            Me.oBook.LoadCursor(_Dt, "", True, 0, False, "", "SELECTION", "sFieldText")
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            _Dt.Dispose()
        End Try
    End Sub

    Private Sub RptSaleBill_ReportCancel() Handles MyBase.ReportCancel
        Me.Close()
    End Sub

    Private Sub RptSaleBill_ReportOK() Handles MyBase.ReportOK
        Dim _Str As String, rName As String, fldname As String
        Try

            Dim _drSubTot As Decimal = 0
            Dim _crSubTot As Decimal = 0
            Dim _drgrossTot As Decimal = 0
            Dim _crgrossTot As Decimal = 0
            Dim Code As String = ""
            Dim i As Integer = 0
            Dim REFlst As String
            Dim _dt As New DataTable


            Dim _REP As New SlReport(Me.dtName.ToUpper, Me.iCompanyid, Me.Conn)

            ' This string only tests whether anything is selected; the query itself uses the
            ' parameters built by RefParamList from the same values.
            REFlst = ArrayToStrList(Me.oBook.GetValue)
            If REFlst <> "" Then
                ' Twelve columns: six for the debit side, then six for the credit side.
                _REP.AddColumn("DrBills", "DrBills", "C", 15)
                _REP.AddColumn("DrBillDate", "DrBillDate", "C", 10)
                _REP.AddColumn("DrVoucherNo", "DrVoucherNo", "C", 10, "#########0")
                _REP.AddColumn("DrRefName", "DrRefName", "C", 30)
                _REP.AddColumn("DrParty", "DrParty", "C", 30)
                _REP.AddColumn("DR_AMT", "DR_AMT", "C", 12, , , , SlReport.TEXTALIGN.RIGHT)
                _REP.AddColumn("CrBills", "CrBills", "C", 15)
                _REP.AddColumn("CrBillDate", "CrBillDate", "C", 10)
                _REP.AddColumn("CrVoucherNo", "CrVoucherNo", "C", 10, "#########0")
                _REP.AddColumn("CrRefName", "CrRefName", "C", 30)
                _REP.AddColumn("CrParty", "CrParty", "C", 30)
                _REP.AddColumn("CR_AMT", "CR_AMT", "C", 12, , , , SlReport.TEXTALIGN.RIGHT)

                Dim RefCmd As New MySqlCommand()
                RefCmd.Connection = Conn
                ' Returns text such as "(@ref0, @ref1)" and adds those parameters to RefCmd. The
                ' same text is reused in all three IN clauses, and each clause binds to the same
                ' named parameters.
                Dim RefIn As String = RefParamList(Me.oBook.GetValue, RefCmd)
                ' The opening branch takes CR_AMT from the OP row, or -DR_AMT when CR_AMT is 0,
                ' and subtracts the debit-minus-credit total of earlier non-OP rows. Example: OP
                ' debit 500, prior debits 200, prior credits 50 gives -500 - 150 = -650. Sorting
                ' by Code descending puts OP, then DR, then CR inside each RefName. The debit and
                ' credit amounts come back as text, so the code below reads them with Val.
                _Str = " select 0 as VOUCHER_NO,  '' BILLS, " &
                    "Cast( '" + CDate(Me.oSDate.Text).ToString("yyyy-MM-dd") + "' as Date ) BILLDATE,  " &
                    "       'Opening Balance' Party, 0 AC_CODE, `@AG_REFNAME` RefName,  " &
                    "        AG_CODE, case a.`CR_AMT` when 0 then (-1 * a.`DR_AMT`) else (1 * a.`CR_AMT`) end   " &
                    "                  - ifnull(" &
                    "( select  sum(b.`DR_AMT`) - sum(b.`CR_AMT`)  " &
                    "                          from `register` b  " &
                    "                          where b.menu_type <> 'OP' and  b.BillDate <  '" + CDate(Me.oSDate.Text).ToString("yyyy-MM-dd") + "' and b.`AG_Code` = a.`AG_Code` ),0) CR_AMT," &
                    " 0 DR_AMT, 'OP' Code from `register` a  " &
                    "where a.menu_type = 'OP' and a.`AG_Code` in  " + RefIn +
                    " union All " +
                    " SELECT    Drregister.VOUCHER_NO, Drregister.BILLS, Drregister.BILLDATE, Drregister.`@AC_NAME` Party,   " +
                    " Drregister.AC_CODE, Drregister.`@AG_REFNAME` RefName, Drregister.AG_CODE, 0  CR_AMT,   " +
                    " CONVERT(Drregister.DR_AMT USING utf8) DR_AMT, 'DR' Code " +
                    " FROM  register Drregister " +
                    " where    (DRRegister.DR_AMT > 0) AND    " +
                    " DRRegister.Menu_Type <> 'OP'  and   " +
                    " (DRRegister.AG_CODE in  " + RefIn + "  ) and DRRegister.BILLDATE between '" + CDate(Me.oSDate.Text).ToString("yyyy-MM-dd") + "' and '" + CDate(Me.oEDate.Text).ToString("yyyy-MM-dd") + "' " +
                    " union All " +
                    " select   " +
                    " CrRegister.VOUCHER_NO, CrRegister.BILLS, CrRegister.BILLDATE, CrRegister.`@AC_NAME`,   " +
                    " CrRegister.AC_CODE, CrRegister.`@AG_REFNAME`, CrRegister.AG_CODE, CONVERT(CrRegister.CR_AMT USING utf8) CR_AMT,   " +
                    " 0 DR_AMT, 'CR' Code " +
                    " FROM    register CrRegister  " +
                    "              WHERE    (CRRegister.CR_AMT > 0) AND    CRRegister.Menu_Type <> 'OP' and   (CRRegister.AG_CODE in  " + RefIn + "  )  and CRRegister.BILLDATE between '" + CDate(Me.oSDate.Text).ToString("yyyy-MM-dd") + "' and '" + CDate(Me.oEDate.Text).ToString("yyyy-MM-dd") + "'  " +
                    "  order by RefName, Code Desc, BillDate, Bills,Voucher_No"
                RefCmd.CommandText = _Str
                Using Da As New MySqlDataAdapter(RefCmd)
                    Da.Fill(_dt)
                End Using
                RefCmd.Dispose()


                ' With no rows, the method leaves before any report is shown.
                If _dt.Rows.Count = 0 Then
                    MsgBox("No Records Found In Given Criteria!", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' The outer loop never advances i itself. Each pass consumes one run of rows with
                ' the same trimmed RefName, and this relies on the query sorting by RefName.
                While Not i = _dt.Rows.Count ' FOR EACH REFName
                    rName = Alltrim(_dt.Rows(i)("RefName"))
                    _REP.AutoWord("RefName : " + rName, "Autoword", 1)

                    ' Each jagged array has six slots (bills, date, voucher, ref name, party,
                    ' amount). Each slot grows by one element per row through ReDim Preserve.
                    Dim _CrZ(5)() As String
                    Dim _DrZ(5)() As String
                    Dim _Crv As Integer = 0
                    Dim _Crr As Integer = 0
                    Dim _Drv As Integer = 0
                    Dim _Drr As Integer = 0
                    Dim dt As Decimal = 0
                    ' Subtotals reset for each group, while the gross totals keep running across
                    ' groups.
                    _crSubTot = 0 : _drSubTot = 0
                    While Not i = _dt.Rows.Count AndAlso rName = Alltrim(_dt.Rows(i)("RefName"))
                        Code = _dt.Rows(i).Item("code")
                        ' A positive opening value goes to the credit side. Zero, negative or null
                        ' values go to the debit side with the value copied into DR_AMT. The later
                        ' Math.Abs turns -650 into a debit of 650.
                        If Code = "OP" Then
                            If Not _dt.Rows(i)("CR_AMT") Is DBNull.Value AndAlso _dt.Rows(i)("CR_AMT") > 0 Then
                                Code = "CR"
                            Else
                                Code = "DR"
                                _dt.Rows(i)("DR_AMT") = _dt.Rows(i)("CR_AMT")
                            End If
                        End If
                        If Code = "CR" Then
                            For lp1 As Integer = 0 To _CrZ.Length - 1
                                ReDim Preserve _CrZ(lp1)(_Crr)
                            Next
                            _CrZ(0)(_Crr) = _dt.Rows(i).Item("Bills")
                            _CrZ(1)(_Crr) = _dt.Rows(i).Item("BillDate")
                            _CrZ(2)(_Crr) = _dt.Rows(i).Item("Voucher_No")
                            _CrZ(3)(_Crr) = _dt.Rows(i).Item("RefName")
                            _CrZ(4)(_Crr) = _dt.Rows(i).Item("Party")
                            If Not _dt.Rows(i)("CR_AMT") Is DBNull.Value Then dt = Val(_dt.Rows(i).Item("CR_AMT"))
                            ' Amounts are stored as absolute values, so both sides hold
                            ' non-negative text.
                            _CrZ(5)(_Crr) = Math.Abs(dt).ToString

                            _Crr += 1
                        Else
                            For lp1 As Integer = 0 To _DrZ.Length - 1
                                ReDim Preserve _DrZ(lp1)(_Drr)
                            Next

                            _DrZ(0)(_Drr) = _dt.Rows(i).Item("Bills")
                            _DrZ(1)(_Drr) = _dt.Rows(i).Item("BillDate")
                            _DrZ(2)(_Drr) = _dt.Rows(i).Item("Voucher_No")
                            _DrZ(3)(_Drr) = _dt.Rows(i).Item("RefName")
                            _DrZ(4)(_Drr) = IIf(_dt.Rows(i).Item("Party") Is DBNull.Value, "", _dt.Rows(i).Item("Party"))
                            _DrZ(5)(_Drr) = Math.Abs(Val(_dt.Rows(i).Item("DR_AMT"))).ToString
                            _Drr += 1
                        End If

                        i += 1
                    End While

                    ' The group prints as many rows as its longer side has entries. fldname picks
                    ' the RefName column that carries the group name. Example: 3 debits and 5
                    ' credits give 5 rows, labelled under CrRefName.
                    If Not _DrZ(0) Is Nothing Then _Drv = _DrZ(0).Length
                    If _CrZ(0) Is Nothing OrElse _CrZ(0).Length < _Drv Then
                        _Crv = _Drv
                        fldname = "DrRefName"
                    Else
                        _Crv = _CrZ(0).Length
                        fldname = "CrRefName"
                    End If
                    ' Row v pairs credit entry v with debit entry v; once the shorter side runs
                    ' out, its columns stay blank.
                    For v As Integer = 0 To _Crv - 1
                        _REP.InsertRow()

                        If Not _CrZ(0) Is Nothing AndAlso Not _CrZ(0).Length - 1 < v AndAlso Not _CrZ(0)(v) Is Nothing Then
                            _REP.Fields("CrBills", _CrZ(0)(v), False, , "Sub.Tot.")
                            ' The stored date text is parsed again with CDate and shown as
                            ' dd-MM-yyyy.
                            _REP.Fields("CrBillDate", CDate(_CrZ(1)(v)).ToString("dd-MM-yyyy"), False, , "Sub.Tot.")
                            _REP.Fields("CrVoucherNo", _CrZ(2)(v), False, , "Sub.Tot.")
                            _REP.Fields("CrRefName", _CrZ(3)(v), False, , "Sub.Tot.")
                            _REP.Fields("CrParty", _CrZ(4)(v), False, , "Sub.Tot.")
                            _REP.Fields("CR_AMT", _CrZ(5)(v), False, , "Sub.Tot.")
                            ' Subtotals and gross totals add the same absolute amounts that are
                            ' shown.
                            _crSubTot += Val(_CrZ(5)(v))
                            _crgrossTot += Val(_CrZ(5)(v))
                        End If
                        If Not _DrZ(0) Is Nothing AndAlso Not _DrZ(0).Length - 1 < v Then
                            _REP.Fields("DrBills", _DrZ(0)(v), False, , "Sub.Tot.")
                            _REP.Fields("DrBillDate", CDate(_DrZ(1)(v)).ToString("dd-MM-yyyy"), False, , "Sub.Tot.")
                            _REP.Fields("DrVoucherNo", _DrZ(2)(v), False, , "Sub.Tot.")
                            _REP.Fields("DrRefName", _DrZ(3)(v), False, , "Sub.Tot.")
                            _REP.Fields("DrParty", _DrZ(4)(v), False, , "Sub.Tot.")
                            _REP.Fields("DR_AMT", _DrZ(5)(v), False, , "Sub.Tot.")
                            _drSubTot += Val(_DrZ(5)(v))
                            _drgrossTot += Val(_DrZ(5)(v))
                        End If
                        _REP.UpdateRow()
                    Next
                    ' Group footer: a dashed line, then a row with the group name and the two
                    ' subtotals.
                    _REP.AutoLineFill("-")
                    _REP.InsertRow()

                    _REP.Fields(fldname, rName, False, , "Sub.Tot.")
                    _REP.Fields("CrParty", "Gross Amt :", True, , "Sub.Tot.")
                    _REP.Fields("DrParty", "Gross Amt :", True, , "Sub.Tot.")

                    _REP.Fields("DR_AMT", Str(_drSubTot, 12, 2), True, , "Sub.Tot.")
                    _REP.Fields("CR_AMT", Str(_crSubTot, 12, 2), True, , "Sub.Tot.")
                    _REP.UpdateRow()
                End While
                ' The net row carries the gross totals across all groups. fldname and rName still
                ' hold the values from the last group.
                _REP.InsertRow()
                _REP.Fields("CrParty", "Net Amt :", True, , "Sub.Tot.")
                _REP.Fields("DrParty", "Net Amt :", True, , "Sub.Tot.")

                _REP.Fields("DR_AMT", Str(_drgrossTot, 12, 2), True, , "Sub.Tot.")
                _REP.Fields("CR_AMT", Str(_crgrossTot, 12, 2), True, , "Sub.Tot.")
                _REP.Fields(fldname, rName, False, , "Sub.Tot.")
                _REP.UpdateRow()
                _REP.InsertRow()
                _REP.Fields(fldname, rName, False, , "Sub.Tot.")
                _REP.Fields("CrParty", "Balance Amt :", True, , "Sub.Tot.")
                _REP.Fields("DrParty", "Balance Amt :", True, , "Sub.Tot.")
                ' The difference goes on the smaller side, as in a T account. Debits 1000 and
                ' credits 1200 put 200.00 under DR_AMT. Equal totals put 0.00 under CR_AMT.
                If _crgrossTot > _drgrossTot Then
                    _REP.Fields("DR_AMT", Str(Math.Abs(_drgrossTot - _crgrossTot), 12, 2), True, , "Sub.Tot.")
                Else
                    _REP.Fields("CR_AMT", Str(Math.Abs(_drgrossTot - _crgrossTot), 12, 2), True, , "Sub.Tot.")
                End If
                _REP.UpdateRow()
                ' Grouping and the hidden column both use the RefName column chosen for the last
                ' group.
                _REP.GroupText(fldname)

                _dt.Dispose()


                _REP.HideColumn(fldname)


                ' The caption repeats the chosen range, with both dates reformatted as dd/MM/yyyy.
                _REP.cRptCaption = "T-Shaped Ledger Report" & " " & " From " + Format(CDate(Me.oSDate.Text), "dd/MM/yyyy") + " To " + Format(CDate(Me.oEDate.Text), "dd/MM/yyyy")
                _REP.ShowReport(MdiParent)
            Else
                ' Shown when the selection is empty, so no query runs.
                MsgBox("RefName Not Selected  ", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' Any failure in building or showing the report ends here with the full exception
            ' text.
            MsgBox(ex.ToString, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
        End Try
    End Sub

    Private Function RefParamList(ByVal values As Object, ByVal cmd As MySqlCommand) As String
        Dim names As New System.Collections.Generic.List(Of String)
        For Each v As Object In values
            Dim pName As String = "@ref" & names.Count.ToString()
            cmd.Parameters.AddWithValue(pName, v)
            names.Add(pName)
        Next
        Return "(" & String.Join(", ", names) & ")"
    End Function

    ''' <summary>
    ''' The connection is opened here and stays open for the life of the form, so Load and ReportOK
    ''' can query at once.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)

        ' This call is required by the designer.
        InitializeComponent()

        dtName = databaseName
        Services = New RaldaDor.Services.Fetch(databaseName)
        Conn = New MySqlConnection(Services.GetConnectionString)
        Conn.Open()
    End Sub

    Private Sub RptTShapeLedger_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Releases the connection opened in the constructor when the form is disposed.
        If Conn IsNot Nothing Then Conn.Dispose()
    End Sub

End Class
