' Treats process data as a string of hex digits, two per byte, where byte offset n starts at
' character 2n+1, and moves typed values in and out of it. The offset readers return zero or False
' when the data is too short. The ToArray writers build and return a new string with the digits at
' that offset replaced, so callers must keep the result. Multi-byte values are stored most
' significant byte first. InOutputFromArray and InOutputToArray pick a reader or writer by a
' CInOutput's type, and the rest are helpers for hex text, byte arrays, durations, scaling and
' defaults.
Option Strict Off
Option Explicit On


Module modConversion

    Public Const sInvalidVal As String = "--//--"
    Public Function HexString(ByVal Value As Long, Optional ByVal Digits As Integer = 0) As String
        ' This function has the same parameters as Hex but adds a parameter for
        ' the desired field width. If Digits is greater or equal to 0, then
        ' HexString returns the hexadecimal value with leading zeroes so that
        ' the string has at least Digits characters. If the Digits parameter is
        ' omitted or 0, then Hex and HexString are equivalent. An error will
        ' occur if the Digits argument is negative.

        Dim tmp As String = ""
        Dim z As Short
        Dim sTmp As String
        Select Case Digits
            Case 0
                tmp = Hex(Value)
            Case Is > 0
                sTmp = Hex(Value)
                ' z is where the digits start in a zero-filled field: Value 255 with Digits 4
                ' gives "FF", z = 3 and field "0000", so the result is "00FF". A value wider than
                ' Digits makes z 0 or less and raises error 6.
                z = Digits - Len(sTmp) + 1
                If z > 0 Then
                    tmp = New String("0", Digits)
                    Mid(tmp, z) = sTmp
                Else
                    Err.Raise(6)
                End If
            Case Else
                Err.Raise(5)
        End Select
        HexString = tmp
    End Function


    Public Function ByteFromArray(ByVal s As String, ByVal Offset As Integer) As Byte
        Dim tmp As Integer
        Dim sTmp As String
        ' Offset counts bytes, so Offset 2 reads characters 5 and 6. Data that is too short reads
        ' as 0, and characters that are not hex make the conversion throw.
        If 2 * Offset + 2 <= Len(s) Then
            sTmp = Mid(s, 2 * Offset + 1, 2)
        Else
            sTmp = "00"
        End If

        tmp = CInt("&H" & sTmp)
        ByteFromArray = tmp
    End Function

    Public Function WordFromArray(ByVal s As String, ByVal Offset As Integer) As UShort
        Dim tmp As UShort
        Dim sTmp As String
        If 2 * Offset + 4 <= Len(s) Then
            sTmp = Mid(s, 2 * Offset + 1, 4)
        Else
            sTmp = "0000"
        End If
        tmp = CUShort("&H" & sTmp)
        WordFromArray = tmp
    End Function

    Public Function IntegerFromArray(ByVal s As String, ByVal Offset As Integer) As Short
        Dim tmp As Integer
        Dim sTmp As String
        Dim vIn As Short
        If 2 * Offset + 4 <= Len(s) Then
            sTmp = Mid(s, 2 * Offset + 1, 4)
        Else
            sTmp = "0000"
        End If

        tmp = CInt("&H" & sTmp)
        ' Values above 32767 are taken as two's complement, so "FFFE" gives 65534 - 65536 = -2.
        If tmp > 32767 Then
            vIn = CShort(tmp - 65536)
        Else
            vIn = tmp
        End If
        IntegerFromArray = vIn
    End Function


    Public Function LongFromArray(ByVal s As String, ByVal Offset As Integer) As Integer
        Dim tmp As Integer
        Dim sTmp As String
        If 2 * Offset + 8 <= Len(s) Then
            sTmp = Mid(s, 2 * Offset + 1, 8)
        Else
            sTmp = "0000"
        End If

        tmp = CInt("&H" & sTmp)
        LongFromArray = tmp
    End Function
    Public Function SingleFromArray(ByVal s As String, ByVal Offset As Integer) As Single
        Dim tmp As Integer
        Dim sTmp As String
        If 2 * Offset + 8 <= Len(s) Then
            sTmp = Mid(s, 2 * Offset + 1, 8)
            ' The eight digits are the raw single-precision bits, most significant first, so
            ' "3F800000" gives 1.0; Convert.ToInt32 with base 16 returns patterns with the top bit
            ' set as negative integers.
            tmp = Convert.ToInt32(sTmp, 16)
            SingleFromArray = BitConverter.ToSingle(BitConverter.GetBytes(tmp), 0)
        Else
            SingleFromArray = 0
        End If
    End Function

    Public Function StringFromArray(ByVal s As String) As String
        Dim sCurrent As String = ""
        Dim bChar As Byte
        Dim l As Integer

        Try
            ' Reads byte pairs as characters until a 00 byte or the end, so "414200" gives "AB";
            ' if any pair is not hex, the input is returned unchanged.
            For l = 0 To Len(s) / 2 - 1

                bChar = ByteFromArray(s, l)
                If bChar = 0 Then Exit For
                sCurrent += Chr(bChar)
            Next
        Catch
            sCurrent = s
        End Try

        Return sCurrent
    End Function

    Public Function ArrayFromString(ByVal s As String) As String
        Dim Ret As String
        Dim bChar As Byte
        Dim l As Integer
        Ret = ""
        ' Each character becomes two hex digits and a closing "00" is added, which is the form
        ' StringFromArray reads back.
        For l = 1 To Len(s)
            bChar = Asc(Mid(s, l, 1))
            Ret = Ret & HexString(bChar, 2)
        Next
        ArrayFromString = Ret & "00"
    End Function


    Public Function BitFromArray(ByVal s As String, ByVal Offset As Integer, ByVal bit As Integer) As Boolean
        Dim bChar As Byte
        If 2 * Offset + 2 <= Len(s) Then
            bChar = CByte("&H" & Mid(s, 2 * Offset + 1, 2))
            ' Bit 0 is the least significant, so "05" tested at bit 2 computes 5 And 4, which
            ' gives True.
            BitFromArray = (bChar And Math.Pow(2, bit)) > 0
        Else
            BitFromArray = False
        End If
    End Function
    Public Function BitToArray(ByVal s As String, ByVal Offset As Integer, ByVal bit As Integer, ByVal Value As Boolean) As String
        Dim Ret As String = ""
        Dim sTmp As String
        Dim bChar As Byte
        sTmp = Mid(s, 2 * Offset + 1, 2)
        ' An Offset past the end returns an empty string, not s.
        If sTmp = "" Then Return Ret
        bChar = CByte("&H" & sTmp)
        If Value Then
            ' bit is expected in 0 to 7 so the result still fits a Byte; clearing bit 0 of "FF"
            ' gives "FE".
            bChar = bChar Or CLng(Math.Pow(2, bit))
        Else
            bChar = bChar And Not CLng(Math.Pow(2, bit))
        End If
        sTmp = HexString(bChar, 2)
        Return (Left(s, 2 * Offset) & sTmp & Mid(s, 2 * Offset + 3))
    End Function
    Public Function ByteToArray(ByVal s As String, ByVal Offset As Integer, ByVal Value As Byte) As String
        Dim sTmp As String
        sTmp = HexString(Value, 2)
        ' The two digits replace the pair at Offset; an Offset at or past the end appends them to
        ' s instead.
        ByteToArray = Left(s, 2 * Offset) & sTmp & Mid(s, 2 * Offset + 3)
    End Function

    Public Function IntegerToArray(ByVal s As String, ByVal Offset As Integer, ByVal Value As Short) As String
        Dim sTmp As String
        ' The mask turns a negative Short into its 16-bit pattern, so -2 becomes 65534 and then
        ' "FFFE"; without it, Hex would give more than four digits and HexString would raise error
        ' 6.
        sTmp = HexString(Value And &HFFFF, 4)
        IntegerToArray = Left(s, 2 * Offset) & sTmp & Mid(s, 2 * Offset + 5)
    End Function

    Public Function WordToArray(ByVal s As String, ByVal Offset As Integer, ByVal Value As UShort) As String
        Dim sTmp As String
        sTmp = HexString(Value, 4)
        WordToArray = Left(s, 2 * Offset) & sTmp & Mid(s, 2 * Offset + 5)
    End Function


    Public Function Long2Time(ByVal l As Integer) As String
        Dim sec As Integer
        Dim min As Integer
        Dim h As Integer
        Dim d As Integer
        Dim y As Integer
        ' Seconds are split into 365-day years, days, hours, minutes and seconds, so 90061 gives
        ' "0 y 1 d 01:01:01".
        sec = Int(l Mod 60)
        l = l \ 60
        min = Int(l Mod 60)
        l = l \ 60
        h = Int(l Mod 24)
        l = l \ 24
        d = Int(l Mod 365)
        y = l \ 365
        Return CStr(y) & " y " & CStr(d) & " d " & h.ToString("00") & ":" & min.ToString("00") & ":" & sec.ToString("00")
    End Function

    Public Function String2Time(ByVal s As String) As String
        On Error GoTo L0
        Dim l As Integer
        ' Text that does not convert to an Integer jumps to L0 and yields "--/--".
        l = CInt(s)
        On Error GoTo 0
        Return Long2Time(l)
L0:
        On Error GoTo 0
        Return "--/--"
    End Function

    Public Function ReScale(ByVal sVal As Single, ByVal inMin As Single, ByVal inMax As Single, ByVal outMin As Single, ByVal outMax As Single) As Single
        ' The input is clamped to the input range before mapping, so 5 in 0..10 maps to 50 in
        ' 0..100, while 12 is clamped and maps to 100.
        sVal = CType(IIf(sVal < inMin, inMin, sVal), Single)
        sVal = CType(IIf(sVal > inMax, inMax, sVal), Single)
        ReScale = (sVal - inMin) / (inMax - inMin) * (outMax - outMin) + outMin
    End Function

    Public Function CLngDef(ByVal sVal As String, ByVal iDefault As Integer) As Integer
        ' The default is set before the conversion, so a failed CInt leaves it as the result:
        ' CLngDef("x", -1) gives -1.
        CLngDef = iDefault
        On Error GoTo L0
        CLngDef = CInt(sVal)
L0:
        On Error GoTo 0
    End Function

    Public Function HexStringToByteArray(ByRef InString As String) As Byte()
        Dim i As Integer
        Dim tmpArray() As Byte
        Dim InStringLen As Integer = InString.Length
        ' An odd-length string gets a trailing "0", so "ABC" yields bytes AB and C0; because
        ' InString is ByRef, the caller's string is lengthened too. An empty string gives an empty
        ' array.
        If ((InStringLen) Mod 2 > 0) Then
            InString &= "0"
            InStringLen += 1
        End If
        ReDim tmpArray(InStringLen \ 2 - 1)
        For i = 0 To InStringLen - 1 Step 2
            tmpArray(i \ 2) = CByte("&H" & Mid(InString, i + 1, 2))
        Next
        HexStringToByteArray = tmpArray
    End Function
    Public Function HexStringFromByteArray(ByRef sData As Byte(), ByVal count As Integer) As String
        Dim i As Integer, tmp As String = ""
        ' count must not exceed the array length; only the first count bytes are written, two
        ' digits each.
        For i = 0 To count - 1
            tmp = tmp & HexString(sData(i), 2)
        Next i
        HexStringFromByteArray = tmp
    End Function

    Public Function GroupInTwo(ByVal sIn As String) As String
        Dim tmp As String = ""
        Dim i As Integer
        ' Expects an even length; "0A1B" gives "0A 1B " with a trailing space.
        For i = 0 To sIn.Length - 1 Step 2
            tmp &= sIn.Substring(i, 2) & " "
        Next
        Return tmp
    End Function

    ''' <summary>
    ''' Bytes that a value of this type takes in the process data.
    ''' </summary>
    Public Function DataTypeSize(ByVal eTyp As CInOutput.DataType) As Integer
        Select Case eTyp
            Case CInOutput.DataType.dtWord, CInOutput.DataType.dtInteger, CInOutput.DataType.dtHex2Byte
                Return 2
            Case CInOutput.DataType.dtReal, CInOutput.DataType.dtHex4Byte
                Return 4
        End Select
        ' dtBit, dtByte, dtHex1Byte and any type not listed above take one byte.
        Return 1
    End Function

    ''' <summary>
    ''' The value of one input or output, decoded by its type at its byte offset in s.
    ''' </summary>
    Public Function InOutputFromArray(ByVal s As String, ByVal oItem As CInOutput) As String
        Select Case oItem.Typ
            Case CInOutput.DataType.dtBit
                Return IIf(BitFromArray(s, oItem.Offset, oItem.Bit), "1", "0")
            Case CInOutput.DataType.dtByte
                Return ByteFromArray(s, oItem.Offset).ToString
            Case CInOutput.DataType.dtWord
                Return WordFromArray(s, oItem.Offset).ToString
            Case CInOutput.DataType.dtInteger
                Return IntegerFromArray(s, oItem.Offset).ToString
            Case CInOutput.DataType.dtReal
                Return SingleFromArray(s, oItem.Offset).ToString
            Case CInOutput.DataType.dtHex1Byte
                Return HexString(ByteFromArray(s, oItem.Offset), 2)
            Case CInOutput.DataType.dtHex2Byte
                Return HexString(WordFromArray(s, oItem.Offset), 4)
        End Select
        ' dtHex4Byte and any other type give the eight digits at Offset in upper case, or
        ' "00000000" when the data is too short.
        If 2 * oItem.Offset + 8 <= Len(s) Then Return UCase(Mid(s, 2 * oItem.Offset + 1, 8))
        Return "00000000"
    End Function

    ''' <summary>
    ''' s with the value of one output encoded by its type at its byte offset. A value that does
    ''' not convert to the type leaves s as it is.
    ''' </summary>
    Public Function InOutputToArray(ByVal s As String, ByVal oItem As CInOutput) As String
        ' Wert is trimmed before conversion; hex types take digits without the "&H" prefix, so
        ' "ff" as dtHex1Byte writes "FF".
        Dim sValue As String = Trim(oItem.Wert)
        Try
            Select Case oItem.Typ
                Case CInOutput.DataType.dtBit
                    ' CBool accepts "1" and "0" as well as "True" and "False", matching the "1"
                    ' and "0" that InOutputFromArray shows for bits.
                    Return BitToArray(s, oItem.Offset, oItem.Bit, CBool(sValue))
                Case CInOutput.DataType.dtByte
                    Return ByteToArray(s, oItem.Offset, CByte(sValue))
                Case CInOutput.DataType.dtWord
                    Return WordToArray(s, oItem.Offset, CUShort(sValue))
                Case CInOutput.DataType.dtInteger
                    Return IntegerToArray(s, oItem.Offset, CShort(sValue))
                Case CInOutput.DataType.dtReal
                    ' The single's bit pattern is written in the same eight-digit layout that
                    ' SingleFromArray reads; the mask keeps a negative pattern, such as that of
                    ' -1.0, from widening past eight digits.
                    Dim iBits As Integer = BitConverter.ToInt32(BitConverter.GetBytes(CSng(sValue)), 0)
                    Return Left(s, 2 * oItem.Offset) & HexString(iBits And &HFFFFFFFFL, 8) & Mid(s, 2 * oItem.Offset + 9)
                Case CInOutput.DataType.dtHex1Byte
                    Return ByteToArray(s, oItem.Offset, CByte("&H" & sValue))
                Case CInOutput.DataType.dtHex2Byte
                    Return WordToArray(s, oItem.Offset, CUShort("&H" & sValue))
                Case CInOutput.DataType.dtHex4Byte
                    Return Left(s, 2 * oItem.Offset) & HexString(CLng("&H" & sValue) And &HFFFFFFFFL, 8) & Mid(s, 2 * oItem.Offset + 9)
            End Select
        Catch ex As Exception
        End Try
        ' Reached after a failed conversion and for a type with no case above.
        Return s
    End Function

End Module
