' Builds a plain-text sale bill from a line-based template and starts a batch file to print it.
' GenTextFile reads the template one line at a time. The first two characters of each line pick a
' record type, which writes header, account, item, add/less, footer, padding or misc lines to
' C:\SaleBill.prn. Field values come from the company, account and misc datasets, the item and
' add/less grids, and the bill number, date and challan. GetItems and GetAddLessItems add into the
' running totals that the footer and add/less total records print, so the template must place item
' and add/less rows before those records. Once the whole template is written, the output file is
' closed and txtprint.bat is started with that file as its argument.
Imports System.IO
Imports sysmanage

''' <summary>
''' An instance keeps the bill text, the stored item templates and the running totals in fields, and
''' these outlive a single GenTextFile call.
''' </summary>
Public Class PrintDOS
    Private sBill As String = ""
    Private sBDate As String = ""
    Private sChallan As String = ""

    ''' <summary>
    ''' Holds the raw "03" (item line) and "04" (item description) template lines. The "05" record
    ''' replays them once for each grid row. Both keep their text after GenTextFile returns.
    ''' </summary>
    Private ItemLine As String = ""
    Private ItemDesc As String = ""

    ''' <summary>
    ''' Running totals. GetItems adds to them as the item line is filled, and GetAddLessItems
    ''' subtracts LESS amounts from tAmount. The "06" footer and the "07" total line print them.
    ''' Nothing in this class resets them, so a second bill printed with the same instance starts
    ''' from the previous totals. tPCS is an Int32, so each Double added to it is rounded to a whole
    ''' number: 2 plus a cell of 3.5 gives 6.
    ''' </summary>
    Private tQty As Double = 0 : Private tPCS As Int32 = 0 : Private tAmount As Double = 0 : Private tVAT As Double = 0
    ''' <summary>
    ''' Reads the template one line at a time and writes the bill text to C:\SaleBill.prn.
    ''' StreamWriter opens that file fresh, so each call replaces the previous bill. Each template
    ''' line produces at most one output line, except "05" and "07" Description records, which
    ''' repeat for each grid row, and "08", which pads with blank lines. ln counts the lines
    ''' written. An error inside the main Try shows a message box, leaves whatever text was already
    ''' written, and skips printing. sDueDate is computed before that Try, so its failures reach the
    ''' caller instead.
    ''' </summary>
    Public Sub GenTextFile(ByVal Entryflx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal AddLessFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal dsCompany As DataSet, ByVal dsAccount As DataSet, _
                            ByVal sBillNo As String, ByVal sBillDate As String, ByVal sChallan As String, ByVal dNEtAMOUNT As String, Optional ByVal IsPrePrintedForms As Boolean = False, Optional ByVal dsMiscInfo As DataSet = Nothing)
        sBill = sBillNo : sBDate = sBillDate : sChallan = sChallan
        ' This runs before the Try. A bill date that DateTime.Parse rejects,
        ' or a PAYDAYS value that does not convert to a number throws to the caller instead of
        ' showing the message box. A PAYDAYS of 30 puts the due date 30 days after the bill date.
        ' Without dsMiscInfo the due date is the bill date.
        Dim sDueDate As Date = DateTime.Parse(sBDate).AddDays(If(dsMiscInfo Is Nothing, "0", GetMiscData("PAYDAYS", dsMiscInfo)))
        ' Pre-printed forms use BPRT.prt and plain paper uses BPRT1.prt. Both files are read from
        ' the Formats folder under the application directory. A missing file throws to the caller
        ' before any output is created.
        Dim sr As StreamReader
        If IsPrePrintedForms = True Then
            sr = New StreamReader(My.Application.Info.DirectoryPath & "\Formats\BPRT.prt")
        Else
            sr = New StreamReader(My.Application.Info.DirectoryPath & "\Formats\BPRT1.prt")
        End If
        Dim ws As StreamWriter
        ' If the output file can't be created, the reader is disposed first so the template isn't
        ' left open, and the exception is rethrown to the caller.
        Try
            ws = New StreamWriter("C:\SaleBill.prn")
        Catch
            sr.Dispose()
            Throw
        End Try
        ' Number of output lines written so far. The "08" record uses it to pad the output to an
        ' absolute line number.
        Dim ln As Integer = 0
        Dim FormatArr() As String : Dim sLine As String : Dim DataString As String
        Dim spacecount As Integer = 0
        Dim nProdStart As Integer = 0 : Dim AddlessStart As Integer = 0

        Dim sData As String = ""
        Try
            Do While sr.EndOfStream <> True
                sData = ""
                sLine = sr.ReadLine
                ' Template lines whose first two characters are "//" are comments. They write
                ' nothing and leave ln unchanged.
                If Mid(sLine, 1, 2).Trim <> "//" Then
                    DataString = ""
                    ' The two-character code is compared without trimming, so " 1" does not match
                    ' "01". Empty lines and unknown codes fall to Case Else and are skipped.
                    Select Case Mid(sLine, 1, 2)
                        Case "-0"
                            ' A "-0" record reads the text after its first dash with Val into
                            ' spacecount and writes nothing. The line starts with a dash, so the
                            ' split always has a second element. For "-012" that element is "012",
                            ' which gives 12. Text that doesn't start with digits gives 0.
                            spacecount = CInt(Val((sLine.Split("-")(1))))
                        Case "01"   'Header
                            ' Mid from position 4 drops the two-character code and the separator
                            ' character after it, so "01 A+B" gives "A+B". The length argument can
                            ' run past the end, and Mid then returns the rest of the line.
                            ' Splitting on "+" means literal text can't contain a plus sign. A
                            ' segment with "^" is a data field written as name\width\align\format.
                            ' A segment with "\" but no "^" is literal text with the same
                            ' width/align/format parts. Any other segment is copied unchanged.
                            FormatArr = Mid(sLine, 4, sLine.Length - 1).Split("+")
                            DataString = ""
                            For iCount As Integer = 0 To FormatArr.Length - 1
                                If FormatArr(iCount).Contains("^") Then
                                    ' The parts are handled in order. Text is appended only when
                                    ' part 3 (the format) is reached, so a field with fewer than
                                    ' four backslash parts adds nothing to the line. The header
                                    ' record ignores any parts after the fourth.
                                    Dim FldArr() As String = FormatArr(iCount).Split("\")
                                    Dim fldName As String = "" : Dim fldLength As Integer = 0
                                    For iCnt As Integer = 0 To FldArr.Length - 1
                                        Select Case iCnt
                                            Case 0
                                                ' Company fields come from the first row of the
                                                ' company dataset's first table and are upper-cased
                                                ' before formatting.
                                                fldName = GetCompanyData(FldArr(iCnt).Replace("^", ""), dsCompany).ToUpper()
                                            Case 1
                                                ' The width must be a whole number. Int32.Parse
                                                ' throws on anything else, and the outer Catch then
                                                ' shows the message and stops the bill.
                                                fldLength = Int32.Parse(FldArr(iCnt))
                                            Case 2  ': //Align
                                            Case 3  ': //Format
                                                Select Case FldArr(iCnt).ToUpper.Trim
                                                    Case "D1"
                                                        ' D1, D2 and D3 read the value with Val and format
                                                        ' it to 1, 2 or 3 decimals. "12.5" with D2 gives
                                                        ' "12.50", and text that doesn't start with a number
                                                        ' gives "0.00". Part 2 picks the alignment: "L" is
                                                        ' left, "R" is right, and anything else is centred.
                                                        ' The text, width, a space and the alignment then go
                                                        ' to StringPadding.Padding.
                                                        DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case "D2"
                                                        DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case "D3"
                                                        DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case Else
                                                        ' Any other format code passes the text itself,
                                                        ' unchanged, to StringPadding.Padding with the same
                                                        ' width and alignment.
                                                        DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                End Select
                                        End Select
                                    Next
                                    FldArr = Nothing
                                Else
                                    ' A literal segment uses the same parts as a field, but part 0
                                    ' is the text itself. This lets fixed text or numbers be
                                    ' aligned and formatted, such as "5\6\R\D2", which formats to
                                    ' "5.00" before padding.
                                    If FormatArr(iCount).Contains("\") = True Then
                                        Dim FldArr() As String = FormatArr(iCount).Split("\")
                                        Dim fldName As String = "" : Dim fldLength As Integer = 0
                                        For iCnt As Integer = 0 To FldArr.Length - 1
                                            Select Case iCnt
                                                Case 0
                                                    fldName = FldArr(iCnt)
                                                Case 1
                                                    fldLength = Int32.Parse(FldArr(iCnt))
                                                Case 2  ': //Align
                                                Case 3  ': //Format
                                                    Select Case FldArr(iCnt).ToUpper.Trim
                                                        Case "D1"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D2"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D3"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case Else
                                                            DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    End Select
                                            End Select
                                        Next
                                        FldArr = Nothing
                                    Else
                                        ' Plain segments are appended as they are, so spaces typed
                                        ' in the template survive into the output.
                                        DataString &= FormatArr(iCount)
                                    End If
                                End If
                            Next
                            ws.WriteLine(DataString)
                            ln += 1
                        ' The "02" account record uses the same field syntax as the header, with
                        ' two additions: an optional fifth part that trims the line built so far,
                        ' and @ tokens for the bill number, challan, date and due date.
                        Case "02"
                            FormatArr = Mid(sLine, 4, sLine.Length - 1).Split("+")
                            DataString = ""
                            For iCount As Integer = 0 To FormatArr.Length - 1
                                If FormatArr(iCount).Contains("^") Then
                                    Dim FldArr() As String = FormatArr(iCount).Split("\")
                                    Dim fldName As String = "" : Dim fldLength As Integer = 0
                                    For iCnt As Integer = 0 To FldArr.Length - 1
                                        Select Case iCnt
                                            Case 0
                                                ' Account fields are read from the first row of the
                                                ' account dataset's first table and upper-cased.
                                                fldName = GetAccountData(FldArr(iCnt).Replace("^", ""), dsAccount).ToUpper()
                                            Case 1
                                                fldLength = Int32.Parse(FldArr(iCnt))
                                            Case 2  ': //Align
                                            Case 3  ': //Format
                                                Select Case FldArr(iCnt).ToUpper.Trim
                                                    Case "D1"
                                                        DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case "D2"
                                                        DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case "D3"
                                                        DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case Else
                                                        DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                End Select
                                            ' The trim applies to everything accumulated in
                                            ' DataString, not only this field. With "Name: "
                                            ' followed by a padded "ABC   ", RT gives "Name: ABC".
                                            ' Any value other than RT or LT trims both ends of the
                                            ' whole line.
                                            Case 4
                                                Select Case FldArr(iCnt).ToUpper.Trim
                                                    Case "RT"
                                                        DataString = RTrim(DataString)
                                                    Case "LT"
                                                        DataString = LTrim(DataString)
                                                    Case Else
                                                        DataString = DataString.Trim
                                                End Select
                                        End Select
                                    Next
                                    FldArr = Nothing
                                Else
                                    If FormatArr(iCount).Contains("\") = True Then
                                        Dim FldArr() As String = FormatArr(iCount).Split("\")
                                        Dim fldName As String = "" : Dim fldLength As Integer = 0
                                        For iCnt As Integer = 0 To FldArr.Length - 1
                                            Select Case iCnt
                                                Case 0
                                                    fldName = FldArr(iCnt)
                                                Case 1
                                                    fldLength = Int32.Parse(FldArr(iCnt))
                                                Case 2  ': //Align
                                                Case 3  ': //Format
                                                    Select Case FldArr(iCnt).ToUpper.Trim
                                                        Case "D1"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D2"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D3"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case Else
                                                            DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    End Select
                                            End Select
                                        Next
                                        FldArr = Nothing
                                    Else
                                        ' An @ token is recognised only in a segment with neither
                                        ' "^" nor "\". The token name is matched after removing
                                        ' every "@", upper-casing and trimming.
                                        If FormatArr(iCount).Contains("@") = True Then
                                            Dim sFieldName = FormatArr(iCount).Replace("@", "").ToUpper.Trim
                                            Select Case sFieldName
                                                Case "SBILL"
                                                    DataString &= sBill
                                                Case "SCHALLAN"
                                                    DataString &= sChallan
                                                Case "SDATE"
                                                    DataString &= sBDate
                                                Case "sDueDate".ToUpper
                                                    ' The Date is turned into text by Visual Basic's
                                                    ' standard conversion. It follows the current
                                                    ' culture's short date pattern and adds a time only
                                                    ' when the time of day is not midnight.
                                                    DataString &= sDueDate
                                                Case Else
                                                    ' Unknown @ tokens add nothing, so a misspelt token
                                                    ' leaves no trace in the line.
                                                    DataString &= ""
                                            End Select
                                        Else
                                            DataString &= FormatArr(iCount)
                                        End If
                                    End If

                                End If
                            Next
                            ws.WriteLine(DataString)
                            ln += 1
                        Case "03"

                            ' "03" and "04" only store their line for the next "05" record and
                            ' write nothing. They must come earlier in the template than "05".
                            ItemLine = sLine

                        Case "04"
                            ItemDesc = sLine
                        Case "05"   'Items  

                            ' The loop starts at row 1, so row 0 of the item grid is never
                            ' printed. For each remaining row, one item line is written, followed
                            ' by the wrapped description lines.
                            For iCount As Integer = 1 To Entryflx.Rows.Count - 1
                                'Print First Line
                                FormatArr = Mid(ItemLine, 4, ItemLine.Length - 1).Split("+")
                                DataString = ""
                                For iCnt As Integer = 0 To FormatArr.Length - 1
                                    If FormatArr(iCnt).Contains("^") Then
                                        Dim FldArr() As String = FormatArr(iCnt).Split("\")
                                        Dim fldName As String = "" : Dim fldLength As Integer = 0
                                        For iNo As Integer = 0 To FldArr.Length - 1
                                            Select Case iNo
                                                Case 0
                                                    ' Each call to GetItems for QTY, PCS, AMOUNT or
                                                    ' VATAMT also adds that cell to its total. A column
                                                    ' that appears twice in the item line is therefore
                                                    ' counted twice.
                                                    fldName = GetItems(FldArr(iNo).Replace("^", ""), Entryflx, iCount).ToUpper()
                                                Case 1
                                                    fldLength = Int32.Parse(FldArr(iNo))
                                                Case 2  ': //Align
                                                Case 3  ': //Format
                                                    Select Case FldArr(iNo).ToUpper.Trim
                                                        Case "D1"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D2"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D3"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case Else
                                                            DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    End Select
                                            End Select
                                        Next
                                        FldArr = Nothing
                                    Else
                                        If FormatArr(iCnt).Contains("\") = True Then
                                            Dim FldArr() As String = FormatArr(iCnt).Split("\")
                                            Dim fldName As String = "" : Dim fldLength As Integer = 0
                                            For iNo As Integer = 0 To FldArr.Length - 1
                                                Select Case iNo
                                                    Case 0
                                                        fldName = FldArr(iNo)
                                                    Case 1
                                                        fldLength = Int32.Parse(FldArr(iNo))
                                                    Case 2  ': //Align
                                                    Case 3  ': //Format
                                                        Select Case FldArr(iNo).ToUpper.Trim
                                                            Case "D1"
                                                                DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                            Case "D2"
                                                                DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                            Case "D3"
                                                                DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                            Case Else
                                                                DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        End Select
                                                End Select
                                            Next
                                            FldArr = Nothing
                                        Else
                                            DataString &= FormatArr(iCnt)
                                        End If
                                    End If
                                Next
                                ' Each grid row writes its item line before its description lines.
                                ws.WriteLine(DataString)
                                ln += 1
                                DataString = ""
                                ' The description template treats only "^" segments as fields.
                                ' Segment 1 (the second segment) is used as the prefix of every
                                ' description line, so the template must have at least two
                                ' segments. Other segments are not written on their own.
                                FormatArr = Mid(ItemDesc, 4, ItemDesc.Length - 1).Split("+")
                                For iCnt As Integer = 0 To FormatArr.Length - 1
                                    If FormatArr(iCnt).Contains("^") Then
                                        Dim FldArr() As String = FormatArr(iCnt).Split("\")
                                        ' GetItems runs here and again for sTokenVal. A
                                        ' description field naming QTY, PCS, AMOUNT or VATAMT
                                        ' therefore adds that cell to its total twice per row.
                                        Dim fldName As String = GetItems(FldArr(0).Replace("^", ""), Entryflx, iCount).ToUpper()
                                        Dim fldLength As Integer = Int32.Parse(FldArr(1))
                                        Dim sTokenVal As String = GetItems(FldArr(0).Replace("^", ""), Entryflx, iCount).ToUpper()
                                        ' An empty value writes no description lines for that row.
                                        If sTokenVal.Length > 0 Then
                                            Dim tokenLength As Integer = sTokenVal.Length
                                            Dim iLength As Integer = 0
                                            Do While tokenLength > 0
                                                DataString = FormatArr(1)
                                                ' The value is cut into chunks of the field width,
                                                ' starting at iLength + 1. The result of
                                                ' StringPadding.Padding is trimmed, so any spaces it
                                                ' added are removed and each line is the prefix
                                                ' followed by the bare chunk.
                                                DataString &= StringPadding.Padding(Mid(sTokenVal, iLength + 1, fldLength), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER))).Trim
                                                ' Proper case capitalises the first letter of each
                                                ' word and lowers the rest, so "RED COTTON SHIRT"
                                                ' prints as "Red Cotton Shirt". The prefix is
                                                ' converted the same way.
                                                ws.WriteLine(StrConv(DataString, VbStrConv.ProperCase))
                                                ln += 1
                                                ' Each pass lowers tokenLength by the width, so the
                                                ' loop ends only for a positive width. With 25
                                                ' characters and width 10, tokenLength goes 15, 5
                                                ' and then -5. Three lines are written: characters 1
                                                ' to 10, 11 to 20, and 21 to 25 padded with the
                                                ' spaces added below.
                                                tokenLength = tokenLength - fldLength
                                                If tokenLength < fldLength Then
                                                    ' Spaces are appended before the last, short chunk
                                                    ' so that Mid still returns a full-width piece. The
                                                    ' Trim above removes them again.
                                                    sTokenVal &= Space(fldLength)
                                                End If
                                                iLength += fldLength
                                            Loop
                                        End If
                                    Else
                                    End If
                                Next
                            Next
                            DataString = ""
                            ' After all rows, the "05" line itself is written as a closing line.
                            ' Its "^" segments are dropped, and every other segment, including
                            ' ones with "\", is copied without formatting.
                            FormatArr = Mid(sLine, 4, sLine.Length - 1).Split("+")
                            For iCnt As Integer = 0 To FormatArr.Length - 1
                                If FormatArr(iCnt).Contains("^") Then
                                    Continue For
                                Else
                                    DataString &= FormatArr(iCnt)
                                End If
                            Next
                            ws.WriteLine(DataString)
                            ln += 1
                        ' The footer prints totals from every GetItems and GetAddLessItems call
                        ' made so far in this template. It can also contain literal and plain
                        ' segments, as the header can.
                        Case "06"   'Footer
                            FormatArr = Mid(sLine, 4, sLine.Length - 1).Split("+")
                            For iCount As Integer = 0 To FormatArr.Length - 1
                                If FormatArr(iCount).Contains("^") Then
                                    Dim FldArr() As String = FormatArr(iCount).Split("\")
                                    Dim fldName As String = "" : Dim fldLength As Integer = 0 : Dim fldValue As String = ""
                                    For iCnt As Integer = 0 To FldArr.Length - 1
                                        Select Case iCnt
                                            Case 0
                                                ' Only TQTY, TAMOUNT, TPCS and TVAT are known. The
                                                ' values are the raw ToString of the totals, and the
                                                ' format codes below round them.
                                                Select Case FldArr(iCnt).Replace("^", "").ToUpper.Trim
                                                    Case "TQTY"
                                                        fldValue = tQty.ToString
                                                    Case "TAMOUNT"
                                                        fldValue = tAmount.ToString
                                                    Case "TPCS"
                                                        fldValue = tPCS.ToString
                                                    Case "TVAT"
                                                        fldValue = tVAT.ToString
                                                    Case Else

                                                        ' Any other footer field name gives an empty value,
                                                        ' which is still padded to its width.
                                                        fldValue = ""
                                                End Select
                                            Case 1
                                                fldLength = Int32.Parse(FldArr(iCnt))
                                            Case 2  ': //Align
                                            Case 3  ': //Format
                                                Select Case FldArr(iCnt).ToUpper.Trim
                                                    Case "D1"
                                                        DataString &= StringPadding.Padding(Format(Val(fldValue), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case "D2"
                                                        DataString &= StringPadding.Padding(Format(Val(fldValue), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case "D3"
                                                        DataString &= StringPadding.Padding(Format(Val(fldValue), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case Else
                                                        DataString &= StringPadding.Padding(fldValue, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                End Select
                                        End Select
                                    Next
                                    FldArr = Nothing
                                Else
                                    If FormatArr(iCount).Contains("\") = True Then
                                        Dim FldArr() As String = FormatArr(iCount).Split("\")
                                        Dim fldName As String = "" : Dim fldLength As Integer = 0
                                        For iCnt As Integer = 0 To FldArr.Length - 1
                                            Select Case iCnt
                                                Case 0
                                                    fldName = FldArr(iCnt)
                                                Case 1
                                                    fldLength = Int32.Parse(FldArr(iCnt))
                                                Case 2  ': //Align
                                                Case 3  ': //Format
                                                    Select Case FldArr(iCnt).ToUpper.Trim
                                                        Case "D1"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D2"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D3"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case Else
                                                            DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    End Select
                                            End Select
                                        Next
                                        FldArr = Nothing
                                    Else
                                        DataString &= FormatArr(iCount)
                                    End If
                                End If
                            Next
                            ws.WriteLine(DataString)
                            ln += 1
                        Case "07"  'Add Less
                            ' With only the header row in the add/less grid, every "07" record is
                            ' skipped: description rows, total lines and plain text alike.
                            If AddLessFlx.Rows.Count <= 1 Then Continue Do
                            'Following line will be inside Add Less DS 
                            If sLine.Contains("Description") = True Then
                                FormatArr = Mid(sLine, 4, sLine.Length - 1).Split("+")
                                For iCount As Integer = 1 To AddLessFlx.Rows.Count - 1
                                    'Print First Line
                                    DataString = ""
                                    For iNoCnt As Integer = 0 To FormatArr.Length - 1
                                        If FormatArr(iNoCnt).Contains("^") Then
                                            Dim FldArr() As String = FormatArr(iNoCnt).Split("\")
                                            Dim fldName As String = "" : Dim fldLength As Integer = 0
                                            For iNo As Integer = 0 To FldArr.Length - 1
                                                Select Case iNo
                                                    Case 0
                                                        ' Fetching the Amount field for a LESS row subtracts
                                                        ' that amount from tAmount. Any "07" total line or
                                                        ' "06" TAMOUNT field after this point shows the
                                                        ' reduced amount. With items at 1000 and one LESS
                                                        ' row of 50, tAmount becomes 950.
                                                        fldName = GetAddLessItems(FldArr(iNo).Replace("^", ""), AddLessFlx, iCount).ToUpper()
                                                    Case 1
                                                        fldLength = Int32.Parse(FldArr(iNo))
                                                    Case 2  ': //Align
                                                    Case 3  ': //Format
                                                        Select Case FldArr(iNo).ToUpper.Trim
                                                            Case "D1"
                                                                DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                            Case "D2"
                                                                DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                            Case "D3"
                                                                DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                            Case Else
                                                                DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        End Select
                                                End Select
                                            Next
                                            FldArr = Nothing
                                        Else
                                            If FormatArr(iNoCnt).Contains("\") = True Then
                                                Dim FldArr() As String = FormatArr(iNoCnt).Split("\")
                                                Dim fldName As String = "" : Dim fldLength As Integer = 0
                                                For iNo As Integer = 0 To FldArr.Length - 1
                                                    Select Case iNo
                                                        Case 0
                                                            fldName = FldArr(iNo)
                                                        Case 1
                                                            fldLength = Int32.Parse(FldArr(iNo))
                                                        Case 2  ': //Align
                                                        Case 3  ': //Format
                                                            Select Case FldArr(iNo).ToUpper.Trim
                                                                Case "D1"
                                                                    DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                                Case "D2"
                                                                    DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                                Case "D3"
                                                                    DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                                Case Else
                                                                    DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                            End Select
                                                    End Select
                                                Next
                                                FldArr = Nothing
                                            Else
                                                DataString &= FormatArr(iNoCnt)
                                            End If
                                        End If
                                    Next
                                    ws.WriteLine(DataString)
                                    ln += 1
                                Next
                            Else
                                ' A "07" line without "Description" but with a "^" field is a
                                ' total line. A line with neither is copied as plain text.
                                If Mid(sLine, 4, sLine.Length - 1).Contains("^") Then

                                    DataString = ""
                                    FormatArr = Mid(sLine, 4, sLine.Length - 1).Split("+")
                                    For iCnt As Integer = 0 To FormatArr.Length - 1
                                        If FormatArr(iCnt).Contains("^") Then
                                            Dim FldArr() As String = FormatArr(iCnt).Split("\")
                                            Dim fldName As String = "" : Dim fldLength As Integer = 0
                                            For iNo As Integer = 0 To FldArr.Length - 1
                                                Select Case iNo
                                                    Case 0
                                                        ' Whatever name the field carries, a total line
                                                        ' always prints the current tAmount.
                                                        fldName = tAmount.ToString
                                                    Case 1
                                                        fldLength = Int32.Parse(FldArr(iNo))
                                                    Case 2  ': //Align
                                                    Case 3  ': //Format
                                                        Select Case FldArr(iNo).ToUpper.Trim
                                                            Case "D1"
                                                                ' Part 4 must exist on a total-line field: IIf
                                                                ' evaluates FldArr(4) in every case, and a missing
                                                                ' part throws. "O" rounds with Math.Round, which
                                                                ' rounds halves to the even number, so 950.5 becomes
                                                                ' 950 and 951.5 becomes 952 before formatting as
                                                                ' "950.0".
                                                                DataString &= StringPadding.Padding(Format(IIf(FldArr(4).ToUpper = "O", Math.Round(Val(fldName)), Val(fldName)), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                            Case "D2"
                                                                DataString &= StringPadding.Padding(Format(IIf(FldArr(4).ToUpper = "O", Math.Round(Val(fldName)), Val(fldName)), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                            Case "D3"
                                                                DataString &= StringPadding.Padding(Format(IIf(FldArr(4).ToUpper = "O", Math.Round(Val(fldName)), Val(fldName)), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                            Case Else
                                                                ' Any other format code prints the amount with no
                                                                ' decimals.
                                                                DataString &= StringPadding.Padding(Format(IIf(FldArr(4).ToUpper = "O", Math.Round(Val(fldName)), Val(fldName)), "0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        End Select
                                                End Select
                                            Next
                                            FldArr = Nothing
                                        Else
                                            If FormatArr(iCnt).Contains("\") = True Then
                                                Dim FldArr() As String = FormatArr(iCnt).Split("\")
                                                Dim fldName As String = "" : Dim fldLength As Integer = 0
                                                For iNo As Integer = 0 To FldArr.Length - 1
                                                    Select Case iNo
                                                        Case 0
                                                            fldName = FldArr(iNo)
                                                        Case 1
                                                            fldLength = Int32.Parse(FldArr(iNo))
                                                        Case 2  ': //Align
                                                        Case 3  ': //Format
                                                            Select Case FldArr(iNo).ToUpper.Trim
                                                                Case "D1"
                                                                    DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                                Case "D2"
                                                                    DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                                Case "D3"
                                                                    DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                                Case Else
                                                                    DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                            End Select
                                                    End Select
                                                Next
                                                FldArr = Nothing
                                            Else
                                                DataString &= FormatArr(iCnt)
                                            End If
                                        End If
                                    Next
                                    ws.WriteLine(DataString)
                                    ln += 1
                                Else
                                    ' Plain "07" lines start copying at character 5, one position
                                    ' later than other records, so the character at position 4 is
                                    ' also dropped.
                                    DataString = Mid(sLine, 5, sLine.Length - 1)
                                    ws.WriteLine(DataString)
                                    ln += 1
                                End If
                            End If
                        ' "08" pads the output with blank lines up to an absolute line number
                        ' given after the first "+". The number must be a valid integer, otherwise
                        ' parsing throws and the message box is shown.
                        Case "08"
                            FormatArr = Mid(sLine, 4, sLine.Length - 1).Split("+")
                            ' With ln at 7 and "08 +12", FormatArr(1) is "12", so 5 blank lines
                            ' are written. If ln is already past the target, the count is negative
                            ' and nothing is written.
                            nProdStart = CInt(Val(FormatArr(1)) - ln)
                            For iCount As Integer = 1 To nProdStart
                                ws.WriteLine(" ")
                            Next
                            ' ln is set to the target even when no padding was written. Later "08"
                            ' records therefore count from this number, not from the real line
                            ' count.
                            ln = Int32.Parse(FormatArr(1))
                        ' "09" is a header variant in which "^" segments take no width spec. The
                        ' whole segment minus "^" is the company column name, and the value is
                        ' appended as it is.
                        Case "09"
                            FormatArr = Mid(sLine, 4, sLine.Length - 1).Split("+")
                            For iCount As Integer = 0 To FormatArr.Length - 1
                                If FormatArr(iCount).Contains("^") Then
                                    ' A "^" segment that also has "\" parts would use those parts
                                    ' as part of the column name. The column lookup then throws.
                                    DataString &= GetCompanyData(FormatArr(iCount).Replace("^", ""), dsCompany).ToUpper()
                                Else
                                    If FormatArr(iCount).Contains("\") = True Then
                                        Dim FldArr() As String = FormatArr(iCount).Split("\")
                                        Dim fldName As String = "" : Dim fldLength As Integer = 0
                                        For iCnt As Integer = 0 To FldArr.Length - 1
                                            Select Case iCnt
                                                Case 0
                                                    fldName = FldArr(iCnt)
                                                Case 1
                                                    fldLength = Int32.Parse(FldArr(iCnt))
                                                Case 2  ': //Align
                                                Case 3  ': //Format
                                                    Select Case FldArr(iCnt).ToUpper.Trim
                                                        Case "D1"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D2"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D3"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case Else
                                                            DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    End Select
                                            End Select
                                        Next
                                        FldArr = Nothing
                                    Else
                                        DataString &= FormatArr(iCount)
                                    End If
                                End If
                            Next
                            ws.WriteLine(DataString)
                            ln += 1
                        ' "10" formats misc fields with the same syntax as the header. It needs
                        ' dsMiscInfo: with Nothing passed, GetMiscData throws and the message box
                        ' is shown.
                        Case "10"
                            FormatArr = Mid(sLine, 4, sLine.Length - 1).Split("+")
                            DataString = ""
                            For iCount As Integer = 0 To FormatArr.Length - 1
                                If FormatArr(iCount).Contains("^") Then
                                    Dim FldArr() As String = FormatArr(iCount).Split("\")
                                    Dim fldName As String = "" : Dim fldLength As Integer = 0
                                    For iCnt As Integer = 0 To FldArr.Length - 1
                                        Select Case iCnt
                                            Case 0
                                                ' Misc values are taken from the first row of the
                                                ' misc dataset's first table. Date-like values are
                                                ' shortened as described in GetMiscData.
                                                fldName = GetMiscData(FldArr(iCnt).Replace("^", ""), dsMiscInfo).ToUpper()
                                            Case 1
                                                fldLength = Int32.Parse(FldArr(iCnt))
                                            Case 2  ': //Align
                                            Case 3  ': //Format
                                                Select Case FldArr(iCnt).ToUpper.Trim
                                                    Case "D1"
                                                        DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case "D2"
                                                        DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case "D3"
                                                        DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    Case Else
                                                        DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                End Select
                                        End Select
                                    Next
                                    FldArr = Nothing
                                Else
                                    If FormatArr(iCount).Contains("\") = True Then
                                        Dim FldArr() As String = FormatArr(iCount).Split("\")
                                        Dim fldName As String = "" : Dim fldLength As Integer = 0
                                        For iCnt As Integer = 0 To FldArr.Length - 1
                                            Select Case iCnt
                                                Case 0
                                                    fldName = FldArr(iCnt)
                                                Case 1
                                                    fldLength = Int32.Parse(FldArr(iCnt))
                                                Case 2  ': //Align
                                                Case 3  ': //Format
                                                    Select Case FldArr(iCnt).ToUpper.Trim
                                                        Case "D1"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.0"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D2"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.00"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case "D3"
                                                            DataString &= StringPadding.Padding(Format(Val(fldName), "0.000"), fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                        Case Else
                                                            DataString &= StringPadding.Padding(fldName, fldLength, " ", IIf(FldArr(2).Trim.ToUpper = "L", StringPadding.StringAlignment.ALEFT, IIf(FldArr(2).Trim.ToUpper = "R", StringPadding.StringAlignment.ARIGHT, StringPadding.StringAlignment.ACENTER)))
                                                    End Select
                                            End Select
                                        Next
                                        FldArr = Nothing
                                    Else
                                        DataString &= FormatArr(iCount)
                                    End If
                                End If
                            Next
                            ws.WriteLine(DataString)
                            ln += 1
                        Case Else
                            ' Unknown record codes are skipped without writing a line or changing
                            ' ln.
                            Continue Do
                    End Select
                End If
            Loop
            ' Closing the writer flushes buffered text to the file before the batch file reads it.
            ws.Dispose()
            Dim clsImp As New APIImplements
            Dim ProInfo As New ProcessStartInfo
            Dim txtprint As New Process
            ' Both the batch path and the output file path go through clsImp.GetShortPathName
            ' before being handed to the process.
            ProInfo.FileName = clsImp.GetShortPathName(My.Application.Info.DirectoryPath & "\txtprint.bat", APIImplements.DirectoryPathLength._256)
            ProInfo.Arguments = clsImp.GetShortPathName("C:\SaleBill.prn", APIImplements.DirectoryPathLength._256)
            ProInfo.WindowStyle = ProcessWindowStyle.Hidden
            ProInfo.CreateNoWindow = True
            txtprint.StartInfo = ProInfo
            Try
                ' Start returns once the process is launched, so this method doesn't wait for
                ' printing to finish.
                txtprint.Start()
            Catch ex As System.ComponentModel.Win32Exception
                ' A failed launch, such as a missing batch file, shows the native error code and
                ' message. The bill file is left in place.
                MessageBox.Show(String.Format("Win32Exception caught! Win32 error = {0}", ex.NativeErrorCode) & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ProInfo = Nothing : txtprint.Dispose()
            End Try
        Catch ex As Exception
            ' Any other error from reading the template, filling fields or writing ends here.
            ' Lines already written stay in the file, and the print step is not reached.
            MessageBox.Show(ex.Message, "Error")
        Finally
            ' ws may already have been disposed after the loop. Calling Dispose a second time has
            ' no further effect.
            sr.Dispose() : ws.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns a cell from the item grid as text. While doing so it adds QTY, PCS, AMOUNT and
    ''' VATAMT cells into the running totals. It returns an empty string when no column matches or
    ''' the cell is Nothing.
    ''' </summary>
    Private Function GetItems(ByVal colName As String, ByVal ItemGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Int32) As String
        GetItems = ""
        With ItemGrid
            For iCount As Integer = 0 To .Cols.Count - 1
                ' Column names are compared case-insensitively. Only the requested name is
                ' trimmed, so a grid column whose own name has spaces around it never matches
                ' here.
                If .Cols(iCount).Name.ToUpper = colName.ToUpper.Trim Then
                    ' DESC2 returns trimmed text and never affects the totals.
                    If colName.ToUpper.Trim = "desc2".ToUpper Then
                        If Not IsNothing(.Item(mRow, iCount)) Then
                            GetItems = .Item(mRow, iCount).ToString.Trim
                        End If
                    Else
                        Select Case colName.Trim.ToUpper
                            Case "QTY"
                                ' Val reads only the leading number, so a cell of "1,200" adds 1
                                ' and a non-numeric cell adds 0.
                                tQty += Val(.Item(mRow, iCount))
                            Case "PCS"
                                tPCS += Val(.Item(mRow, iCount))
                            Case "AMOUNT"
                                tAmount += Val(.Item(mRow, iCount))
                            Case "VATAmt".ToUpper
                                tVAT += Val(.Item(mRow, iCount))
                        End Select
                        If Not IsNothing(.Item(mRow, iCount)) Then
                            GetItems = .Item(mRow, iCount).ToString
                        End If
                    End If
                ' Only the first column with a matching name is used.
                Exit For
                End If
            Next
        End With
    End Function
    ''' <summary>
    ''' Returns a cell from the add/less grid as text. When the row's Behavior is LESS and the
    ''' Amount column is requested, it returns the amount with a minus sign and subtracts it from
    ''' tAmount. Rows with any other Behavior leave the totals as they are.
    ''' </summary>
    Private Function GetAddLessItems(ByVal colName As String, ByVal ALGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Int32) As String
        GetAddLessItems = ""
        With ALGrid
            For iCount As Integer = 0 To .Cols.Count - 1
                If .Cols(iCount).Name.ToUpper.Trim = colName.ToUpper.Trim Then
                    If Not IsNothing(.Item(mRow, iCount)) Then
                        ' The grid must have a Behavior column with a value in every printed row.
                        ' A Nothing value there makes ToString throw.
                        If .Item(mRow, "Behavior").ToString.ToUpper = "LESS" Then
                            If colName.ToUpper.Trim = "Amount".ToUpper Then
                                ' The minus sign is added to the text, so "50" becomes "-50". Val
                                ' then reads -50, which is added to tAmount.
                                GetAddLessItems = "-" & .Item(mRow, iCount).ToString
                                tAmount += Val(GetAddLessItems)
                            Else
                                GetAddLessItems = .Item(mRow, iCount).ToString
                            End If
                        Else
                            ' For non-LESS rows the cell text is returned unchanged, and no total
                            ' is changed.
                            GetAddLessItems = .Item(mRow, iCount).ToString
                        End If
                    End If
                    Exit For
                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Reads one column from the first row of the company dataset's first table. If the table has
    ''' no rows or the value is null, it returns an empty string.
    ''' </summary>
    Private Function GetCompanyData(ByVal fldName As String, ByVal dsCompany As DataSet) As String
        GetCompanyData = ""
        For Each dr As DataRow In dsCompany.Tables(0).Rows
            ' A column name that isn't in the table makes IsNull throw. The outer Catch in
            ' GenTextFile then shows the message and stops the bill.
            If dr.IsNull(fldName.Trim) = False Then
                GetCompanyData = dr(fldName.Trim)
            End If
            Exit For
        Next
    End Function
    ''' <summary>
    ''' Works the same way as GetCompanyData, on the account dataset: first row only, and empty for
    ''' no rows or a null value.
    ''' </summary>
    Private Function GetAccountData(ByVal fldName As String, ByVal dsAccount As DataSet) As String
        GetAccountData = ""
        For Each dr As DataRow In dsAccount.Tables(0).Rows
            If dr.IsNull(fldName.Trim) = False Then
                GetAccountData = dr(fldName.Trim)
            End If
            Exit For
        Next
    End Function
    ''' <summary>
    ''' Reads one column from the first row of the misc dataset. It also feeds the PAYDAYS lookup
    ''' for the due date and the "10" record. It returns an empty string for no rows or a null
    ''' value.
    ''' </summary>
    Private Function GetMiscData(ByVal fldName As String, ByVal dsMisc As DataSet) As String
        GetMiscData = ""
        For Each dr As DataRow In dsMisc.Tables(0).Rows
            If dr.IsNull(fldName.Trim) = False Then
                If IsDate(dr(fldName.Trim)) Then
                    ' Only the first 10 characters of the text form are kept. Date values use the
                    ' culture's short date text.
                    GetMiscData = Mid(If(TypeOf dr(fldName.Trim) Is Date, CDate(dr(fldName.Trim)).ToShortDateString, dr(fldName.Trim).ToString), 1, 10)
                Else
                    ' Values that aren't dates are returned through their own ToString, without
                    ' trimming.
                    GetMiscData = dr(fldName.Trim).ToString
                End If
            End If
            Exit For
        Next
    End Function

End Class
