''' <summary>
''' Bit and encoding helpers that treat a String as a big-endian byte buffer, one character per
''' byte, with Asc and Chr moving values between characters and numbers. ShiftStrLeft and
''' ShiftStrRight shift the whole buffer by any number of bits and fill the vacated positions with
''' NUL characters. Base32Enc takes the low 5 bits of the last character and shifts right by 5 for
''' each symbol. Base32Dec shifts left by 5 and ORs each symbol's value into the last character, so
''' the two mirror each other. HexStrToBinStr and BinStrToHexStr convert between hex text and such
''' buffers.
''' </summary>
Public Module StrFuncs

#Region " Declarations "
    ''' <summary>
    ''' Exactly 32 symbols, leaving out I, O, Q and U; a symbol's zero-based position is its 5-bit
    ''' value.
    ''' </summary>
    Const B32Map As String = "0123456789ABCDEFGHJKLMNPRSTVWXYZ"
#End Region

    Public Function RemoveDashes(ByVal StrIn As String) As String
        Return Replace(StrIn, "-", "")
    End Function

    ''' <summary>
    ''' Moves bits toward the first character, with NULs entering on the right. Bits of at least 8
    ''' times the length give that many NULs. Example: characters 0x01,0x80 shifted by 5 give
    ''' 0x30,0x00.
    ''' </summary>
    Public Function ShiftStrLeft(ByVal StrIn As String, ByVal Bits As Integer) As String
        Dim ByteCount As Integer
        Dim BitShiftCount As Byte
        Dim i As Integer
        Dim chrLen, chrShiftLen As Object
        Dim StrTemp, StrOut As String
        Dim Byte1, andMask, invMask, rmdrMask As Byte
        Dim ByteLeft, ByteMid, ByteRight As Byte

        StrOut = ""
        ByteCount = Int(Bits / 8)
        BitShiftCount = Bits Mod 8
        ' For a shift s, andMask keeps the top s bits that move into the previous character and
        ' invMask keeps the low 8-s bits that stay; for s = 5 these are 248 and 7.
        andMask = 255 - (2 ^ (8 - BitShiftCount) - 1)
        invMask = Not andMask
        rmdrMask = 2 ^ BitShiftCount - 1

        i = 1
        chrLen = Len(StrIn)
        chrShiftLen = chrLen * 8

        StrTemp = StrIn
        If chrShiftLen > Bits Then
            If ByteCount > 0 Then
                ' This is the whole-byte part: drop the first ByteCount characters and append as
                ' many NULs. A 13-bit shift moves one byte here and 5 bits below.
                StrTemp = Right(StrTemp, chrLen - ByteCount)
                For i = 1 To ByteCount
                    StrTemp = StrTemp + vbNullChar
                Next i
                StrOut = StrTemp
            End If
            If BitShiftCount > 0 Then
                For i = 1 To Len(StrTemp)
                    Byte1 = Asc(Mid(StrTemp, i, 1))
                    ByteLeft = Byte1 And andMask And &HFF
                    ByteRight = Byte1 And invMask And &HFF
                    ' ByteLeft is the character's top bits moved down by 8-s, to be ORed into the
                    ' previous output; ByteRight is the rest moved up by s, which starts the next
                    ' output.
                    ByteLeft = Int(ByteLeft / (2 ^ (8 - BitShiftCount)))
                    ByteRight = ByteRight * (2 ^ BitShiftCount)
                    If i = 1 Then
                        ByteMid = ByteRight
                        StrOut = ""
                    Else
                        ByteMid = ByteMid Or ByteLeft
                        StrOut = StrOut & Chr(ByteMid)
                        ByteMid = ByteRight
                    End If
                Next i
                ' ByteLeft is at most 2^s-1, so masking it with Not rmdrMask clears it. The last
                ' character is then just the final ByteRight, with its low s bits zero.
                ByteMid = (ByteMid Or ByteLeft And Not rmdrMask)
                StrOut = StrOut + Chr(ByteMid)
            End If
        Else
            For i = 1 To chrLen
                StrOut = StrOut + vbNullChar
            Next i
        End If
        Return StrOut

    End Function

    ''' <summary>
    ''' Mirror of ShiftStrLeft: NULs enter on the left and bits move toward the last character.
    ''' Characters 0x30,0x00 shifted right by 5 give back 0x01,0x80.
    ''' </summary>
    Public Function ShiftStrRight(ByVal StrIn As String, ByVal Bits As Integer) As String

        Dim ByteCount As Integer
        Dim BitShiftCount As Byte
        Dim i, j As Integer
        Dim chrLen, chrShiftLen As Object
        Dim StrTemp, StrOut As String
        Dim Byte1, andMask, invMask, rmdrMask As Byte
        Dim ByteLeft, ByteMid, ByteRight As Byte

        StrOut = ""
        ByteCount = Int(Bits / 8)
        BitShiftCount = Bits Mod 8
        ' Here andMask keeps the top 8-s bits that stay (224 for s = 5) and invMask keeps the low
        ' s bits that move into the next character (31).
        andMask = 255 - (2 ^ BitShiftCount - 1)
        invMask = Not andMask
        rmdrMask = 2 ^ BitShiftCount - 1

        i = 1
        chrLen = Len(StrIn)
        chrShiftLen = chrLen * 8

        StrTemp = StrIn
        If chrShiftLen > Bits Then
            If ByteCount > 0 Then
                StrTemp = Left(StrTemp, chrLen - ByteCount)
                For j = 1 To ByteCount
                    StrTemp = vbNullChar & StrTemp
                Next j
                StrOut = StrTemp
            End If
            If BitShiftCount > 0 Then
                ' Cleared because the byte stage may have filled StrOut; the bit stage rebuilds it
                ' from StrTemp.
                StrOut = ""
                ' Walks backward: each character's low bits, moved up, are ORed with the high bits
                ' of the character after it, and the result is prepended. The first character's
                ' shifted top bits are added last.
                For j = Len(StrTemp) To 1 Step -1
                    Byte1 = Asc(Mid(StrTemp, j, 1))
                    ByteLeft = Byte1 And andMask
                    ByteLeft = ByteLeft / (2 ^ BitShiftCount)
                    ByteRight = Byte1 And invMask
                    ByteRight = ByteRight * (2 ^ (8 - BitShiftCount))
                    If j = Len(StrTemp) Then
                        ByteMid = ByteLeft
                    Else
                        Byte1 = ByteRight Or ByteMid
                        ByteMid = ByteLeft
                        StrOut = Chr(Byte1) & StrOut
                    End If
                Next j
                StrOut = Chr(ByteMid) & StrOut
            End If
        Else
            For i = 1 To chrLen
                StrOut = StrOut + vbNullChar
            Next i
        End If
        Return StrOut

    End Function

    ''' <summary>
    ''' Produces ceil(8n/5) symbols for n characters, most significant first: 10 bytes give 16
    ''' symbols and 3 bytes give 5, and the leading symbol holds only the leftover high bits. A
    ''' single 0xFF encodes as "7Z": the low bits 31 map to Z, then the remaining 7 maps to 7.
    ''' </summary>
    Public Function Base32Enc(ByVal StrIn As String) As String

        Dim BlockCount As Object
        Dim BitsCount, i As Integer
        Dim LookupChar, Byte1 As Byte
        Dim KeyChr As String
        Dim StrOut, StrTemp As String

        StrOut = ""

        StrTemp = StrIn
        BitsCount = Len(StrIn) * 8
        BlockCount = Int(BitsCount / 5)
        If BitsCount Mod 5 Then
            BlockCount = BlockCount + 1
        End If

        BitsCount = Len(StrIn)
        i = 0

        LookupChar = 31
        For i = 1 To BlockCount
            ' Takes the low 5 bits of the last character and adds 1, because Mid indexes B32Map
            ' from 1.
            Byte1 = Asc(Mid(StrTemp, Len(StrTemp), 1))
            Byte1 = (Byte1 And LookupChar) + 1
            KeyChr = Mid(B32Map, Byte1, 1)
            StrTemp = ShiftStrRight(StrTemp, 5)
            StrOut = KeyChr & StrOut
        Next i

        Return StrOut

    End Function

    ''' <summary>
    ''' Starts with floor(5n/8) NULs, then for each symbol shifts left 5 and ORs its value into the
    ''' last character; bits pushed past the front are dropped. "7Z" gives one byte: 7 first, then 7
    ''' shifted left 5 is 0xE0, and ORed with 31 that is 0xFF.
    ''' </summary>
    Public Function Base32Dec(ByVal StrIn As String) As String
        Dim i, ByteCount As Integer
        Dim LookupChar, Byte1, Byte2 As Byte
        Dim LookupCount, LookupMask As Object
        Dim KeyChr, StrTemp, StrOut As String


        StrOut = ""
        LookupCount = 0
        LookupMask = 31
        LookupChar = 0

        StrTemp = StrIn
        ByteCount = Len(StrIn) * 5
        ByteCount = Int(ByteCount / 8)

        For i = 1 To ByteCount
            StrOut = StrOut + vbNullChar
        Next i

        For i = 1 To Len(StrIn)
            KeyChr = Mid(StrTemp, i, 1)
            ' Matching is case-sensitive. A symbol not in B32Map makes InStr return 0, and
            ' subtracting 1 into a Byte then raises an overflow exception.
            Byte1 = InStr(1, B32Map, KeyChr)
            Byte1 = Byte1 - 1
            StrOut = ShiftStrLeft(StrOut, 5)
            Byte2 = Asc(Mid(StrOut, Len(StrOut), 1))
            StrOut = Left(StrOut, Len(StrOut) - 1)
            Byte2 = Byte2 Or Byte1
            KeyChr = Chr(Byte2)
            StrOut = StrOut + KeyChr
        Next i

        Return StrOut

    End Function

    ''' <summary>
    ''' Reads two hex digits per output character, so "1F80" gives characters 0x1F and 0x80. An odd
    ''' final digit is read alone, so "ABC" gives 0xAB and then 0x0C.
    ''' </summary>
    Public Function HexStrToBinStr(ByVal StrIn As String) As String

        Dim i, keyVal As Integer
        Dim ChrIn, ChrOut, StrOut As String

        StrOut = ""
        For i = 1 To (Len(StrIn)) Step 2
            ChrIn = Mid(StrIn, i, 2)
            keyVal = Val("&H" & ChrIn)
            ChrOut = Chr(keyVal)
            StrOut += ChrOut
        Next i
        Return StrOut

    End Function

    ''' <summary>
    ''' Writes each character as two uppercase hex digits and pads a single digit with 0, so
    ''' character 10 becomes "0A".
    ''' </summary>
    Public Function BinStrToHexStr(ByVal StrIn As String) As String

        Dim i As Integer
        Dim StrOut, ChrIn, ChrOut As String

        StrOut = ""
        For i = 1 To Len(StrIn)
            ChrIn = Mid(StrIn, i, 1)
            ChrOut = Hex(Asc(ChrIn))
            If Len(ChrOut) = 1 Then ChrOut = "0" & ChrOut
            StrOut += ChrOut
        Next i
        Return StrOut

    End Function

End Module
