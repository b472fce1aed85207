' Keeps the payment rows of several bills in the hidden grid `_FLX_HIDDEN`, while `FLX_PAY` shows
' the rows of one bill. `AddNewRows` drops the stored rows for a bill. It can add a balance
' payment row to `FLX_PAY`, then copies the visible rows back into the store. `LoadPaymentData`
' works the other way, filling `FLX_PAY` with the stored rows of one bill. Columns are copied by
' index, so both grids share one column layout.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Messaging.Constants
Imports GARRETRA.Messaging.Core
Imports GARRETRA.Options
Imports GARRETRA.Printing.Samples
Imports GARRETRA.Validator
Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

    Private Function AddNewRows(ByVal pbillid As Integer) As Boolean
        AddNewRows = False
        Dim pindex As Integer = 0
        Dim i As Integer
        Try
            _FLX_HIDDEN.BeginUpdate()
            Dim FlxGrid As C1.Win.C1FlexGrid.C1FlexGrid = FLX_PAY
            For i = 0 To _FLX_HIDDEN.Rows.Count - 1
                ' `Val` of blank text is 0, so when `pbillid` is 0 this also matches rows with no
                ' bill id.
                If Val(Me._FLX_HIDDEN.GetDataDisplay(i, _fcPay.billid)) = pbillid Then
                    _FLX_HIDDEN.Rows(i).Selected = True
                Else
                    _FLX_HIDDEN.Rows(i).Selected = False
                End If
            Next
            Dim rw As Row
            ' Marking rows first and then removing the selected set avoids the index shifts that
            ' removing rows inside the counting loop would cause.
            For Each rw In _FLX_HIDDEN.Rows.Selected
                _FLX_HIDDEN.Rows.Remove(rw)
            Next
            Dim lAmount As Double
            If CHK_BAL_PAYMT.Checked = True Then
                '------------ check if any Payment in mm... then 
                If IsPaymentExist(pbillid) = False Then
                    lAmount = GetBillBalance(pbillid)
                    pindex = FlxGrid.Rows.Count - 1
                    ' An existing last row is reused only if its type is empty. Example: with one
                    ' fixed row and no data, `pindex` is 0, which is below `Fixed` (1), so a row
                    ' is added at index 1.
                    If pindex < FlxGrid.Rows.Fixed OrElse Val(FlxGrid.GetDataDisplay(pindex, _fcPay.typeid)) <> 0 Then
                        pindex = FlxGrid.Rows.Add().Index
                    End If
                    SetALData("RECEIPT", pindex, pbillid)
                End If
            End If

            For i = 0 To FlxGrid.Rows.Count - 1
                ' Every row that has a type and a nonzero bill id is copied, not only rows for
                ' `pbillid`.
                If FlxGrid.GetDataDisplay(i, _fcPay.types).Trim.Length > 0 And Val(FlxGrid.GetDataDisplay(i, _fcPay.billid)) <> 0 Then
                    pindex = _FLX_HIDDEN.Rows.Add().Index
                    For c As Integer = 0 To FlxGrid.Cols.Count - 1
                        _FLX_HIDDEN.Item(pindex, c) = FlxGrid.GetDataDisplay(i, c)
                    Next
                End If
            Next
            FlxGrid = Nothing
            AddNewRows = True
        Catch EX As Exception
            AddNewRows = False
            XtraMessageBox.Show("[AddNewRows]" & vbCrLf & EX.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _FLX_HIDDEN.EndUpdate()
        End Try
    End Function


    Private Function LoadPaymentData(ByVal pbillid As Integer) As Boolean
        LoadPaymentData = False
        Dim pindex As Integer = 0
        Dim i As Integer
        Try
            FLX_PAY.BeginUpdate()
            ' The count is reset to one row, so only the first row remains before the matching
            ' rows are appended.
            FLX_PAY.Rows.Count = 1
            With _FLX_HIDDEN
                For i = 0 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fcPay.billid)) = pbillid Then
                        pindex = FLX_PAY.Rows.Add().Index
                        For c As Integer = 0 To .Cols.Count - 1
                            FLX_PAY(pindex, c) = .GetDataDisplay(i, c)
                        Next
                    End If
                Next
            End With

            LoadPaymentData = True
        Catch EX As Exception
            XtraMessageBox.Show("[LoadPaymentData]" & vbCrLf & EX.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            FLX_PAY.EndUpdate()
        End Try
    End Function

End Class
