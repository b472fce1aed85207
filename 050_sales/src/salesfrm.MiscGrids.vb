' Sets up the help text and the two fixed-layout detail grids of the sales form, and fills the
' Remarks drop-down from earlier bills. flx_Misc is built as a 2 by 8 block of caption and value
' pairs, and flx_Misc_Defalt as a 6 by 2 caption list. SetMisc_DefaultGrd calls GetRemarks while
' it builds row 5, so the remarks cell already exists when its combo list is attached. Both grid
' builders return True only when every step succeeds. They pass any exception to Exceptions and
' always restore the cursor in Finally.
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.CommonConstants
Imports GARRETRA.Common
Imports GARRETRA.Core
Imports GARRETRA.Users.Manager
Imports GARRETRAServices
Imports GARRETRA.Options
Imports GARRETRA.Options.Interface
Imports GARRETRA.Masters.Items
Imports GARRETRA.Listers.Product
Imports GARRETRA.Messaging
Imports sysmanage.GARRETRAPrinting
Imports sysmanage.accountLister
Imports GARRETRA.License
Imports System.Windows.Forms

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Attaches the shortcut-key summaries to flx_Entry and flx_AddLess through hlpProvdr, so they
    ''' appear as each grid's help string; the key handling itself is not done here.
    ''' </summary>
    Private Sub SetHelpOnCtrls()

        ' flx_Entry
        hlpProvdr.SetHelpString(flx_Entry, "Shortcut Keys:" & vbCrLf & "Insert       : Appends a new Row." & vbCrLf &
                                "Shift+Insert : Inserts a new Row at the selected row Position." & vbCrLf &
                                "Delete       : Clears the current/selected Cell Data." & vbCrLf &
                                "Shift+Delete : Removes the selected row(s)." & vbCrLf &
                                "Ctrl+Left-Click : To select multiple range of rows." & vbCrLf &
                                "Ctrl+T       : Copies selected Row." & vbCrLf &
                                "Ctrl+P       : Pastes copied Row." & vbCrLf &
                                "Ctrl+F3      : Item/Quality Browser." & vbCrLf &
                                "F5           : Refreshes Item/Quality List.")

        ' flx_AddLess
        hlpProvdr.SetHelpString(flx_AddLess, "Shortcut Keys:" & vbCrLf & "Insert       : Appends a new Row." & vbCrLf &
                                "Shift+Insert : Inserts a new Row at the selected row Position." & vbCrLf &
                                "Delete       : Clears the current/selected Cell Data." & vbCrLf &
                                "Shift+Delete : Removes the selected row(s)." & vbCrLf &
                                "Ctrl+Left-Click : To select multiple range of rows." & vbCrLf &
                                "F5           : Refreshes Add/Less Description List.")
    End Sub

    ''' <summary>
    ''' Lays out flx_Misc as two rows of four caption/value pairs: even columns hold fixed captions
    ''' and odd columns hold empty editable string cells. The result stays False unless the whole
    ''' layout completes without an exception.
    ''' </summary>
    Private Function SetMiscInfoGrd() As Boolean
        SetMiscInfoGrd = False
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Reused for each value cell in turn; it only ever holds a single-cell range.
            Dim pCellRange As CellRange
            With flx_Misc
                'Setting the grid Properties
                .Styles.Add("Entry")
                With .Styles.Add("Heading")
                    .BackColor = _bckColor
                End With
                ' Each value cell gets its own named style, so one cell's data type, alignment or
                ' editor can be changed without touching the others.
                Dim tran_style As CellStyle = .Styles.Add("Trans")
                Dim lrNoStyle As CellStyle = .Styles.Add("LRNo")
                Dim lrdtStyle As CellStyle = .Styles.Add("LrDt")
                Dim caseNoStyle As CellStyle = .Styles.Add("CaseNo")
                Dim caseStyle As CellStyle = .Styles.Add("Cases")
                Dim weightStyle As CellStyle = .Styles.Add("Weight")
                Dim fright_Style As CellStyle = .Styles.Add("Fright")
                Dim desty_Style As CellStyle = .Styles.Add("Desty")

                ' No fixed rows or columns are used, so the captions are ordinary cells addressed
                ' by (row, col) and set apart only by the Heading style.
                .Rows.Count = 2
                .Rows.Fixed = 0
                .Cols.Count = 8
                .Cols.Fixed = 0

                .Item(0, 0) = "LR No."
                .Item(0, 2) = "LR Date"
                .Item(0, 4) = "Case No."
                .Item(0, 6) = "Transporter"

                .Item(1, 0) = "Weight"
                .Item(1, 2) = "Freight"
                .Item(1, 4) = "Cases"
                .Item(1, 6) = "Destination"

                Dim col As Integer
                ' Caption columns 0, 2, 4 and 6 are always 100 wide. Value columns depend on
                ' _ScreenWidth: from 800 to 999 they are 85, and column 7 is 127. Every other
                ' width, including 1000 to 1023 and below 800, gives 100, and column 7 is 307. For
                ' example, 900 gives column 3 a width of 85, while 1280 gives column 7 a width of
                ' 307.
                For col = 0 To .Cols.Count - 1
                    Select Case col
                        Case 0, 2, 4, 6
                            .Cols(col).Style = .Styles("Heading")
                            .Cols(col).Width = 100
                        Case Else
                            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                                If col = 7 Then
                                    .Cols(col).Width = 127
                                Else
                                    .Cols(col).Width = 85
                                End If
                            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                                If col = 7 Then
                                    .Cols(col).Width = 307
                                Else
                                    .Cols(col).Width = 100
                                End If
                            Else
                                If col = 7 Then
                                    .Cols(col).Width = 307
                                Else
                                    .Cols(col).Width = 100
                                End If
                            End If
                    End Select
                Next

                ' Setting DataType and some other Cell Properties
                Dim row As Integer
                ' Only the odd columns of rows 0 and 1 are touched here. Each one is given string
                ' data, left-centre alignment and an empty starting value, and the caption cells
                ' keep the text set above.
                For row = 0 To .Rows.Count - 1
                    Select Case row
                        Case 0
                            For col = 0 To .Cols.Count - 1
                                Select Case col
                                    Case 1
                                        pCellRange = .GetCellRange(row, col)
                                        With lrNoStyle
                                            .DataType = GetType(String)
                                            .TextAlign = TextAlignEnum.LeftCenter
                                        End With
                                        pCellRange.Style = lrNoStyle
                                        .Item(row, col) = ""
                                    Case 3
                                        pCellRange = .GetCellRange(row, col)
                                        With lrdtStyle
                                            .DataType = GetType(String)
                                            .Format = ""
                                            .TextAlign = TextAlignEnum.LeftCenter
                                        End With
                                        pCellRange.Style = lrdtStyle
                                        ' The masked text box txtmsk_LRdt becomes the editor for
                                        ' the LR date cell, so input goes through its mask.
                                        ' Because the data type is String with an empty format,
                                        ' the cell stores the masked text as typed rather than as
                                        ' a date.
                                        pCellRange.StyleNew.Editor = txtmsk_LRdt
                                        .Item(row, col) = ""
                                    Case 5
                                        pCellRange = .GetCellRange(row, col)
                                        With caseNoStyle
                                            .DataType = GetType(String)
                                            .TextAlign = TextAlignEnum.LeftCenter
                                        End With
                                        pCellRange.Style = caseNoStyle
                                        .Item(row, col) = ""

                                    Case 7
                                        pCellRange = .GetCellRange(row, col)
                                        With tran_style
                                            .DataType = GetType(String)
                                            .TextAlign = TextAlignEnum.LeftCenter
                                        End With
                                        pCellRange.Style = tran_style
                                        .Item(row, col) = ""

                                End Select


                            Next
                        ' In the second row the even columns are skipped for the same reason as in
                        ' the first: they hold captions.
                        Case 1

                            For col = 0 To .Cols.Count - 1
                                Select Case col
                                    Case 1
                                        pCellRange = .GetCellRange(row, col)
                                        With caseStyle
                                            .DataType = GetType(String)
                                            .TextAlign = TextAlignEnum.LeftCenter
                                        End With
                                        pCellRange.Style = caseStyle
                                        .Item(row, col) = ""

                                        'Col=2 Skipped
                                    Case 3
                                        pCellRange = .GetCellRange(row, col)
                                        With weightStyle
                                            .DataType = GetType(String)
                                            .TextAlign = TextAlignEnum.LeftCenter
                                        End With
                                        pCellRange.Style = weightStyle
                                        .Item(row, col) = ""

                                        'Col=4 Skipped
                                    Case 5
                                        pCellRange = .GetCellRange(row, col)
                                        With fright_Style
                                            .DataType = GetType(String)
                                            .TextAlign = TextAlignEnum.LeftCenter
                                        End With
                                        pCellRange.Style = fright_Style
                                        .Item(row, col) = ""

                                        'Col=6 Skipped
                                    Case 7
                                        pCellRange = .GetCellRange(row, col)
                                        With desty_Style
                                            .DataType = GetType(String)
                                            .TextAlign = TextAlignEnum.LeftCenter
                                        End With
                                        pCellRange.Style = desty_Style
                                        .Item(row, col) = ""
                                    Case Else
                                End Select
                            Next
                        Case Else
                    End Select
                Next
            End With
            ' Reached only when no step above threw; the caller can use the False result to detect
            ' a failed layout.
            SetMiscInfoGrd = True

        Catch ex As Exception
            ' Errors are reported rather than rethrown, so the form keeps loading with a partly
            ' built grid.
            Exceptions(ex.Message, "SetMiscInfoGrd")
        Finally
            ' Runs on success and on failure, so the wait cursor never stays on.
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Builds flx_Misc_Defalt as a six-row list with captions in column 0 and one typed value cell
    ''' per row in column 1. It also hooks up the Remarks drop-down. The result becomes True only
    ''' after all rows are set.
    ''' </summary>
    Private Function SetMisc_DefaultGrd() As Boolean
        SetMisc_DefaultGrd = False
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim pCellRange As CellRange
            With flx_Misc_Defalt
                'Setting the grid Properties
                .Styles.Add("Entry")
                With .Styles.Add("Heading")
                    .BackColor = _bckColor
                End With
                Dim BrokerStyle As CellStyle = .Styles.Add("Broker")
                Dim HasteStyle As CellStyle = .Styles.Add("Haste")
                Dim dhara_Style As CellStyle = .Styles.Add("Dhara")
                Dim payDys_Style As CellStyle = .Styles.Add("PayDys")
                Dim remarksStyle As CellStyle = .Styles.Add("Remarks")
                Dim deliveryStyle As CellStyle = .Styles.Add("Delivery")
                ' The row order fixes each field's position. Broker is 0, Haste 1, Dhara 2, Pay
                ' Days 3, Delivery to 4 and Remarks 5, and GetRemarks relies on Remarks being cell
                ' (5, 1).
                .Rows.Count = 6
                .Rows.Fixed = 0
                .Cols.Count = 2
                .Cols.Fixed = 0

                .Item(0, 0) = "Broker"
                .Item(1, 0) = "Haste"
                .Item(2, 0) = "Dhara"
                .Item(3, 0) = "Pay Days"
                .Item(4, 0) = "Delivery to"
                .Item(5, 0) = "Remarks"

                Dim col As Integer
                ' Column 0 takes the Heading style at the grid's default width. Column 1 is 88
                ' wide for _ScreenWidth 800 to 999 and 173 for 1024 to 1099. Any other width gives
                ' 185, so 1280 gives 185 and so does 1010.
                For col = 0 To .Cols.Count - 1
                    Select Case col
                        Case 0
                            .Cols(col).Style = .Styles("Heading")
                        Case Else
                            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                                .Cols(col).Width = 88
                            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                                .Cols(col).Width = 173
                            Else
                                .Cols(col).Width = 185
                            End If
                    End Select
                Next

                ' Setting DataType and some other Cell Properties
                Dim row As Integer
                For row = 0 To .Rows.Count - 1
                    ' Every row is given the same height of 19, whatever its content.
                    .Rows(row).Height = 19
                    Select Case row
                        Case 0 ''Broker
                            pCellRange = .GetCellRange(row, 1)
                            With BrokerStyle
                                .DataType = GetType(String)
                                .TextAlign = TextAlignEnum.LeftCenter
                            End With
                            pCellRange.Style = BrokerStyle
                            .Item(row, 1) = ""

                        ' Haste sets only the data type, so it keeps the grid's default alignment,
                        ' unlike the other rows.
                        Case 1 'Haste
                            pCellRange = .GetCellRange(row, 1)
                            With HasteStyle
                                .DataType = GetType(String)
                            End With
                            pCellRange.Style = HasteStyle
                            .Item(row, 1) = ""
                        ' Dhara and Pay Days are Integer cells with format "###0", which shows
                        ' whole numbers without group separators (1500 shows as 1500). They start
                        ' at 0 rather than "" so the stored value matches the Integer type.
                        Case 2  'dhara
                            pCellRange = .GetCellRange(row, 1)
                            With dhara_Style
                                .DataType = GetType(Integer)
                                .Format = "###0"
                                .TextAlign = TextAlignEnum.LeftCenter
                            End With
                            pCellRange.Style = dhara_Style
                            .Item(row, 1) = 0
                        Case 3  'Pay Days
                            pCellRange = .GetCellRange(row, 1)
                            With payDys_Style
                                .DataType = GetType(Integer)
                                .Format = "###0"
                                .TextAlign = TextAlignEnum.LeftCenter
                            End With
                            pCellRange.Style = payDys_Style
                            .Item(row, 1) = 0
                        Case 4 'delivery To
                            pCellRange = .GetCellRange(row, 1)
                            With deliveryStyle
                                .DataType = GetType(String)
                                .TextAlign = TextAlignEnum.LeftCenter
                            End With
                            pCellRange.Style = deliveryStyle
                            .Item(row, 1) = ""
                        Case 5  'remarks
                            pCellRange = .GetCellRange(row, 1)
                            With remarksStyle
                                .DataType = GetType(String)
                                .TextAlign = TextAlignEnum.LeftCenter
                            End With
                            pCellRange.Style = remarksStyle
                            .Item(row, 1) = ""
                            ' Called only after the remarks cell has its style and empty value,
                            ' because GetRemarks attaches its combo list to that same cell.
                            GetRemarks()
                        Case Else
                    End Select
                Next
            End With
            SetMisc_DefaultGrd = True

        Catch ex As Exception
            Exceptions(ex.Message, "SetMisc_DefaultGrd")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Chooses between free text and a pick list for the Remarks cell (5, 1) of flx_Misc_Defalt.
    ''' When the option CO_SALE_LIST_REMARKS is "0", the combo list is removed. Otherwise the list
    ''' is loaded from the distinct remarks already saved in billmaster for the current _mnuType.
    ''' </summary>
    Private Sub GetRemarks()
        If APP_OPTIONS.CO_SALE_LIST_REMARKS = "0" Then
            flx_Misc_Defalt.GetCellRange(5, 1, 5, 1).StyleNew.ComboList = ""
        Else
            ' The list starts with a pipe. In C1FlexGrid a ComboList that begins with "|" gives an
            ' editable drop-down, so users can pick an earlier remark or type a new one.
            Dim RemarksFlx As Object = "|"
            Dim DT As New DataTable
            Dim pCellRange As CellRange = Nothing
            ' The query filters on the form's _mnuType, so each menu type offers only its own past
            ' remarks. Results come back sorted and without duplicates.
            Dim Sql As String = "Select DISTINCT `billmaster`.`Remarks` FROM `billmaster` WHERE (`billmaster`.MenuType =" & _mnuType.ToString & ") ORDER BY `billmaster`.`Remarks`;"
            Try
                ' The adapter is disposed by Using. Fill opens the shared conn if it is closed and
                ' closes it again afterwards.
                Using MA As New MySqlDataAdapter(Sql, conn)
                    MA.Fill(DT)
                End Using
                'get combo list
                flx_Misc_Defalt.GetCellRange(5, 1, 5, 1).StyleNew.ComboList = ""
                ' Each remark is appended followed by a pipe. For example, rows "Urgent" and
                ' "Paid" build "|Urgent|Paid|". With no rows the list stays "|", an editable
                ' drop-down with no entries.
                For Each dr As DataRow In DT.Rows
                    RemarksFlx = RemarksFlx + dr("Remarks") + "|"
                Next
                'Remarks list
                flx_Misc_Defalt.GetCellRange(5, 1, 5, 1).StyleNew.ComboList = RemarksFlx

            Catch ex As Exception
                ' Failures are reported and not rethrown, so the grid setup that called this goes
                ' on.
                Exceptions(ex.Message, "GetRemarks")
            Finally
                If Not IsNothing(pCellRange) Then
                    pCellRange = Nothing
                End If
                ' The table is disposed on every path, including when the query fails.
                DT.Dispose()
            End Try
        End If
    End Sub

End Class
