' Builds and runs the MySQL INSERT statements that post an automatic entry: a two-row pair in
' `garretra` and a single line in `btrans`. Each function turns the rows of a schema DataTable
' into a column list, then walks the same rows again to emit one value per column. Known column
' names take values from arguments, form controls or session values, and every other column gets a
' default from the data saver. Because both walks use the same table in the same order, columns
' and values stay aligned. The shared _CANCEL flag is checked while values are built and after
' each insert, and Application.DoEvents gives the UI a chance to set it.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validators
Imports System.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraExport
Imports DevExpress.XtraPrinting
Imports GARRETRA.Listers
Imports DevExpress.XtraGrid.Columns
Imports GARRETRA.Common.Common
Imports DevExpress.XtraGrid.Extensions
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports MySql.Data.MySqlClient
Imports GARRETRA.PRINTING

Partial Public Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm



#Region "Save Transaction GARRETRA"


    ''' <summary>
    ''' Writes two mirrored rows per call. It returns False on an exception, a failed insert, or a
    ''' cancel seen while either row is built or right after row 1. A cancel seen only after row 2
    ''' has been sent keeps True. When execute is False, the SQL is built but not run, and success
    ''' is reported.
    ''' </summary>
    Private Function SaveGARRETRATransactions(menutype As Integer, vhno As Integer, billno As String, billid As Int32, bookid As Integer, partyid As Integer, partyacDebit As Boolean, grossamt As Double, netamount As Double, billdt As String, remarks As String, alCode As Integer, alRate As Double, alOnamt As Double, execute As Boolean) As Boolean
        Dim _result As Boolean = False
        Dim pCID As String = ""
        Dim iCol As String = ""
        Dim ivals As String = ""
        Dim i As Int32 = 0
        Dim TRNSID As Int32 = 0
        Try

            iCol = "INSERT INTO `garretra` ("

            For Each adr As DataRow In DTBLE_GARRETRA_SCHEMA.Rows
                iCol &= "`" & adr.Item("colname").ToString.ToUpper & "`,"
            Next
            ' Mid drops the trailing comma before closing the list, so "...`REMARKS`," becomes
            ' "...`REMARKS`) VALUES ".
            iCol = Mid(iCol, 1, iCol.Length - 1) & ") VALUES "

            ' ExCnt is also written as RECTYPE, so the first row is stored with 1 and the mirrored
            ' row with 2.
            For ExCnt = 1 To 2

                ' The ID is read inside the loop, so the lookup for row 2 runs after row 1's
                ' insert has been executed.
                TRNSID = Services.GetMaxNo("garretra", "TRNASID", "", CONN)

                ivals = "("

                For Each adr As DataRow In DTBLE_GARRETRA_SCHEMA.Rows
                    Select Case adr.Item("colname").ToString.ToUpper

                        Case "TRNASID"
                            ivals &= TRNSID & ","

                        Case "MENUTYPE"
                            ivals &= menutype & ","

                        Case "VOUCHERNO"
                            ivals &= vhno & ","

                        Case "BILLID"
                            ivals &= billid & ","

                        Case "BILL"
                            ivals &= "'" & MySqlHelper.EscapeString(If(billno, "")) & "',"

                        Case "RECTYPE"
                            ivals &= ExCnt & ","

                        ' Row 1 books bookid against partyid and row 2 swaps them. GCODE and
                        ' REFGCODE below follow the same swap, so each group ID matches its
                        ' account.
                        Case "ACTRNASID"
                            If ExCnt = 1 Then
                                ivals &= bookid & ","
                            Else
                                ivals &= partyid & ","
                            End If

                        Case "REFACTRNASID"
                            If ExCnt = 1 Then
                                ivals &= partyid & ","
                            Else
                                ivals &= bookid & ","
                            End If

                        Case "GCODE"
                            If ExCnt = 1 Then
                                ivals &= Services.GetAccountPartyGroupID(bookid, CONN) & ","
                            Else
                                ivals &= Services.GetAccountPartyGroupID(partyid, CONN) & ","
                            End If

                        Case "REFGCODE"
                            If ExCnt = 1 Then
                                ivals &= Services.GetAccountPartyGroupID(partyid, CONN) & ","
                            Else
                                ivals &= Services.GetAccountPartyGroupID(bookid, CONN) & ","
                            End If

                        ' Across the pair, grossamt appears once as a debit and once as a credit.
                        ' For example, with partyacDebit True and grossamt 500, row 1 is DR 500 /
                        ' CR 0 and row 2 is DR 0 / CR 500. False flips both rows.
                        Case "DRAMOUNT"
                            If ExCnt = 1 Then
                                If partyacDebit Then
                                    ivals &= grossamt & ","
                                Else
                                    ivals &= 0 & ","
                                End If
                            Else
                                If partyacDebit Then
                                    ivals &= 0 & ","
                                Else
                                    ivals &= grossamt & ","
                                End If
                            End If

                        Case "CRAMOUNT"
                            If ExCnt = 1 Then
                                If partyacDebit Then
                                    ivals &= 0 & ","
                                Else
                                    ivals &= grossamt & ","
                                End If
                            Else
                                If partyacDebit Then
                                    ivals &= grossamt & ","
                                Else
                                    ivals &= 0 & ","
                                End If
                            End If

                        Case "COMPANYID"
                            ivals &= COMPANY_ID & ","

                        Case "ACDATE"
                            ' Date.Parse uses the current culture, and an unparseable billdt
                            ' throws into the Catch below, so the call returns False. The same
                            ' yyyy/MM/dd text also fills POSTINGDATE, CLEARINGDATE and CHEQUEDATE.
                            ivals &= "'" & Date.Parse(billdt).ToString("yyyy/MM/dd") & "',"

                        Case "REMARKS"
                            ivals &= "'" & Validator.GetStringToSave(remarks, 0, True) & "',"

                        Case "TALLIED"
                            ivals &= "'" & 0 & "',"

                        Case "USERID"
                            ivals &= USER_ID & ","

                        Case "ALCODE"
                            ivals &= alCode & ","

                        Case "ALRATE"
                            ivals &= alRate & ","

                        Case "ALONAMOUNT"
                            ivals &= alOnamt & ","


                        Case "EPTID"
                            ivals &= EPT_ID & ","
                        Case "ACYEAR"
                            ivals &= "'" & AC_YEAR & "',"
                        Case "AUTO_POST"
                            ivals &= "'" & 1 & "',"
                        Case "POSTINGDATE"
                            ivals &= "'" & Date.Parse(billdt).ToString("yyyy/MM/dd") & "',"
                        Case "CLEARINGDATE"
                            ivals &= "'" & Date.Parse(billdt).ToString("yyyy/MM/dd") & "',"
                        Case "CHEQUEDATE"
                            ivals &= "'" & Date.Parse(billdt).ToString("yyyy/MM/dd") & "',"
                        Case Else
                            ' The column name is passed here in its original case, not the
                            ' upper-cased form that the Select matched on.
                            ivals &= _comondatasaver.GetDefaultColumnValue(adr.Item("colname").ToString, DTBLE_GARRETRA_SCHEMA) & ","
                    End Select
                    ' A cancel while values are built stops before this row's SQL is sent, and the
                    ' result is forced to False.
                    If _CANCEL Then
                        _result = False
                        Exit Try
                    End If
                Next

                ' Trimming example: "(7,1," becomes "(7,1", then "(7,1),"+vbCr. Removing the last
                ' two characters and adding ";" gives "(7,1);".
                ivals = Mid(ivals, 1, ivals.Length - 1)
                ivals &= ")," & vbCr

                ivals = Mid(ivals, 1, ivals.Length - 2) & ";"

                pCID = iCol & vbCr & ivals
                ' With execute False, the ID and group lookups above have still run, but nothing
                ' is inserted.
                If execute Then
                    _result = Services.ExecuteQuery(pCID, True, CONN)
                    ' If row 1's insert fails, row 2 is never attempted.
                    If Not _result Then
                        Exit Try
                    End If
                Else
                    _result = True
                End If
                ' Lets pending UI messages run so a cancel request can set _CANCEL before the next
                ' row is built. A cancel after the first row leaves the pair half written, so it
                ' fails.
                Application.DoEvents()
                If _CANCEL Then
                    If ExCnt = 1 Then _result = False
                    Exit Try
                End If
            Next

        Catch ex As Exception
            ' The message is prefixed with the function name so the source is visible. The caller
            ' only sees False.
            _result = False
            XtraMessageBox.Show("[SaveGARRETRATransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return _result
    End Function
#End Region

#Region "Save Transaction BTRANS"



    ''' <summary>
    ''' Writes one `btrans` line for the bill, always with SRNO 1. Item name, item code, quantity,
    ''' rate and the selected menu come from form fields and controls, not from arguments.
    ''' </summary>
    Private Function SaveBillTransactions(menutype As Integer, billid As Int32, grossamt As Double, billdate As String, vhno As Int32, billno As Int32, partyid As Integer, partyname As String, execute As Boolean) As Boolean
        Dim _result As Boolean = False
        Dim pCID As String = ""
        Dim iCol As String = ""
        Dim ivals As String = ""
        Dim i As Int32 = 0
        Dim TRNSID As String = ""
        Try

            iCol = "INSERT INTO `btrans` ("


            For Each adr As DataRow In DTBLE_BTRAN_SCHEMA.Rows
                iCol &= "`" & adr.Item("colname").ToString.ToUpper & "`,"
            Next
            iCol = Mid(iCol, 1, iCol.Length - 1) & ") VALUES "


            ' Each format string is a run of zeros, so billid 45 gives "000000000045.001". The ID
            ' is text, which is why it is quoted below.
            TRNSID = Format(billid, Replace(Space(12), " ", "0")) & "." & Format(1, Replace(Space(3), " ", "0"))


            ivals = "("

            For Each adr As DataRow In DTBLE_BTRAN_SCHEMA.Rows
                Select Case adr.Item("colname").ToString.ToUpper
                    Case "TRNASID"
                        ivals &= "'" & TRNSID & "',"

                    Case "BILLTRANSID"
                        ivals &= billid & ","

                    Case "MENU_TYPE"
                        ivals &= menutype & ","
                    Case "COMPANYID"
                        ivals &= COMPANY_ID & ","

                    Case "DESC1"
                        ' The item name is escaped and a Nothing value becomes empty text.
                        ivals &= "'" & MySqlHelper.EscapeString(If(_ITEMNAME, "")) & "',"

                    Case "ITEMCODE"
                        ivals &= _ITMID & ","

                    Case "BILLDT"
                        ivals &= "'" & Date.Parse(billdate).ToString("yyyy/MM/dd") & "',"

                    Case "VOUCHER"
                        ivals &= vhno & ","
                    ' DESIGN_ID receives the voucher number, the same value as VOUCHER. DESIGN_IMG
                    ' receives billno as quoted text.
                    Case "DESIGN_ID"
                        ivals &= vhno & ","
                    Case "DESIGN_IMG"
                        ivals &= "'" & billno & "',"

                    Case "PARTY"
                        ivals &= "'" & MySqlHelper.EscapeString(If(partyname, "")) & "',"

                    Case "AL_AC_ID"
                        ivals &= partyid & ","
                    Case "AMOUNT"
                        ivals &= grossamt & ","
                    Case "SRNO"
                        ivals &= 1 & ","
                    Case "QTY"
                        ' Val reads the leading numeric part of the text, so empty or non-numeric
                        ' input is stored as 0.
                        ivals &= Val(txtQty.Text) & ","
                    Case "RATE"
                        ' The selected menu index drives four columns. Index 0 uses grossamt as
                        ' both rates, puts the quantity in PQTY and sets SQTY to 0. Index 1 takes
                        ' the rate from txtRate, puts the quantity in SQTY and sets PQTY to 0. Any
                        ' other index uses txtRate with both quantities 0.
                        If imgListMenus.SelectedIndex = 0 Then
                            ivals &= grossamt & ","
                        Else
                            ivals &= Val(txtRate.Text) & ","
                        End If
                    Case "ACITEMRATE"
                        If imgListMenus.SelectedIndex = 0 Then
                            ivals &= grossamt & ","
                        Else
                            ivals &= Val(txtRate.Text) & ","
                        End If
                    Case "PQTY"
                        If imgListMenus.SelectedIndex = 0 Then
                            ivals &= Val(txtQty.Text) & ","
                        Else
                            ivals &= 0 & ","
                        End If
                    Case "SQTY"
                        If imgListMenus.SelectedIndex = 1 Then
                            ivals &= Val(txtQty.Text) & ","
                        Else
                            ivals &= 0 & ","
                        End If

                    Case "AUTO_POST"
                        ivals &= "'" & 1 & "',"
                    Case "VATPERCENTAGE"
                        ' VATPERCENTAGE and HSNCODE are fixed constants, stored whatever the
                        ' input.
                        ivals &= 18 & ","
                    Case "HSNCODE"
                        ivals &= "'" & 999599 & "',"

                    Case Else
                        ivals &= _comondatasaver.GetDefaultColumnValue(adr.Item("colname").ToString, DTBLE_BTRAN_SCHEMA) & ","
                End Select
                ' Leaving here returns the initial False, and no SQL is sent.
                If _CANCEL Then
                    Exit Try
                End If
            Next

            ivals = Mid(ivals, 1, ivals.Length - 1)
            ivals &= ")," & vbCr

            ivals = Mid(ivals, 1, ivals.Length - 2) & ";"

            pCID = iCol & vbCr & ivals
            If execute Then
                _result = Services.ExecuteQuery(pCID, True, CONN)
            Else
                _result = True
            End If
            ' A cancel seen after the insert exits early but keeps the insert's own result.
            Application.DoEvents()
            If _CANCEL Then
                Exit Try
            End If

        Catch ex As Exception
            _result = False
            XtraMessageBox.Show("[SaveBillTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return _result
    End Function

#End Region

End Class
