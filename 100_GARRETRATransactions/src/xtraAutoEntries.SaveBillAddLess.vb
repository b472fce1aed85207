' Saves the add/less charges of one entry row as BILL_ADD_LESS_TRANS records and posts an account
' entry for each charge. It walks the columns of flxEntry. The gross column supplies the base
' amount. Every other column whose caption matches a row of flx_AddLess is a charge and takes its
' settings from that master row. The insert's column list and value list both come from
' DTBLE_BILL_AL_SCHEMA, and each insert runs on CONN. A successful insert is followed by a
' SaveGARRETRATransactions call, and _CANCEL can stop the loop between steps.
Imports GARRETRA.Common
Imports GARRETRA.Listers.Lists
Imports GARRETRA.Transactions.BillClass
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports C1.Win.C1FlexGrid

Partial Public Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm

#Region "SAVE"

    ''' <summary>
    ''' Saves each charge column of one entry row as a BILL_ADD_LESS_TRANS line and posts its
    ''' account entry. A charge whose insert or posting fails ends the row with False; otherwise the
    ''' result is whatever the last column processed left in flg, and a cancel returns it as it stands.
    ''' </summary>
    Private Function SaveBillAddLess(ByVal menutype As Integer, ByVal billid As Integer, ByVal billdate As String, ByVal vhno As Integer, ByVal billno As Integer, ByVal partyid As Integer, ByVal entryRowIndex As Integer, ByVal IsthisSale As Boolean, ByVal execute As Boolean) As Boolean
        ' flg starts False, so a row that reaches no column branch and throws nothing returns
        ' False.
        Dim flg As Boolean = False
        Dim sql As String = ""
        Dim fldstring As String = ""
        Dim valsstring As String = ""
        Dim RowIndex_AL As Integer = 0
        Dim RowCount_AL As Integer = 0
        Dim RateAmount As Double = 0
        Dim OnAmount As Double = 0
        Dim Amount As Double = 0
        Dim OutPutAmount As Double = 0

        Dim ACTranssID As Integer = 0
        Dim AlTRansID As Integer = 0

        Dim Description As String = "" 'flxALCols.Description
        Dim Expression As String = ""
        Dim QueryType As String = ""
        Dim srcValue As String = ""
        Dim calWithBill As String = ""
        Dim Kind As String = ""

        Dim RowINDex As Integer = 0
        Dim GrossAmount As Double = 0
        Try
            With flxEntry
                ' The loop starts at column 1, so column 0 of flxEntry is never read.
                For iii As Integer = 1 To .Cols.Count - 1 Step 1
                    Select Case .Cols(iii).Name.ToUpper
                        ' These columns hold no charge; they only set flg True, so a row with no
                        ' charge columns returns True.
                        Case "DAT", "REM", "AMT"
                            flg = True
                        Case "GAMT"
                            flg = True
                            ' GrossAmount is set only when the GAMT column is reached, so a charge
                            ' column to its left computes OutPutAmount against 0.
                            GrossAmount = Val(.GetDataDisplay(entryRowIndex, iii))
                        Case Else
                            ' A result of 0 or less means the caption names no charge, and the
                            ' column falls to the branch that only sets flg True.
                            RowIndex_AL = GetALMasterRow(.Cols(iii).Caption)
                            If RowIndex_AL > 0 Then
                                ' RowINDex counts only matched charge columns, so SRNO runs 1, 2,
                                ' 3 in column order however many plain columns lie between.
                                RowINDex = RowINDex + 1
                                Description = flx_AddLess.GetDataDisplay(RowIndex_AL, flxALCols.Description)
                                Expression = flx_AddLess.GetDataDisplay(RowIndex_AL, flxALCols.Expression)
                                QueryType = flx_AddLess.GetDataDisplay(RowIndex_AL, flxALCols.Behavior)
                                srcValue = flx_AddLess.GetDataDisplay(RowIndex_AL, flxALCols.SourceVal)
                                calWithBill = flx_AddLess.GetDataDisplay(RowIndex_AL, flxALCols.CalWithBill)
                                Kind = flx_AddLess.GetDataDisplay(RowIndex_AL, flxALCols.Kind)
                                AlTRansID = Val(flx_AddLess.GetDataDisplay(RowIndex_AL, flxALCols.TransID))
                                ACTranssID = Val(flx_AddLess.GetDataDisplay(RowIndex_AL, flxALCols.ACTransID))
                                RateAmount = Val(flx_AddLess.GetDataDisplay(RowIndex_AL, flxALCols.RateAmount))
                                'If CALCULATE ONAMNT
                                Select Case Kind.ToUpper
                                    ' A DEFAULT kind takes the base amount stored on the master
                                    ' row; any other kind has GetOnAmount work it out from the
                                    ' master row, the entry row and the column.
                                    Case "DEFAULT"
                                        OnAmount = Val(flx_AddLess.GetDataDisplay(RowIndex_AL, flxALCols.OnAmount))
                                    Case Else
                                        OnAmount = GetOnAmount(RowIndex_AL, entryRowIndex, iii)
                                End Select
                                ' Val of the shown text gives 0 for an empty or non-numeric cell,
                                ' and that 0 is still inserted and posted.
                                Amount = Val(.GetDataDisplay(entryRowIndex, iii))
                                'IF LESS THEN gross-alamnt else Gross+ALAMNT
                                Select Case QueryType.Trim.ToUpper
                                    Case "LESS", "RGB", "RGP"
                                        ' Each charge is applied to the gross alone, not to the
                                        ' previous charge's result: with gross 1000 and amount 50,
                                        ' LESS gives 950 and any other behavior gives 1050.
                                        OutPutAmount = GrossAmount - Amount
                                    Case Else
                                        OutPutAmount = GrossAmount + Amount
                                End Select
                                sql = "INSERT INTO `BILL_ADD_LESS_TRANS` ("
                                ' The column names and, later, the values are both built by
                                ' walking DTBLE_BILL_AL_SCHEMA in the same order, which keeps each
                                ' value in line with its column.
                                For Each rw As DataRow In DTBLE_BILL_AL_SCHEMA.Rows
                                    sql += "`" + rw("colname").ToString.ToUpper + "`,"
                                Next
                                ' Mid drops the trailing comma left by the last column name.
                                sql = Mid(sql, 1, sql.Length - 1) + ") VALUES "

                                valsstring = "("

                                ' The id is fetched again for every charge, after the previous
                                ' charge's insert when execute is True.
                                RowCount_AL = Services.GetMaxNo("BILL_ADD_LESS_TRANS", "TRNASID", "", CONN)
                                For Each rw As DataRow In DTBLE_BILL_AL_SCHEMA.Rows
                                    Select Case rw("colname").ToString.ToUpper
                                        Case "TRNASID"
                                            ' TRNASID is written as a quoted string, while the
                                            ' other id and amount fields go in unquoted.
                                            valsstring += "'" & RowCount_AL & "',"
                                        Case "BILLTRANSID"
                                            valsstring += billid & ","
                                        Case "SRNO"
                                            valsstring += RowINDex & ","
                                        Case "DESCRIPTION"
                                            ' Text fields pass through MySqlHelper.EscapeString,
                                            ' and appending "" turns a Nothing value into an empty
                                            ' string first.
                                            valsstring += "'" & MySqlHelper.EscapeString(Description & "") & "',"
                                        Case "POSTINACCOUNT"
                                            valsstring += "'1',"
                                        Case "RATEAMOUNT"
                                            valsstring += RateAmount & ","
                                        Case "ONAMOUNT"
                                            valsstring += OnAmount & ","
                                        Case "AMOUNT"
                                            valsstring += Amount & ","
                                        Case "REMARK"
                                            valsstring += "'Auto',"
                                        Case "ALTRANSID"
                                            valsstring += AlTRansID & ","
                                        Case "ACTRANSID"
                                            valsstring += ACTranssID & "," ' 06/02/2017
                                        Case "EXPRESSION"
                                            valsstring += "'" & MySqlHelper.EscapeString(Expression & "") & "',"
                                        Case "BEHAVIOR"
                                            valsstring += "'" & MySqlHelper.EscapeString(QueryType & "") & "',"
                                        Case "CALWITHBILL"
                                            valsstring += "'" & MySqlHelper.EscapeString(calWithBill & "") & "',"
                                        Case "SOURCEVALUE"
                                            valsstring += "'" & MySqlHelper.EscapeString(srcValue & "") & "',"
                                        Case "ALOUTPUT"
                                            valsstring += "'" & MySqlHelper.EscapeString(Kind & "") & "',"
                                        Case "COMPANYID"
                                            valsstring += COMPANY_ID & ","
                                        Case "TTYPE"
                                            valsstring += "'BILL',"
                                        Case "OUTPUTAMOUNT"
                                            valsstring += OutPutAmount & ","
                                        Case "AUTO_POST" '06/02/2017
                                            valsstring += "'1',"
                                        Case Else
                                            ' Any schema column not named above takes the value
                                            ' _comondatasaver gives for that column.
                                            valsstring += _comondatasaver.GetDefaultColumnValue(rw("colname").ToString, DTBLE_BILL_AL_SCHEMA) & ","
                                    End Select
                                    ' Cancel is checked after every value; flg is returned as it
                                    ' stands, which can be True from an earlier column even though
                                    ' this charge was never inserted.
                                    If _CANCEL = True Then Return flg
                                Next
                                ' Together with the next two lines this closes the single tuple:
                                ' "(1,2," becomes "(1,2", then "(1,2),"+CR, then "(1,2);".
                                valsstring = Mid(valsstring, 1, valsstring.Length - 1)
                                valsstring += ")," & vbCr
                                valsstring = Mid(valsstring, 1, valsstring.Length - 2) + ";"
                                sql = sql & vbCr & valsstring

                                ' When execute is False the SQL is only built; nothing is inserted
                                ' or posted, and flg keeps the value it had before this charge.
                                If execute = True Then
                                    ' If the insert fails, no account entry is posted and the
                                    ' row ends with False.
                                    If Services.ExecuteQuery(sql, True, CONN) = True Then
                                        ' LESS, RGB and RGP pass True for a sale and False
                                        ' otherwise, and every other behavior passes the opposite;
                                        ' the charge amount is passed twice.
                                        Select Case QueryType.Trim.ToUpper
                                            Case "LESS", "RGB", "RGP"
                                                If IsthisSale = True Then
                                                    flg = SaveGARRETRATransactions(menutype, vhno, billno, billid, ACTranssID, partyid, True, Amount, Amount, billdate, "", AlTRansID, RateAmount, OnAmount, execute)
                                                Else
                                                    flg = SaveGARRETRATransactions(menutype, vhno, billno, billid, ACTranssID, partyid, False, Amount, Amount, billdate, "", AlTRansID, RateAmount, OnAmount, execute)
                                                End If

                                            Case Else
                                                If IsthisSale = True Then
                                                    flg = SaveGARRETRATransactions(menutype, vhno, billno, billid, ACTranssID, partyid, False, Amount, Amount, billdate, "", AlTRansID, RateAmount, OnAmount, execute)
                                                Else
                                                    flg = SaveGARRETRATransactions(menutype, vhno, billno, billid, ACTranssID, partyid, True, Amount, Amount, billdate, "", AlTRansID, RateAmount, OnAmount, execute)
                                                End If
                                        End Select
                                        ' The first failed posting stops the loop, so later charge
                                        ' columns of this row are not saved.
                                        If flg = False Then Return False
                                    Else
                                        Return False
                                    End If
                                    ' DoEvents lets the form handle pending events, which is how
                                    ' _CANCEL can change while the loop runs.
                                    Application.DoEvents()
                                    If _CANCEL = True Then Return flg
                                End If

                            Else
                                ' A caption with no master row leaves the charge fields untouched
                                ' and only marks the column as done.
                                flg = True
                            End If
                    End Select
                Next
            End With
        Catch ex As Exception
            ' Any exception makes the row fail and is shown with the method name so the message
            ' can be traced here.
            flg = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveBillAddLess]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' Without an early return, the result is the flg left by the last column processed.
        Return flg
    End Function

#End Region

End Class
