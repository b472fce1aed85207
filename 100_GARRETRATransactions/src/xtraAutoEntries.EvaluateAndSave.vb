' Works out add/less amounts for generated entry rows, checks the auto-entries form before saving,
' and writes bill headers for the saved entries. EvaluateExpression reads a formula and its
' settings from one add/less grid row. It resolves each formula token against the current entry
' row through GetCalValue, folds the values left to right and rounds the result. btnSave_Click
' runs ValidateEntry, makes sure an itemmaster row exists for the chosen menu, and stores its id
' and name in _ITMID and _ITEMNAME before calling SaveData. SaveBillMaster inserts one billmaster
' row through a stored procedure and flags it AUTO_POST. Every method catches its own errors,
' shows a message box and returns its default value instead of rethrowing.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Validators.verify
Imports System.Math
Imports DevExpress.Utils

Partial Public Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns the amount for add/less row alMasterrowIndex as applied to entry row rowIndex; onamt
    ''' is the base that the ONAMOUNT token resolves to.
    ''' </summary>
    Private Function EvaluateExpression(rowIndex As Integer, alMasterrowIndex As Integer, onamt As Double) As Double
        EvaluateExpression = 0
        Dim karkana As String = ""
        Dim rate As Double = 0
        Dim logicformula As String = ""
        Dim operatorWhiteSpace() As String = Nothing
        Dim operatorIdentifyWhiteSpace() As String = Nothing
        Dim evaluatedArr() As String = Nothing
        Dim iLoop As Integer = 0
        Dim frmpartyname As String = ""
        Dim eval As String = ""
        Dim operator1 As String = ""
        Dim calculatedValue As Double = 0
        Dim AlOnAmt As Double = 0
        Dim placeValue As String = ""
        Dim rndDemcl As Integer = 0
        Try
            ' The kind is upper-cased, so any casing of DEFAULT selects the shortcut below.
            karkana = Me.flx_AddLess.GetDataDisplay(alMasterrowIndex, flxALCols.Kind).Trim.ToUpper

            rate = Val(Me.flx_AddLess.GetDataDisplay(alMasterrowIndex, flxALCols.RateAmount))
            frmpartyname = Me.flx_AddLess.GetDataDisplay(alMasterrowIndex, flxALCols.SourceVal).Trim.ToUpper
            ' The formula is upper-cased so its tokens match the upper-case names GetCalValue
            ' tests and the upper-cased column captions it searches.
            logicformula = Me.flx_AddLess.GetDataDisplay(alMasterrowIndex, flxALCols.Expression).Trim.ToUpper

            AlOnAmt = Val(Me.flx_AddLess.GetDataDisplay(alMasterrowIndex, flxALCols.OnAmount))
            placeValue = Me.flx_AddLess.GetDataDisplay(alMasterrowIndex, flxALCols.rndMode)
            rndDemcl = Me.flx_AddLess.GetDataDisplay(alMasterrowIndex, flxALCols.rndDeml)

            ' Each operand and each operator must be its own ";"-separated token, e.g.
            ' "AMOUNT;*;RATEAMOUNT;/;100". Split always yields at least one element, so the arrays
            ' built below are never empty.
            operatorWhiteSpace = logicformula.Split(";"c)

            ' DEFAULT ignores the formula and multiplies the grid's own OnAmount column, not the
            ' onamt argument, by the rate. The jump still lands on the rounding step.
            Select Case karkana
                Case "DEFAULT"
                    EvaluateExpression = AlOnAmt * rate
                    GoTo endOfLogic
            End Select

            ' Copies the tokens one for one into a second array that grows by one element per
            ' token.
            For i As Integer = 0 To operatorWhiteSpace.Length - 1
                ReDim Preserve operatorIdentifyWhiteSpace(0 To iLoop)
                operatorIdentifyWhiteSpace(iLoop) = operatorWhiteSpace(i)
                iLoop = iLoop + 1
            Next

            ' A token that resolves to a number is replaced by that number. Operators and names
            ' GetCalValue cannot resolve are kept as written, so the fold below can recognise the
            ' operators.
            For oPLoop As Integer = 0 To operatorIdentifyWhiteSpace.Length - 1
                eval = GetCalValue(operatorIdentifyWhiteSpace(oPLoop), onamt, rate, frmpartyname, rowIndex)
                If IsNumeric(eval) Then
                    ReDim Preserve evaluatedArr(0 To oPLoop)
                    evaluatedArr(oPLoop) = eval.ToString
                Else
                    ReDim Preserve evaluatedArr(0 To oPLoop)
                    evaluatedArr(oPLoop) = operatorIdentifyWhiteSpace(oPLoop).ToString
                End If
            Next


            ' The fold runs strictly left to right with no operator precedence. Example with gamt
            ' 5000 and rate 5: 0+5000=5000, then *5=25000, then /100=250. "2;+;3;*;4" gives 20,
            ' not 14.
            If evaluatedArr.Length > 0 Then
                For i As Integer = 0 To evaluatedArr.Length - 1
                    ' Empty tokens, such as those from ";;" or a trailing ";", are skipped.
                    If evaluatedArr(i).Length > 0 Then
                        If evaluatedArr(i) = "+" Or
                            evaluatedArr(i) = "-" Or
                            evaluatedArr(i) = "*" Or
                            evaluatedArr(i) = "/" Then
                            operator1 = evaluatedArr(i)
                        Else
                            ' The last operator seen stays in force, so two operands in a row
                            ' reuse it: "2;*;3;4" gives 24. An unresolved name reaching
                            ' Double.Parse throws, and the result stays 0.
                            Select Case operator1
                                Case "+"
                                    calculatedValue = calculatedValue + Double.Parse(evaluatedArr(i))
                                Case "-"
                                    calculatedValue = calculatedValue - Double.Parse(evaluatedArr(i))
                                Case "*"
                                    calculatedValue = calculatedValue * Double.Parse(evaluatedArr(i))
                                Case "/"
                                    calculatedValue = calculatedValue / Double.Parse(evaluatedArr(i))
                                ' Before any operator is seen, the first operand is added to the
                                ' starting 0, which seeds the running total.
                                Case Else
                                    calculatedValue = calculatedValue + Double.Parse(evaluatedArr(i))
                            End Select
                        End If
                    End If
                Next
            End If

            EvaluateExpression = Val(calculatedValue)
endOfLogic:
            ' Only "ROUND-UP", in any casing, rounds up; every other mode, including blank, rounds
            ' off. The rndDeml column value is passed along with the company decimal format.
            Select Case placeValue.ToUpper
                Case "ROUND-UP"
                    EvaluateExpression = _COMN_FUNC.GetRoundedValue(RndMode.ROUNDUP, rndDemcl, EvaluateExpression, COMPANY_DESIMALS_FORMAT)
                Case Else
                    EvaluateExpression = _COMN_FUNC.GetRoundedValue(RndMode.ROUNDOFF, rndDemcl, EvaluateExpression, COMPANY_DESIMALS_FORMAT)
            End Select

        Catch ex As Exception
            ' On failure a message is shown and the function returns the last value assigned,
            ' which is 0 if the fold never finished.
            XtraMessageBox.Show("[EvaluateExpression]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            operatorWhiteSpace = Nothing
            operatorIdentifyWhiteSpace = Nothing
            evaluatedArr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Resolves one formula token to a value, returned as a string. The caller treats a numeric
    ''' string as an operand and anything else as the token itself. The default is a single space.
    ''' </summary>
    Private Function GetCalValue(fldName As String, onamt As Double, rate As Double, parantAL As String, entryRowIndex As Integer) As String
        GetCalValue = " "
        Try
            Select Case fldName
                Case "AMOUNT"
                    ' AMOUNT reads the entry row's gamt column, not the add/less row.
                    GetCalValue = Val(Me.flxEntry.GetDataDisplay(entryRowIndex, "gamt"))
                Case "ONAMOUNT"
                    GetCalValue = onamt
                Case "RATEAMOUNT"
                    GetCalValue = rate
                ' For a numeric token, the case value equals the token itself and it is returned
                ' as a number. For a non-numeric token, the case value becomes "AMOUNT", which was
                ' already matched above, so control falls to Case Else.
                Case If(IsNumeric(fldName), fldName, "AMOUNT")
                    GetCalValue = Val(fldName)
                Case Else
                    Dim colindex As Integer = 0
                    ' Matches the token against upper-cased column captions, starting at column 1.
                    ' Column 0 is never searched, so colindex 0 can mean that no column matched.
                    For alIndex As Integer = 1 To Me.flxEntry.Cols.Count - 1
                        If Me.flxEntry.Cols(alIndex).Caption.ToUpper = fldName Then
                            colindex = alIndex
                            Exit For
                        End If
                    Next
                    If colindex = 0 Then
                        ' An unmatched token, such as an operator or an unknown name, is returned
                        ' unchanged.
                        GetCalValue = fldName
                    Else
                        GetCalValue = Val(Me.flxEntry.GetDataDisplay(entryRowIndex, colindex))
                    End If
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[EvaluateExpression]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Checks run in a fixed order, and only the first failure is reported: its message is shown,
    ''' focus moves to the control to correct, and the result is False. Combo boxes hold their
    ''' selected ids in Tag, so zero or a blank Tag counts as no selection.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        ValidateEntry = False
        Try

            If Val(Me.cmbMenu.Tag) <= 0 Then
                XtraMessageBox.Show("Invalid Book/Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.cmbMenu.Focus()
            ElseIf Val(Me.cmbMenuAc.Tag) <= 0 Then
                XtraMessageBox.Show("Invalid Book/Menu Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.cmbMenuAc.Focus()
            ElseIf Val(Me.cmbAcGrup.Tag) <= 0 Then
                XtraMessageBox.Show("Invalid Account group.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.cmbAcGrup.Focus()
            ElseIf GetSelectedItems() <= 0 Then
                XtraMessageBox.Show("There is no Account selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.flxAccount.Focus()
            ElseIf Val(Me.lbl_netAmt.Text) <= 0 Then
                XtraMessageBox.Show("Invalid Amount. Generate entries [Ctrl+F8].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.btnGenerate.Focus()
            ElseIf Me.flxEntry.Rows.Count <= 1 Then
                XtraMessageBox.Show("There is no entries to be saved. Generate entries [Ctrl+F8].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.btnGenerate.Focus()
            Else
                ' Any reverse option other than the first also requires a Payment/Receipt menu.
                ' Exit Function leaves the result False.
                If Me.rbReverse.SelectedIndex > 0 Then
                    If Val(Me.cmbPayRecMenu.Tag) <= 0 Then
                        XtraMessageBox.Show("Invalid reverse entry (Payment/Receipt) Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.cmbPayRecMenu.Focus()
                        Exit Function
                    End If
                End If
                ' Both range dates are checked against the company and the selected menu. The
                ' validator itself reports any failure, so only focus is set here.
                If Not Validator.ValidateTrasactionDate(Me.txtFrom.Text, COMPANY_ID, CONN, CInt(Val(Me.cmbMenu.Tag)), True, False, True) Then
                    Me.txtFrom.Focus()
                ElseIf Not Validator.ValidateTrasactionDate(Me.txtTo.Text, COMPANY_ID, CONN, CInt(Val(Me.cmbMenu.Tag)), True, False, True) Then
                    Me.txtTo.Focus()
                Else
                    ValidateEntry = True
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[ValidateEntry]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Doubles backslashes and single quotes for embedding in a MySQL string literal: O'Neil
    ''' becomes O''Neil and a\b becomes a\\b. Nothing becomes an empty string.
    ''' </summary>
    Private Function EscapeSqlText(value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' The Close button is relabelled Cancel and the controls are disabled while saving. The
    ''' Finally block restores both, whether the save succeeds, fails or throws.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If ValidateEntry() Then
            Dim CreateItem As Boolean = True
            Try
                Me.EnableCtrls(False)

                Me.btnClose.Text = "Cancel [F9]"
                ' Only the first two menu options need an item. Monthly periods share the item
                ' SAREES; other periods use the upper-cased menu name.
                If Me.imgListMenus.SelectedIndex = 0 Or Me.imgListMenus.SelectedIndex = 1 Then
                    Dim exestr As String = ""
                    If Me.Validator.GetInterval(Me.cmbPerid.Text) = GARRETRA_DATEINTERVAL.Monthly Then
                        Me._ITEMNAME = "SAREES"
                    Else
                        Me._ITEMNAME = Me.cmbMenu.Text.Trim.ToUpper
                    End If
                    ' Looks up the item by name. When no row exists, a new id is taken from
                    ' GetMaxNo and a row is inserted with fixed values: PER 'P', HSN code 999599
                    ' and VAT 18.
                    Me._ITMID = Services.EntryExist("itemmaster", "ITEMNAME='" & EscapeSqlText(Me._ITEMNAME) & "'", CONN, False)
                    If Me._ITMID <= 0 Then
                        Me._ITMID = Services.GetMaxNo("itemmaster", "TRNASID", "", CONN)
                        exestr = "insert into itemmaster (TRNASID,ITEMNAME,ITEMDESC,GPNAME,PER,HSNCODE,ITEMVATPER) " _
                            & "values (" & Me._ITMID & ",'" & EscapeSqlText(Me._ITEMNAME) & "','" & EscapeSqlText(Me._ITEMNAME) & "','" & EscapeSqlText(Me._ITEMNAME) & "','P','999599',18);"
                        Services.ExecuteQuery(exestr, True, CONN)
                    End If
                End If
                ' CreateItem is always True at this call. The success message appears only for the
                ' first set-amount option.
                If SaveData(CreateItem) Then
                    If Me.rbSetAmount.SelectedIndex = 0 Then
                        XtraMessageBox.Show("Data have been saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    ' The generated entries are cleared only after SaveData reports success, so a
                    ' failed save leaves them on screen for another attempt.
                    Me.flxEntry.Rows.Count = 1
                End If
            Catch ex As Exception
                XtraMessageBox.Show("[btnSave_Click]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                Me.EnableCtrls(True)
                Me.btnClose.Text = "Close [F9]"
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Inserts one billmaster row and returns its TrnasID, or 0 on failure. The voucher and bill
    ''' numbers are returned through vhno and bilno. When execute is False, the numbers and id are
    ''' still computed and returned, but nothing is written.
    ''' </summary>
    Private Function SaveBillMaster(ByRef vhno As Integer,
                                    ByRef bilno As Integer,
                                    partyacid As Integer,
                                    billdate As String,
                                    remarks As String,
                                    grossamt As Double,
                                    netamt As Double,
                                    actualnetamt As Double,
                                    CityName As String,
                                    execute As Boolean) As Long

        SaveBillMaster = 0
        Try
            ' Voucher and bill numbers are numbered per menu type and company.
            vhno = Services.GetMaxNo("billmaster", "VoucherNo", "MenuType=" & Val(Me.cmbMenu.Tag) & " AND CoID=" & COMPANY_ID, CONN)
            bilno = Services.GetMaxNo("billmaster", "billno", "MenuType=" & Val(Me.cmbMenu.Tag) & " AND CoID=" & COMPANY_ID, CONN)
            Dim exestr As String
            Using Fetch As New MySqlCommand("Insert_Bill_Master", CONN)
                ' The command timeout follows the connection's timeout setting.
                Fetch.CommandTimeout = CONN.ConnectionTimeout
                Fetch.CommandType = CommandType.StoredProcedure
                ' Unlike the numbers above, the TrnasID comes from the whole table, with no menu
                ' or company filter.
                SaveBillMaster = Services.GetMaxNo("billmaster", "TrnasID", , CONN)

                Fetch.Parameters.AddWithValue("pTrnasID", SaveBillMaster)
                Fetch.Parameters.AddWithValue("pVoucherNo", vhno)
                Fetch.Parameters.AddWithValue("pCoID", COMPANY_ID)
                Fetch.Parameters.AddWithValue("pMenuType", Val(Me.cmbMenu.Tag))
                Fetch.Parameters.AddWithValue("pmnuAcTransID", Val(Me.cmbMenuAc.Tag))
                Fetch.Parameters.AddWithValue("pAcTrnasID", partyacid)
                Fetch.Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(partyacid, CONN))
                ' The bill number is also used as the challan number and as pbillno. The bill date
                ' also fills the LR, created, updated, due and check dates.
                Fetch.Parameters.AddWithValue("pBill", bilno)
                Fetch.Parameters.AddWithValue("pChalln", bilno)
                Fetch.Parameters.AddWithValue("pBillDate", Validator.GetValidFormattedDate(billdate))
                Fetch.Parameters.AddWithValue("pBrokerCode", 0)
                Fetch.Parameters.AddWithValue("pTranportrCode", 0)
                Fetch.Parameters.AddWithValue("pHasteCode", 0)
                Fetch.Parameters.AddWithValue("pLRNumber", "")
                Fetch.Parameters.AddWithValue("pLRDate", Validator.GetValidFormattedDate(billdate))
                Fetch.Parameters.AddWithValue("pCaseNo", "")
                Fetch.Parameters.AddWithValue("pNoOfCases", "")
                Fetch.Parameters.AddWithValue("pWeight", 0)
                Fetch.Parameters.AddWithValue("pFreight", 0)
                Fetch.Parameters.AddWithValue("pDhara", 0)
                Fetch.Parameters.AddWithValue("pPayDays", 0)
                Fetch.Parameters.AddWithValue("pRemarks", Validator.GetStringToSave(remarks, 100, True))
                Fetch.Parameters.AddWithValue("pNetAmount", netamt)
                Fetch.Parameters.AddWithValue("pActualNetAmount", actualnetamt)
                Fetch.Parameters.AddWithValue("pOrderNo", 0)
                ' The order date is today's date, not the bill date.
                Fetch.Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                Fetch.Parameters.AddWithValue("pUserID", USER_ID)
                Fetch.Parameters.AddWithValue("pUpdatedUser", USER_ID)
                Fetch.Parameters.AddWithValue("pCreatedOn", Validator.GetValidFormattedDate(billdate))
                Fetch.Parameters.AddWithValue("pUpdatedOn", Validator.GetValidFormattedDate(billdate))
                Fetch.Parameters.AddWithValue("pSlipVoucher", 0)
                Fetch.Parameters.AddWithValue("pUpd", "0")
                Fetch.Parameters.AddWithValue("pRecPayAmount", 0)
                Fetch.Parameters.AddWithValue("pact_recamt", 0)
                Fetch.Parameters.AddWithValue("pchecker", "")
                Fetch.Parameters.AddWithValue("pEPTID", EPT_ID)
                Fetch.Parameters.AddWithValue("pGAmt", grossamt)
                ' The party account is also the delivery account.
                Fetch.Parameters.AddWithValue("pDelivery", partyacid)
                Fetch.Parameters.AddWithValue("pDestination", CityName)
                Fetch.Parameters.AddWithValue("pduedate", Validator.GetValidFormattedDate(billdate))
                Fetch.Parameters.AddWithValue("pbillno", bilno)
                Fetch.Parameters.AddWithValue("pchdt", Validator.GetValidFormattedDate(billdate))
                Fetch.Parameters.AddWithValue("pcheckdt", Validator.GetValidFormattedDate(billdate))
                Fetch.Parameters.AddWithValue("pgodown", "")
                Fetch.Parameters.AddWithValue("plotno", "")
                Fetch.Parameters.AddWithValue("pterms", "")
                Fetch.Parameters.AddWithValue("ptot_pcs", 0)
                Fetch.Parameters.AddWithValue("ptot_qty", 0)
                Fetch.Parameters.AddWithValue("pEXCNG_AMT", 0)
                Fetch.Parameters.AddWithValue("pEXCNG_RATE", 0)
                Fetch.Parameters.AddWithValue("pTAX_TYPE", "")
                Fetch.Parameters.AddWithValue("pINV_TYPE", "")

                If execute Then
                    Fetch.ExecuteNonQuery()
                End If
            End Using

            exestr = ""
            ' The AUTO_POST flag is set in a separate statement after the insert, and only when
            ' execute is True.
            exestr = "update billmaster set AUTO_POST='1' where (TrnasID=" & SaveBillMaster & ");"
            If execute Then
                Services.ExecuteQuery(exestr, True, CONN)
            End If
        Catch ex As Exception
            ' Any failure returns 0. vhno and bilno may still hold the numbers drawn before the
            ' error.
            SaveBillMaster = 0
            XtraMessageBox.Show("[SaveBillMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

End Class
