' Manages add/less charges on a voucher entry form. Ticking a row in the add/less master grid
' inserts a matching numeric column into the entry grid. Unticking it removes that column and one
' dependent column. Each added column is named with the master row's TransID and captioned with
' its description, and both keys are used later to find the master row again. GenerateAddLess
' walks the entry columns left to right: it fills each charge cell from its base amount, then sets
' the net "amt". A column can only be added after its source, so sources are always computed
' before the columns that depend on them.
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

Partial Public Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reacts only to the sel checkbox. A tick adds a column unless one named with this TransID
    ''' already exists, and only when its source amount is available. An untick removes the column
    ''' and, if another ticked charge is computed from it, removes that one as well.
    ''' </summary>
    Private Sub flx_AddLess_AfterEdit(sender As Object, e As RowColEventArgs) Handles flx_AddLess.AfterEdit
        If e.Col = Me.flxALCols.sel Then
            If Me.flx_AddLess.GetCellCheck(e.Row, Me.flxALCols.sel) = CheckEnum.Checked Then
                If CheckALAdded(Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.TransID)) = False Then
                    ' A charge whose source is another charge needs that charge's column first,
                    ' which keeps dependent columns to the right of their sources.
                    If CheckSourceAlExited(Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.SourceVal)) Then
                        ' New columns are inserted just before the current last column, so charges
                        ' appear in the order they were ticked.
                        Dim index As Integer = Me.flxEntry.Cols.Count - 1
                        index = Me.flxEntry.Cols.Insert(index).Index
                        Me.flxEntry.Cols(index).Caption = StrConv(Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.Description), VbStrConv.ProperCase)
                        Me.flxEntry.Cols(index).Name = Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.TransID)
                        Me.flxEntry.Cols(index).UserData = Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.Expression)
                        Me.flxEntry.Cols(index).DataType = GetType(Double)
                        ' Builds a fixed-decimal format from rndDeml. For example, 2 gives "0."
                        ' plus two zeros, "0.00", and 0 gives "0.".
                        Me.flxEntry.Cols(index).Format = "0." & Replace(Space(CInt(Val(Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.rndDeml)))), " ", "0")
                        Me.flxEntry.Cols(index).Width = 80
                        ' The header picture tells the user the behaviour at a glance: image 0 for
                        ' ADD, image 2 for TDS, image 1 for every other behaviour.
                        Select Case Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.Behavior).ToUpper()
                            Case "ADD"
                                Me.flxEntry.SetCellImage(0, index, Me.ImgLstGrd.Images.Item(0))
                            Case "TDS"
                                Me.flxEntry.SetCellImage(0, index, Me.ImgLstGrd.Images.Item(2))
                            Case Else
                                Me.flxEntry.SetCellImage(0, index, Me.ImgLstGrd.Images.Item(1))
                        End Select
                    Else
                        XtraMessageBox.Show("[" & Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.Description) & "] requires [" & Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.SourceVal).ToUpper & "] to calculate the amount." & vbNewLine & "Select [" & Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.SourceVal) & "] first, before selecting [" & Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.Description) & "]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Reverts the tick so the checkbox matches the grid, which has no column
                        ' for this charge.
                        Me.flx_AddLess.SetCellCheck(e.Row, Me.flxALCols.sel, CheckEnum.Unchecked)
                    End If
                End If
            Else
                If CheckALAdded(Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.TransID)) Then
                    ' A result greater than 0 is the TransID of a ticked charge whose source is
                    ' this description. That TransID is also the name of its entry column.
                    Dim chilInd As Integer = CheckChildALExisted(Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.Description))
                    If chilInd > 0 Then
                        ' Finds the dependent charge's master row again through its column
                        ' caption, so its checkbox can be cleared before its column goes away.
                        Dim chilRow As Integer = GetDataRowIndex(Me.flxEntry.Cols(chilInd.ToString).Caption)
                        ' GetDataRowIndex returns -1 when nothing matches, so the check skips the
                        ' untick in that case.
                        If chilRow > 0 Then Me.flx_AddLess.SetCellCheck(chilRow, Me.flxALCols.sel, CheckEnum.Unchecked)
                        Me.flxEntry.Cols.Remove(chilInd.ToString)
                        Me.flxEntry.Cols.Remove(Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.TransID))
                    Else
                        Me.flxEntry.Cols.Remove(Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.TransID))
                    End If
                End If
            End If
            ' Runs after both adding and removing, so the free-width columns absorb the change.
            SetWidthGrd()
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when no ticked row uses alcaptio as its source. If several rows match, the last
    ''' one scanned wins. A non-numeric TransID makes CInt throw, which shows the message box.
    ''' </summary>
    Private Function CheckChildALExisted(alcaptio As String) As Integer
        Try
            With Me.flx_AddLess
                ' Starts at 1 to skip the header row.
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, flxALCols.SourceVal).ToUpper = alcaptio.ToUpper Then
                        If .GetCellCheck(i, flxALCols.sel) = CheckEnum.Checked Then
                            CheckChildALExisted = CInt(.GetDataDisplay(i, flxALCols.TransID))
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CheckChildALExisted]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' ON AMOUNT and GROSS AMOUNT are always present, so they pass at once. Any other source must
    ''' already exist as an entry column with that caption, compared case-insensitively.
    ''' </summary>
    Private Function CheckSourceAlExited(pSourceAL As String) As Boolean
        Dim retVal As Boolean = False
        Try
            Select Case pSourceAL.ToUpper
                Case "ON AMOUNT", "GROSS AMOUNT"
                    Return True
            End Select
            With Me.flxEntry
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Caption.ToUpper = pSourceAL.ToUpper Then
                        retVal = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CheckSourceAlExited]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Looks up a master row by description, ignoring case and surrounding spaces. Row 0 is
    ''' skipped, and -1 means no match.
    ''' </summary>
    Private Function GetDataRowIndex(pAlDesc As String) As Integer
        Dim retVal As Integer = -1
        Try
            With Me.flx_AddLess
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, flxALCols.Description).Trim.ToUpper = pAlDesc.Trim.ToUpper Then
                        retVal = i
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetDataRowIndex]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Gives the "rem" column of the entry grid whatever width the other visible columns leave,
    ''' less 20. For example, an 800-wide grid with 600 of other columns gives "rem" 180. The
    ''' account grid gets the same treatment for its accont column.
    ''' </summary>
    Private Sub SetWidthGrd()
        Dim totw As Integer = 0
        Try
            With Me.flxEntry
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        ' Skips "rem" itself so its old width is not counted in the total it is
                        ' about to replace.
                        If i = .Cols("rem").Index Then
                            Continue For
                        End If
                        totw += .Cols(i).Width
                    End If
                Next
                .Cols(.Cols("rem").Index).Width = Me.flxEntry.Width - totw - 20
            End With

            'VOUCHER ACCOUNT CODE GRID COLUM RESIZE
            totw = 0
            With Me.flxAccount
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i = Me.acCol.accont Then
                            Continue For
                        End If
                        totw += .Cols(i).Width
                    End If
                Next
                .Cols(Me.acCol.accont).Width = Me.flxAccount.Width - totw - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetWidthGrd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Tests for an added charge by column Name, which holds the TransID, ignoring case.
    ''' </summary>
    Private Function CheckALAdded(alid As String) As Boolean
        Dim retVal As Boolean = False
        Try
            With Me.flxEntry
                For colIndex As Integer = 0 To .Cols.Count - 1
                    If .Cols(colIndex).Name.ToUpper = alid.ToUpper Then
                        retVal = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CheckALAdded]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' In the master grid only RateAmount and sel can always be edited. OnAmount can be edited only
    ''' on rows whose Kind is DEFAULT, and every other cell is locked.
    ''' </summary>
    Private Sub flx_AddLess_BeforeEdit(sender As Object, e As RowColEventArgs) Handles flx_AddLess.BeforeEdit
        Select Case e.Col
            Case Me.flxALCols.RateAmount, Me.flxALCols.sel
                Exit Select
            Case Me.flxALCols.OnAmount
                If Me.flx_AddLess.GetDataDisplay(e.Row, flxALCols.Kind).ToUpper <> "DEFAULT" Then
                    e.Cancel = True
                End If
            Case Else
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Fills every charge cell in one entry row, then its net amount. Columns are handled left to
    ''' right, so a charge based on ON AMOUNT or on another charge sees values already computed in
    ''' this pass. Columns whose caption does not match a master row are left untouched.
    ''' </summary>
    Private Sub GenerateAddLess(rowIndex As Integer)
        Dim grossValue As Double = 0
        Dim alRowMstIndex As Integer = 0
        Dim calAmount As Double = 0
        Try
            With Me.flxEntry
                grossValue = Val(.GetDataDisplay(rowIndex, "gamt"))
                For colIndex As Integer = 1 To .Cols.Count - 1
                    alRowMstIndex = GetALMasterRow(.Cols(colIndex).Caption)
                    If alRowMstIndex > 0 Then
                        calAmount = GetOnAmount(alRowMstIndex, rowIndex, colIndex)
                        Me.flxEntry(rowIndex, colIndex) = EvaluateExpression(rowIndex, alRowMstIndex, calAmount)
                    End If
                Next
                Me.flxEntry(rowIndex, "amt") = CalculateNetAmount(rowIndex)
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateAddLess]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Picks the base amount from the master row's SourceVal. GROSS AMOUNT takes the row's "gamt",
    ''' ON AMOUNT takes the running total to the left, and any other value takes the cell of the
    ''' charge column captioned with it.
    ''' </summary>
    Private Function GetOnAmount(alMasterRowIndex As Integer, entryRowIndex As Integer, entryColIndex As Integer) As Double
        Dim retval As Double = 0
        Dim onAmtStr As String = ""
        Dim sourceColIndex As Integer = 0
        Try
            onAmtStr = Me.flx_AddLess.GetDataDisplay(alMasterRowIndex, flxALCols.SourceVal).Trim.ToUpper
            Select Case onAmtStr
                Case "GROSS AMOUNT"
                    retval = Val(Me.flxEntry.GetDataDisplay(entryRowIndex, "gamt"))
                Case "ON AMOUNT"
                    retval = CalculateOnAmount(entryRowIndex, entryColIndex)
                Case Else
                    ' GetALColIndex returns 0 when no caption matches.
                    sourceColIndex = GetALColIndex(onAmtStr)
                    retval = Val(Me.flxEntry.GetDataDisplay(entryRowIndex, sourceColIndex))
            End Select

        Catch ex As Exception
            XtraMessageBox.Show("[GetOnAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Running total before the given column: gross plus every charge column to its left. LESS, RGB
    ''' and RGP are subtracted, and every other behaviour, TDS included, is added. For example,
    ''' gross 1000 with Add 50 and Less 20 to the left gives 1030.
    ''' </summary>
    Private Function CalculateOnAmount(entryRowIndex As Integer, entryColIndex As Integer) As Double
        Dim alNature As String = ""
        Dim alMasterRowIndex As Integer = 0
        Dim retAmount As Double = Val(Me.flxEntry.GetDataDisplay(entryRowIndex, "gamt"))
        Dim tempAmt As Double = 0
        Try
            With Me.flxEntry
                For colIndex As Integer = 1 To entryColIndex - 1
                    Select Case .Cols(colIndex).Name.ToUpper
                        ' Fixed columns are not charges and must not enter the total.
                        Case "DAT", "REM", "GAMT", "AMT"
                            Continue For
                    End Select
                    alMasterRowIndex = GetALMasterRow(.Cols(colIndex).Caption)
                    If alMasterRowIndex > 0 Then
                        alNature = Me.flx_AddLess.GetDataDisplay(alMasterRowIndex, flxALCols.Behavior)
                        tempAmt = Val(Me.flxEntry.GetDataDisplay(entryRowIndex, colIndex))
                        Select Case alNature.Trim.ToUpper
                            Case "LESS", "RGB", "RGP"
                                retAmount -= tempAmt
                            Case Else
                                retAmount += tempAmt
                        End Select
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetOnAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return retAmount
    End Function

    ''' <summary>
    ''' Net amount over all charge columns: like CalculateOnAmount, except TDS is left out and the
    ''' result is rounded to whole units. CDbl raises on non-numeric text, so an exception shows the
    ''' message and returns the unrounded partial total.
    ''' </summary>
    Private Function CalculateNetAmount(entryRowIndex As Integer) As Double
        Dim alNature As String = ""
        Dim alMasterRowIndex As Integer = 0
        Dim retAmount As Double = Val(Me.flxEntry.GetDataDisplay(entryRowIndex, "gamt"))
        Dim tempAmt As Double = 0
        Try
            With Me.flxEntry
                For colIndex As Integer = 1 To .Cols.Count - 1
                    Select Case .Cols(colIndex).Name.ToUpper
                        Case "DAT", "REM", "GAMT", "AMT"
                            Continue For
                    End Select
                    alMasterRowIndex = GetALMasterRow(.Cols(colIndex).Caption)
                    If alMasterRowIndex > 0 Then
                        alNature = Me.flx_AddLess.GetDataDisplay(alMasterRowIndex, flxALCols.Behavior)
                        tempAmt = CDbl(Me.flxEntry.GetDataDisplay(entryRowIndex, colIndex))
                        Select Case alNature.Trim.ToUpper
                            Case "LESS", "RGB", "RGP"
                                retAmount -= tempAmt
                            ' TDS has no effect on the net amount.
                            Case "TDS"

                            Case Else
                                retAmount += tempAmt
                        End Select
                    End If
                Next
                ' Math.Round with no mode rounds halves to even. For example, 1030.5 becomes 1030
                ' and 1031.5 becomes 1032.
                retAmount = Math.Round(retAmount, 0)
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateNetAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return retAmount
    End Function


    ''' <summary>
    ''' Matches a caption, ignoring case and surrounding spaces. It returns 0 when nothing matches,
    ''' which is the same value as a match on the first column.
    ''' </summary>
    Private Function GetALColIndex(alDesc As String) As Integer
        Dim retval As Integer = 0
        Try
            With Me.flxEntry
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Caption.Trim.ToUpper = alDesc.Trim.ToUpper Then
                        retval = i
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetALColIndex]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Unlike GetDataRowIndex, this also scans row 0 and returns 0 when nothing matches. Callers
    ''' treat only results above 0 as a charge.
    ''' </summary>
    Private Function GetALMasterRow(alDesc As String) As Integer
        Dim retval As Integer = 0
        Try
            With Me.flx_AddLess
                For rowIndex As Integer = 0 To .Rows.Count - 1
                    If .GetDataDisplay(rowIndex, flxALCols.Description).Trim.ToUpper = alDesc.Trim.ToUpper Then
                        retval = rowIndex
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetALMasterRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return retval
    End Function
End Class
