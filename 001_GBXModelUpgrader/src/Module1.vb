''' <summary>
''' Holds a shared byte buffer and record structures, plus helpers that decode and encode integers,
''' floats, four-character tags and zero-terminated strings at a byte offset. Every Get function and
''' LoadString reads the module-level ByteArray, so it must be filled before any of them is called;
''' the Set functions instead write into whichever array the caller passes. Integer readers format
''' each byte as two hex digits, join them in the wanted order and convert with HexToDec; the
''' S-suffixed readers join the bytes in the reverse order. The bit-string helpers convert between
''' binary text and numbers, with HaloFloat decoding a hex dump as a single-precision value.
''' </summary>
Module Module1

    ''' <summary>
    ''' One table entry: offset is a Double to match what GetLong returns, so it can be passed
    ''' straight back into the getters as an index.
    ''' </summary>
    Public Structure block
        Dim offset As Double
        Dim count As Integer
        Dim size As Integer
    End Structure

    ''' <summary>
    ''' Shared source buffer for every Get function, GetString and LoadString; indexing it with a
    ''' Double offset relies on implicit conversion to Integer.
    ''' </summary>
    Public ByteArray() As Byte
    Public templateBytes() As Byte


    'a structure which will store information of a face index.
    Public Structure FaceIndex3d
        Dim INDEX_A As Integer
        Dim INDEX_B As Integer
        Dim INDEX_C As Integer
    End Structure
    'a structure which will store information of a vertex.
    Public Structure Vertex3d
        Dim VERTEX_X As Single
        Dim VERTEX_Y As Single
        Dim VERTEX_Z As Single
        Dim UNKNOWN As Single
        Dim NORMAL_i As Single
        Dim NORMAL_j As Single
        Dim NORMAL_k As Single
        Dim VERTEX_U As Single
        Dim VERTEX_V As Single
    End Structure

    ''' <summary>
    ''' Each subsection is described by a count and a Double offset pair, the same shape as the
    ''' block structure.
    ''' </summary>
    Public Structure ClusterBlock
        Dim bitmapIndexCount As Integer
        Dim bitmapIndexOffset As Double
        Dim Xoffset As Single
        Dim Yoffset As Single
        Dim Zoffset As Single
        Dim partCount As Integer
        Dim partOffset As Double
        Dim subPartCount As Integer
        Dim subPartOffset As Double
        Dim vertexCount As Integer
        Dim vertexOffset As Double 'it's a vertex count because the vertex section is seperated because engine doesn't support strips. Originally it is 'strip count'
        Dim stripIndexCount As Integer
        Dim stripIndexOffset As Double
    End Structure

    Public blockArray() As block 'load the table info to this array
    Public bitmapArray() As Bitmap

    ''' <summary>
    ''' Reads four bytes in file order as characters, e.g. bytes 62 6C 6F 6B give the text "blok".
    ''' </summary>
    Public Function GetTag(ByRef offset As Double) As String
        Dim a, b, c, d As Char
        Dim result As String

        a = Chr(ByteArray(offset)) 'load by
        b = Chr(ByteArray(offset + 1))
        c = Chr(ByteArray(offset + 2))
        d = Chr(ByteArray(offset + 3)) 'load byte

        result = a + b + c + d
        GetTag = result

    End Function

    ''' <summary>
    ''' Little-endian unsigned 32-bit read: bytes 01 02 00 00 become "00000201", which is 513. The
    ''' result is a Double, so a high byte of FF gives a large positive number, not a negative one.
    ''' </summary>
    Public Function GetLong(ByRef offset As Double) As Double
        Dim a, b, c, d, result As String

        a = Hex(ByteArray(offset)) 'load by
        b = Hex(ByteArray(offset + 1))
        c = Hex(ByteArray(offset + 2))
        d = Hex(ByteArray(offset + 3)) 'load byte

        ' Padding keeps each byte at exactly two digits; without it a byte such as 05 would shift
        ' every digit after it.
        If Len(a) = 1 Then a = "0" & a
        If Len(b) = 1 Then b = "0" & b
        If Len(c) = 1 Then c = "0" & c
        If Len(d) = 1 Then d = "0" & d 'some conditions make sure I dont get a error in converting to decimal

        result = d & c & b & a

        GetLong = HexToDec(result)

    End Function

    ''' <summary>
    ''' Same as GetLong but joins the bytes in stored order, so 00 00 02 01 also gives 513.
    ''' </summary>
    Public Function GetLongS(ByRef offset As Double) As Double 'searching big endian
        Dim a, b, c, d, result As String

        a = Hex(ByteArray(offset)) 'load by
        b = Hex(ByteArray(offset + 1))
        c = Hex(ByteArray(offset + 2))
        d = Hex(ByteArray(offset + 3)) 'load byte

        If Len(a) = 1 Then a = "0" & a
        If Len(b) = 1 Then b = "0" & b
        If Len(c) = 1 Then c = "0" & c
        If Len(d) = 1 Then d = "0" & d 'some conditions make sure I dont get a error in converting to decimal

        result = a & b & c & d
        GetLongS = HexToDec(result)
    End Function

    ''' <summary>
    ''' Little-endian unsigned 16-bit read, range 0 to 65535: bytes 34 12 give "1234", which is
    ''' 4660.
    ''' </summary>
    Public Function GetInt(ByRef offset As Double) As Integer
        Dim a, b, result As String

        a = Hex(ByteArray(offset))
        b = Hex(ByteArray(offset + 1))

        If Len(a) = 1 Then a = "0" & a
        If Len(b) = 1 Then b = "0" & b

        result = b & a

        GetInt = HexToDec(result)

    End Function

    ''' <summary>
    ''' Big-endian 16-bit read: bytes 12 34 give 4660.
    ''' </summary>
    Public Function GetIntS(ByRef offset As Double) As Integer
        Dim a, b, result As String

        a = Hex(ByteArray(offset))
        b = Hex(ByteArray(offset + 1))

        If Len(a) = 1 Then a = "0" & a
        If Len(b) = 1 Then b = "0" & b

        result = a & b

        GetIntS = HexToDec(result)

    End Function

    ''' <summary>
    ''' Walks the string from the last digit to the first, multiplying each digit by a growing power
    ''' of 16, e.g. "1F" = 15*1 + 1*16 = 31. Any character outside 0-9, A-F or a-f makes the whole
    ''' result 0; the strings built by the getters always come from Hex, so they stay valid.
    ''' </summary>
    Private Function HexToDec(ByVal hexStr As String) As Double

        Dim newChar As String
        Dim mult As Double

        Dim i As Short

        mult = 1
        HexToDec = 0

        For i = Len(hexStr) To 1 Step -1

            ' match current digit with value:
            newChar = Mid(hexStr, i, 1)
            If newChar >= "0" And newChar <= "9" Then
                HexToDec = HexToDec + (Val(newChar) * mult)
            ElseIf newChar >= "A" And newChar <= "F" Then
                HexToDec = HexToDec + ((Asc(newChar) - Asc("A") + 10) * mult)
            ElseIf newChar >= "a" And newChar <= "f" Then
                HexToDec = HexToDec + ((Asc(newChar) - Asc("a") + 10) * mult)
            Else
                HexToDec = 0 ' Invalid characters, so returns "zero".
                Exit Function
            End If

            ' Multipliers are 1, 16, 256, 4096,..., that is, 16 ^ 0, 16 ^ 1, 16 ^2, and so on.
            mult = mult * 16
        Next i
    End Function

    ''' <summary>
    ''' BitConverter uses the machine's byte order, so this and SetSingle read and write the same
    ''' layout.
    ''' </summary>
    Public Function GetSingle(ByRef Address As Double) As Object
        Return BitConverter.ToSingle(ByteArray, Address)
    End Function

    ''' <summary>
    ''' Reverses the four bytes before converting, reading floats stored in the order opposite to
    ''' GetSingle.
    ''' </summary>
    Public Function GetSingleS(ByRef Address As Double) As Object
        Dim cb(3) As Byte
        cb(0) = ByteArray(Address + 3)
        cb(1) = ByteArray(Address + 2)
        cb(2) = ByteArray(Address + 1)
        cb(3) = ByteArray(Address)
        Return BitConverter.ToSingle(cb, 0)
    End Function

    Private Function BinToDec(ByVal num As String) As String
        Dim dBNum As String, bNum As String, dec As String, dNum As Double, q As Integer, i
        dBNum = num
        Dim pos As Integer
        pos = InStr(1, dBNum, ".")
        If pos = 0 Then bNum = dBNum : dec = "" Else bNum = Mid(dBNum, 1, pos - 1) : dec = Mid(dBNum, pos + 1)

        For i = 1 To Len(bNum) - 1
            q = Mid(bNum, Len(bNum) - i, 1)
            If q = 1 Then
                dNum = dNum + 2 ^ i
            End If
        Next i
        For i = 1 To Len(dec)
            q = Mid(dec, i, 1)
            If q = 1 Then
                dNum = dNum + 2 ^ (i * -1)
            End If
        Next i
        If Right(bNum, 1) = "1" Then dNum = dNum + 1
        ' Str puts a leading space before positive numbers; callers pass the result through Val,
        ' which ignores it.
        BinToDec = Str(dNum)
    End Function

    ''' <summary>
    ''' Maps each uppercase hex digit to four bits; a character not listed adds nothing, so
    ''' lowercase digits shorten the output.
    ''' </summary>
    Private Function HexToBin(ByVal hexy As String) As String
        Dim i As Integer, bin As String
        Dim hex As String
        For i = 1 To Len(hexy)
            hex = Mid(hexy, i, 1)
            Select Case hex
                Case "0"
                    bin = bin + "0000"
                Case "1"
                    bin = bin + "0001"
                Case "2"
                    bin = bin + "0010"
                Case "3"
                    bin = bin + "0011"
                Case "4"
                    bin = bin + "0100"
                Case "5"
                    bin = bin + "0101"
                Case "6"
                    bin = bin + "0110"
                Case "7"
                    bin = bin + "0111"
                Case "8"
                    bin = bin + "1000"
                Case "9"
                    bin = bin + "1001"
                Case "A"
                    bin = bin + "1010"
                Case "B"
                    bin = bin + "1011"
                Case "C"
                    bin = bin + "1100"
                Case "D"
                    bin = bin + "1101"
                Case "E"
                    bin = bin + "1110"
                Case "F"
                    bin = bin + "1111"
            End Select
        Next i
        HexToBin = bin
    End Function

    ''' <summary>
    ''' Decodes eight hex digits as a single-precision value. Example "0000803F": after skipping
    ''' leading zeros, the byte pairs are reversed to "3F800000", whose bits give sign 0, exponent
    ''' 127 and fraction 0, so the value is 1 * 1.0 * 2^0 = 1.
    ''' </summary>
    Private Function HaloFloat(ByRef hexs As String) As Double
        Dim val1, base As Double
        Dim signBit, exponent, fraction As String
        Dim hex, sLength, sign As Integer
        For hex = 1 To Len(hexs)
            If Mid(hexs, hex, 1) = "0" Then
                Continue For
            Else
                Exit For
            End If
        Next
        ' A string of only zeros leaves sign, base and val1 at 0, so the result is 0 without
        ' parsing bits.
        If hex = Len(hexs) + 1 Then
            sign = 0
        Else
            Dim buff As Object = Nothing
            ' Prepending each two-character pair turns the little-endian dump into
            ' most-significant-byte-first order before the bit fields are cut.
            For sLength = 1 To Len(hexs) Step 2
                buff = Mid(hexs, sLength, 2) + buff
            Next
            buff = HexToBin(buff)
            signBit = Mid(buff, 1, 1)
            exponent = Mid(buff, 2, 8)
            fraction = Mid(buff, 10, 23)
            If signBit = "0" Then sign = 1 Else sign = -1
            val1 = Val(BinToDec(exponent)) - 127
            base = Val(BinToDec("1." & fraction))
        End If
        HaloFloat = sign * base * (2 ^ val1)
    End Function

    ''' <summary>
    ''' Same bit-string conversion as BinToDec, using untyped locals.
    ''' </summary>
    Private Function DecOfBin(ByVal num As String) As String
        Dim i, dec
        Dim bNum, dBNum

        dBNum = num
        Dim pos = InStr(1, dBNum, ".")
        If pos = 0 Then bNum = dBNum : dec = "" Else bNum = Mid(dBNum, 1, pos - 1) : dec = Mid(dBNum, pos + 1)
        Dim q
        Dim dNum = Nothing
        For i = 1 To Len(bNum) - 1
            q = Mid(bNum, Len(bNum) - i, 1)
            If q = 1 Then
                dNum = dNum + 2 ^ i
            End If
        Next i
        For i = 1 To Len(dec)
            q = Mid(dec, i, 1)
            If q = 1 Then
                dNum = dNum + 2 ^ (i * -1)
            End If
        Next i
        If Right(bNum, 1) = "1" Then dNum = dNum + 1
        DecOfBin = Str(dNum)
    End Function

    ''' <summary>
    ''' Takes a 32-character bit string directly: first bit is the sign, next eight the biased
    ''' exponent, and the rest become the 1.fraction mantissa.
    ''' </summary>
    Private Function DecOfFloat(ByVal Float As String) As String
        Dim Result As String
        Dim Exponent As String
        Dim Base, Sign, Fraction
        If Left(Float, 1) = 1 Then Sign = -1 Else Sign = 1
        Exponent = Mid(Float, 2, 8)
        Exponent = DecOfBin(Exponent)
        Exponent = Exponent - 127
        Fraction = "1." & Mid(Float, 10)
        Base = DecOfBin(Fraction)
        Result = Sign * Base * (2 ^ Exponent)
        DecOfFloat = Result
    End Function

    ''' <summary>
    ''' Builds bits from the most significant end by repeated Mod 2 and integer division; with a
    ''' length given, exactly that many low bits are produced, e.g. 5 with length 8 gives
    ''' "00000101".
    ''' </summary>
    Private Function BinOfDec(ByVal number As String, Optional ByRef length As Short = Nothing) As String
        Dim MyBin As Object, Binary As String, i, copy
        copy = number
        i = 0
        If IsNothing(length) Then
            Do
                If copy Mod 2 Then
                    MyBin = "1" & MyBin
                Else
                    MyBin = "0" & MyBin
                End If
                copy = copy \ 2
            Loop Until copy = 0
        Else
            Do
                If copy Mod 2 Then
                    MyBin = "1" & MyBin
                Else
                    MyBin = "0" & MyBin
                End If
                copy = copy \ 2
                i = i + 1
            Loop Until i = length
        End If
        ' For a negative value at eight bits, each bit is inverted and a carry of 1 is added while
        ' walking from the rightmost bit, the two's-complement rule.
        If number < 0 And length = 8 Then

            Dim ch, carry, j, bitCount

            bitCount = Len(MyBin)
            carry = 1

            For j = bitCount To 1 Step -1
                ch = Mid(MyBin, j, 1)
                If ch = 1 Then ch = 0 Else ch = 1

                ' Alter the "ch" digit as necessary and append to the
                ' "result" string (in reverse order). "carry" is stored
                ' in "carry".
                If ch = 1 And carry = 1 Then
                    ch = 0
                    carry = 1
                ElseIf ch = 0 And carry = 1 Then
                    ch = 1
                    carry = 0
                ElseIf ch = 1 And carry = 0 Then
                    ch = 1
                    carry = 0
                ElseIf ch = 0 And carry = 0 Then
                    ch = 0
                    carry = 0
                End If
                Binary = Binary & ch
            Next j

            ' The carry should be 0 at this point. If it is not, this
            ' could be considered an overflow situation.

        Else
            Binary = MyBin
        End If
        BinOfDec = Binary
    End Function

    ''' <summary>
    ''' Weights each bit by 2^(length - position), e.g. "110" = 4 + 2 = 6; the Integer total is
    ''' returned as text.
    ''' </summary>
    Private Function DefOfBin(ByVal number As String) As String
        Dim Num As String, i, j, numLength As Short
        Dim wert As Integer
        Num = number
        numLength = Len(Num)
        For i = 1 To numLength
            If Mid(Num, i, 1) = "1" Then
                j = numLength - i
                wert = wert + 2 ^ j
            End If
        Next
        DefOfBin = wert
    End Function

    ''' <summary>
    ''' Copies bytes from offset through offset+Lenth as characters, stopping early at the first
    ''' zero byte, which is not included.
    ''' </summary>
    Public Function GetString(ByRef offset As Double, ByRef Lenth As Integer) As String
        Dim result As String = ""
        Dim A As Double

        For A = offset To (offset + Lenth)
            If ByteArray(A) = 0 Then Exit For
            result += Chr(ByteArray(A))
        Next A

        GetString = result

    End Function

    ''' <summary>
    ''' The byte at offset is always taken, even if zero; reading then continues until the following
    ''' byte is zero. Left with j keeps the whole string, because j counts every character appended.
    ''' </summary>
    Public Function LoadString(ByRef offset As Double) As String
        Dim i
        Dim j
        Dim tempStr As String
        i = offset
        tempStr = ""
        j = 0
        Do
            tempStr = tempStr & Chr(ByteArray(i))
            j = j + 1
            i = i + 1
            If ByteArray(i) Then

            Else
                Exit Do
            End If
        Loop

        LoadString = Left(tempStr, j)

    End Function
    ''' <summary>
    ''' Writes value as four little-endian bytes: 513 gives "201", padded to "00000201", stored as
    ''' 01 02 00 00. Hex of a negative Integer is already eight digits of two's complement, so those
    ''' are written too.
    ''' </summary>
    Public Function SetLong(ByVal value As Integer, ByRef bytes() As Byte, ByRef offset As Double)

        Dim hexValue As String

        Dim byte1, byte2, byte3, byte4 As Byte

        hexValue = Hex(value)

        hexValue = New String("0"c, 8 - Len(hexValue)) & hexValue

        ' Each two-digit slice is parsed as a hex literal through the "&H" prefix.
        byte1 = Int("&H" & (Mid(hexValue, 7, 2)))
        byte2 = Int("&H" & (Mid(hexValue, 5, 2)))
        byte3 = Int("&H" & (Mid(hexValue, 3, 2)))
        byte4 = Int("&H" & (Mid(hexValue, 1, 2)))

        bytes(offset) = byte1
        bytes(offset + 1) = byte2
        bytes(offset + 2) = byte3
        bytes(offset + 3) = byte4

    End Function
    ''' <summary>
    ''' The value must fit in 0 to 65535 so that Hex yields at most four digits; a longer string
    ''' makes the padding count negative and the String constructor throws.
    ''' </summary>
    Public Function SetInt(ByVal value As Integer, ByRef bytes() As Byte, ByRef offset As Double)

        Dim hexValue As String

        Dim byte1, byte2 As Byte

        hexValue = Hex(value)

        hexValue = New String("0"c, 4 - Len(hexValue)) & hexValue

        byte1 = Int("&H" & (Mid(hexValue, 3, 2)))
        byte2 = Int("&H" & (Mid(hexValue, 1, 2)))

        bytes(offset) = byte1
        bytes(offset + 1) = byte2

    End Function
    ''' <summary>
    ''' Takes the four bytes BitConverter produces in machine order, matching GetSingle.
    ''' </summary>
    Public Function SetSingle(ByVal value As Single, ByRef bytes() As Byte, ByRef offset As Double)
        Dim dataBuffer(3) As Byte
        dataBuffer = BitConverter.GetBytes(value)
        bytes(offset) = dataBuffer(0)
        bytes(offset + 1) = dataBuffer(1)
        bytes(offset + 2) = dataBuffer(2)
        bytes(offset + 3) = dataBuffer(3)
    End Function

    ''' <summary>
    ''' Writes one byte per character, the first byte BitConverter gives for that character, and
    ''' adds no terminating zero, so any terminator must already be present in the buffer.
    ''' </summary>
    Public Function setString(ByVal text As String, ByRef bytes() As Byte, ByVal offset As Double)
        Dim i As Double
        Dim bufferCount As Integer = 0

        For i = offset To offset + text.Length - 1
            bytes(i) = BitConverter.GetBytes(text(bufferCount))(0)
            bufferCount = bufferCount + 1
        Next

    End Function

End Module
