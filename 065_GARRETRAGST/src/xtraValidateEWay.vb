' A modal dialog that checks the rows ticked in a caller's C1FlexGrid against e-way bill data
' fetched per bill from MySQL. Each failing row is coloured red and gets its messages in the
' grid's "error" column. The caller passes the grid to xShow, which blocks until the form closes
' and then returns a status string: "1" when every ticked row passed, "-1" after the Close button,
' and "0" otherwise. Validation runs from the Validate button or F8. ValidateEntries walks the
' grid and hands each fetched table to ValidateBillEntries, and the two share the _ErrorMsg field,
' whose emptiness decides pass or fail.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Public Class xtraValidateEWay

    Private _CONN As MySqlConnection
    Private _COMON As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Status string handed back by xShow; only the constructor and the two buttons assign it.
    ''' </summary>
    Private _RETURN As String
    Private _FLX As C1FlexGrid
    Private _datatable As DataTable
    ''' <summary>
    ''' Messages built by ValidateBillEntries for the current bill; ValidateEntries empties it for
    ''' every grid row, so text never carries over between invoices.
    ''' </summary>
    Private _ErrorMsg As String


    Public Sub New(ByVal mysqlConn As MySqlConnection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _COMON = New GARRETRA.Common.comfunc
        _datatable = New DataTable()
        ' Starts as "0", so closing the window from the title bar reports not validated.
        _RETURN = "0"
        _CONN = mysqlConn

    End Sub

    ''' <summary>
    ''' The grid needs "sel", "billid", "bno" and "error" columns, and row 0 is skipped as the
    ''' header. ShowDialog blocks, so the returned value is whatever the last button set.
    ''' </summary>
    Public Function xShow(ByVal parant As Form, ByVal flx As C1FlexGrid) As String
        Me.Text = "Validate"
        _FLX = flx
        _ErrorMsg = ""
        Me.LBL_MSG.Text = ""
        Me.LBL_COUNT.Text = ""
        Me.PBAR.EditValue = 0
        Me.ShowDialog(parant)
        Return _RETURN
    End Function

    ''' <summary>
    ''' Called from FormClosing; the table is disposed in Finally so it is released even if Dispose
    ''' throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _COMON = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_datatable) Then
                _datatable.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every ticked row passed. One failure or an exception makes it False,
    ''' but the loop carries on so all failing rows are marked. Example: with 3 ticked rows where
    ''' the second fails, the bar maximum is 3, the label reads "2 of 3", row 2 turns red and the
    ''' result is False.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Dim i As Integer
        Dim r As Boolean = True
        Dim fldName As String = ""
        Dim fldValue As Integer = 0
        Dim fldBno As String = ""
        Dim ModeCode As Integer
        Dim selectedCount As Integer = GetSelectedItemCount()
        Dim procCount As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor
            Me.PBAR.EditValue = 0
            ' Maximum equals the ticked count, so one PerformStep per ticked row fills the bar
            ' exactly.
            PBAR.Properties.Maximum = selectedCount
            With _FLX
                For i = 1 To .Rows.Count - 1
                    _ErrorMsg = ""
                    ' Cleared for unticked rows too, so messages from an earlier run disappear.
                    .Item(i, "error") = ""
                    If .GetCellCheck(i, .Cols("sel").Index) = CheckEnum.Checked Then

                        procCount = procCount + 1
                        fldValue = CType(.Item(i, "billid"), Integer)
                        fldBno = CType(.Item(i, "bno"), String)

                        LBL_MSG.Text = "Validating Invoice " & fldBno
                        LBL_COUNT.Text = procCount.ToString() & " of " & selectedCount.ToString()
                        ' Lets the labels repaint while the loop runs on the UI thread.
                        Application.DoEvents()

                        _datatable.Rows.Clear()
                        ' A fresh table is fetched for each bill ID and replaces the previous
                        ' reference.
                        _datatable = _COMON.GetEWayJSONData(fldValue, _CONN)

                        If Not ValidateBillEntries(_datatable) Then
                            .Item(i, "error") = "Invoice No." & fldBno & vbCrLf & _ErrorMsg
                            Dim rng As New CellRange
                            ' Red text across columns 1 to the last marks the row; the Else branch
                            ' sets black so a row fixed since an earlier run loses its red.
                            _FLX.GetCellRange(i, 1, i, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                            r = False
                        Else
                            _FLX.GetCellRange(i, 1, i, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                        End If

                        PBAR.PerformStep()
                        Application.DoEvents()

                    End If
                Next
            End With
        Catch ex As Exception
            r = False
            XtraMessageBox.Show("[ValidateEntries]" & vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Reset in Finally so the bar is cleared even after an exception.
            Me.PBAR.EditValue = 0
            Me.Cursor = Cursors.Default
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Bill-level columns are checked only on the first row of d, while HSN and taxable value are
    ''' checked on every row and numbered by procCount. The result is True only if _ErrorMsg is
    ''' still empty afterwards, so the caller must clear it first. Example: two items where the
    ''' second has a blank hsncode adds "Invalid HSN Code of Item No.2".
    ''' </summary>
    Private Function ValidateBillEntries(ByVal d As DataTable) As Boolean
        Dim r As Boolean = False
        Dim procCount As Integer = 0
        Try
            For Each row As DataRow In d.Rows
                procCount = procCount + 1
                For Each col As DataColumn In d.Columns
                    ' Lower-casing makes column matching case-insensitive, but the direct lookups
                    ' of transMode, vehicleNo and transDocDate use exact names.
                    Select Case col.ColumnName.ToLower()
                        Case "usergstin"
                            If procCount = 1 Then
                                If Not _COMON.ValidateGSTIN(row(col.ColumnName)) Then
                                    _ErrorMsg &= "=> Invalid User GSTIN. Check Company GSTIN." & vbCrLf
                                End If
                            End If
                        Case "fromgstin"
                            If procCount = 1 Then
                                If Not _COMON.ValidateGSTIN(row(col.ColumnName)) Then
                                    _ErrorMsg &= "=> Invalid Company GSTIN." & vbCrLf
                                End If

                            End If
                        Case "togstin"
                            If procCount = 1 Then
                                If Not _COMON.ValidateGSTIN(row(col.ColumnName)) Then
                                    _ErrorMsg &= "=> Invalid Party GSTIN." & vbCrLf
                                End If
                            End If

                        Case "frompincode"
                            If procCount = 1 Then
                                If Not _COMON.ValidatePinCode(row(col.ColumnName)) Then
                                    _ErrorMsg &= "=> Invalid Supplier (Company) Pincode." & vbCrLf
                                End If
                            End If

                        Case "topincode"
                            If procCount = 1 Then
                                If Not _COMON.ValidatePinCode(row(col.ColumnName)) Then
                                    _ErrorMsg &= "=> Invalid Consignee Pincode." & vbCrLf
                                End If
                            End If

                        Case "transporterid"
                            If procCount = 1 Then
                                ' Only mode code 1 is checked. It fails only when the transporter
                                ' ID is not a valid GSTIN and the vehicle number is blank, so
                                ' either one is enough.
                                Dim modeCode As Integer = _COMON.EwayGetTrasportModeCode(row("transMode"))
                                Select Case modeCode
                                    Case 1
                                        If Not _COMON.ValidateGSTIN(row(col.ColumnName)) And row("vehicleNo").ToString().Trim.Length = 0 Then
                                            _ErrorMsg &= "=> If Mode is Road, Transporter ID or Vechile Number is mandatory." & vbCrLf
                                        End If
                                End Select
                            End If

                        Case "transdocdate"
                            If procCount = 1 Then
                                ' A date after today is flagged. An unparseable value throws into
                                ' the Catch, which shows the message and returns False.
                                Dim transDate As Date = Date.Parse(row("transDocDate"))
                                If transDate > Now.Date Then
                                    _ErrorMsg &= "=> Transporter document date (LR Date) should be less than or equal to current date." & vbCrLf
                                End If
                            End If

                        Case "totalvalue"
                            If procCount = 1 Then
                                ' Val reads only a leading number, so a blank or non-numeric total
                                ' becomes 0 and is flagged.
                                If Val(row(col.ColumnName)) <= 0 Then
                                    _ErrorMsg &= "=> Invalid invoice total value." & vbCrLf
                                End If
                            End If

                        Case "hsncode"
                            If row(col.ColumnName).ToString().Trim.Length = 0 Then
                                _ErrorMsg &= "=> Invalid HSN Code of Item No." & procCount.ToString & vbCrLf
                            End If

                        Case "taxableamount"
                            'check taxable value for each item
                            If Val(row(col.ColumnName)) <= 0 Then
                                _ErrorMsg &= "=> Invalid taxable value of Item No." & procCount.ToString & vbCrLf
                            End If

                    End Select
                Next
            Next
            r = (_ErrorMsg.Trim.Length = 0)
        Catch ex As Exception
            r = False
            XtraMessageBox.Show("[ValidateBillEntries]" & vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return r
    End Function

    Private Sub xtraValidateEWay_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub xtraValidateEWay_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Only bare F8 or F9, with no Ctrl, Shift or Alt, is acted on; each simply clicks the
        ' matching button.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F8 Then
            BTN_VALIDATE.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' _RETURN is set before Close, and closing runs CloseMe, so xShow receives this value after
    ''' the form is disposed.
    ''' </summary>
    Private Sub BTN_VALIDATE_Click(sender As Object, e As EventArgs) Handles BTN_VALIDATE.Click
        If ValidateEntries() Then
            _RETURN = "1"
        Else
            _RETURN = "0"
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Uses the same tick test as ValidateEntries so the progress total matches the rows processed;
    ''' on an error it reports 0.
    ''' </summary>
    Private Function GetSelectedItemCount() As Integer
        Dim r As Integer = 0
        Try
            With _FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, .Cols("sel").Index) = CheckEnum.Checked Then
                        r = r + 1
                    End If
                Next
            End With
        Catch ex As Exception
            r = 0
            XtraMessageBox.Show("[GetSelectedItemCount]" & vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return r
    End Function

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        ' "-1" lets the caller tell a cancel apart from a failed validation.
        _RETURN = "-1"
        Me.Close()
    End Sub
End Class
