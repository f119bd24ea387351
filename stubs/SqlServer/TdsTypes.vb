' Part of the SQL Server stand-in: TDS data types (MS-TDS 2.2.5.4), read from RPC parameters and written in results.
Imports System.Numerics

''' <summary>A TDS TYPE_INFO: the code and its length/precision/scale; Plp = a (max) type sent in chunks.</summary>
Public Class TdsType
    Public Code As Byte, Len As Integer, Prec As Byte, Scale As Byte, Plp As Boolean
    Public Fixed As Boolean ' NOT NULL column: SqlClient reads int, bit, float and datetime then in the fixed-length form

    ''' <summary>
    ''' Every NVARCHAR column and value is described with these same five collation bytes, whereas
    ''' SQL Server sends each column's own collation.
    ''' </summary>
    Public Shared Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' SQL_Latin1_General_CP1_CI_AS
    Public Const INTN = &H26, BITN = &H68, FLTN = &H6D, MONEYN = &H6E, DATETIMN = &H6F, GUIDN = &H24,
                 DECIMALN = &H6A, NUMERICN = &H6C, TIMEN = &H29, NVARCHAR = &HE7, BIGVARBINARY = &HA5

    Public Sub New(code As Byte, Optional len As Integer = 0, Optional prec As Byte = 0, Optional scale As Byte = 0)
        Me.Code = code : Me.Len = len : Me.Prec = prec : Me.Scale = scale
        Plp = (code = NVARCHAR OrElse code = BIGVARBINARY) AndAlso (len <= 0 OrElse len > 8000)
    End Sub

    ''' <summary>The type a result column of this .NET type is sent as (size: characters or bytes from the column schema).</summary>
    Public Shared Function ForClr(t As Type, size As Integer, prec As Integer, scale As Integer) As TdsType
        If t Is GetType(Boolean) Then Return New TdsType(BITN, 1)
        If t Is GetType(Byte) Then Return New TdsType(INTN, 1)
        If t Is GetType(SByte) OrElse t Is GetType(Short) Then Return New TdsType(INTN, 2)
        If t Is GetType(UShort) OrElse t Is GetType(Integer) Then Return New TdsType(INTN, 4)
        If t Is GetType(UInteger) OrElse t Is GetType(Long) OrElse t Is GetType(ULong) Then Return New TdsType(INTN, 8)
        If t Is GetType(Single) Then Return New TdsType(FLTN, 4)
        If t Is GetType(Double) Then Return New TdsType(FLTN, 8)
        If t Is GetType(Decimal) Then
            Dim p = If(prec <= 0 OrElse prec > 38, 38, prec)
            Return New TdsType(DECIMALN, 17, CByte(p), CByte(Math.Max(0, Math.Min(scale, p))))
        End If
        ' DateOnly values go out as the 8-byte datetime type with a midnight time, whereas SQL
        ' Server sends a date column as the 3-byte date type.
        If t Is GetType(Date) OrElse t Is GetType(DateOnly) Then Return New TdsType(DATETIMN, 8)
        If t Is GetType(TimeSpan) Then Return New TdsType(TIMEN, 0, 0, 7)
        If t Is GetType(Guid) Then Return New TdsType(GUIDN, 16)
        If t Is GetType(Byte()) Then Return New TdsType(BIGVARBINARY, If(size > 0 AndAlso size <= 8000, size, -1))
        Return New TdsType(NVARCHAR, If(size > 0 AndAlso size <= 4000, size * 2, -1))
    End Function

    ''' <summary>A type this server can write that holds values of the client's type (for output parameters).</summary>
    Public Function Writable() As TdsType
        Select Case Code
            Case &H30 : Return New TdsType(INTN, 1)
            Case &H34 : Return New TdsType(INTN, 2)
            Case &H38 : Return New TdsType(INTN, 4)
            Case &H7F : Return New TdsType(INTN, 8)
            Case INTN, FLTN, GUIDN, BITN : Return New TdsType(Code, Len)
            Case &H32 : Return New TdsType(BITN, 1)
            Case &H3B : Return New TdsType(FLTN, 4)
            Case &H3E : Return New TdsType(FLTN, 8)
            Case DECIMALN, NUMERICN : Return New TdsType(DECIMALN, 17, Prec, Scale)
            Case &H3C, &H7A, MONEYN : Return New TdsType(DECIMALN, 17, 19, 4)
            Case &HA5, &HAD, &H22 : Return New TdsType(BIGVARBINARY, If(Code = &H22, -1, Len))
            Case &HE7, &HEF : Return New TdsType(NVARCHAR, Len)
            Case &HA7, &HAF : Return New TdsType(NVARCHAR, If(Len > 4000, -1, Len * 2))
            Case &H23, &H63 : Return New TdsType(NVARCHAR, -1)
            Case Else : Return New TdsType(DATETIMN, 8)
        End Select
    End Function

    Public Function FixedCode() As Byte
        Select Case Code
            Case INTN : Return If(Len = 1, &H30, If(Len = 2, &H34, If(Len = 4, &H38, &H7F)))
            Case BITN : Return &H32
            Case FLTN : Return If(Len = 4, &H3B, &H3E)
            Case DATETIMN : Return &H3D
        End Select
        Return 0
    End Function

    Public Sub WriteInfo(w As BinaryWriter)
        If Fixed Then w.Write(FixedCode()) : Return
        w.Write(Code)
        Select Case Code
            Case DECIMALN : w.Write(CByte(17)) : w.Write(Prec) : w.Write(Scale)
            Case TIMEN : w.Write(Scale)
            Case NVARCHAR, BIGVARBINARY
                w.Write(If(Plp, &HFFFFUS, CUShort(Len)))
                If Code = NVARCHAR Then w.Write(Collation)
            Case Else : w.Write(CByte(Len))
        End Select
    End Sub

    Public Sub WriteValue(w As BinaryWriter, v As Object)
        If v Is Nothing OrElse TypeOf v Is DBNull Then
            If Fixed Then
                w.Write(New Byte(Len - 1) {})
            ElseIf Plp Then
                w.Write(ULong.MaxValue)
            ElseIf Code = NVARCHAR OrElse Code = BIGVARBINARY Then
                w.Write(&HFFFFUS)
            Else
                w.Write(CByte(0))
            End If
            Return
        End If
        Select Case Code
            Case INTN
                Dim n = If(TypeOf v Is ULong, CLng(CULng(v) And &H7FFFFFFFFFFFFFFFUL), Convert.ToInt64(v))
                If Not Fixed Then w.Write(CByte(Len))
                Select Case Len
                    Case 1 : w.Write(CByte(n And &HFF))
                    Case 2 : w.Write(CShort(n))
                    Case 4 : w.Write(CInt(n))
                    Case Else : w.Write(n)
                End Select
            Case BITN : If Not Fixed Then w.Write(CByte(1))
                w.Write(If(Convert.ToBoolean(v), CByte(1), CByte(0)))
            Case FLTN
                If Not Fixed Then w.Write(CByte(Len))
                If Len = 4 Then w.Write(Convert.ToSingle(v)) Else w.Write(Convert.ToDouble(v))
            Case DECIMALN
                Dim bits = Decimal.GetBits(Decimal.Round(Convert.ToDecimal(v), Math.Min(CInt(Scale), 28)))
                Dim m = ((New BigInteger(bits(2) And &HFFFFFFFFL) << 64) Or (New BigInteger(bits(1) And &HFFFFFFFFL) << 32) Or New BigInteger(bits(0) And &HFFFFFFFFL)) *
                        BigInteger.Pow(10, Scale - ((bits(3) >> 16) And &HFF))
                w.Write(CByte(17)) : w.Write(If(bits(3) < 0, CByte(0), CByte(1)))
                Dim b = m.ToByteArray()
                Dim buf(15) As Byte
                Array.Copy(b, buf, Math.Min(16, b.Length))
                w.Write(buf)
            Case DATETIMN
                Dim d = If(TypeOf v Is DateOnly, CType(v, DateOnly).ToDateTime(TimeOnly.MinValue), Convert.ToDateTime(v))
                Dim t300 = CLng(Math.Round(d.TimeOfDay.Ticks / (TimeSpan.TicksPerSecond / 300.0)))
                If t300 >= 300L * 86400 Then t300 = 300L * 86400 - 1
                If Not Fixed Then w.Write(CByte(8))
                w.Write(CInt((d.Date - New Date(1900, 1, 1)).Days)) : w.Write(CUInt(t300))
            Case TIMEN
                Dim ticks = CType(v, TimeSpan).Ticks
                w.Write(CByte(5))
                For i = 0 To 4 : w.Write(CByte((ticks >> (8 * i)) And &HFF)) : Next
            Case GUIDN
                Dim g = If(TypeOf v Is Guid, CType(v, Guid), New Guid(v.ToString()))
                w.Write(CByte(16)) : w.Write(g.ToByteArray())
            Case Else
                Dim b As Byte()
                If Code = BIGVARBINARY Then
                    b = If(TypeOf v Is Byte(), CType(v, Byte()), If(TypeOf v Is String, Encoding.UTF8.GetBytes(CStr(v)), BigEndian(v)))
                Else
                    b = Encoding.Unicode.GetBytes(ToText(v))
                End If
                If Plp Then
                    w.Write(CULng(b.Length))
                    If b.Length > 0 Then w.Write(CUInt(b.Length)) : w.Write(b)
                    w.Write(0UI)
                Else
                    w.Write(CUShort(Math.Min(b.Length, 8000))) : w.Write(b, 0, Math.Min(b.Length, 8000))
                End If
        End Select
    End Sub

    Private Shared Function BigEndian(v As Object) As Byte()
        Dim b = BitConverter.GetBytes(Convert.ToInt64(v))
        Array.Reverse(b)
        Return b
    End Function

    Private Shared Function ToText(v As Object) As String
        If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss")
        If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Reads a TYPE_INFO (RPC parameter).</summary>
    Public Shared Function ReadInfo(r As BinaryReader) As TdsType
        Dim t As New TdsType(r.ReadByte())
        Select Case t.Code
            Case &H1F, &H30, &H32, &H34, &H38, &H3A, &H3B, &H3C, &H3D, &H3E, &H7A, &H7F, &H28
            Case DECIMALN, NUMERICN : t.Len = r.ReadByte() : t.Prec = r.ReadByte() : t.Scale = r.ReadByte()
            Case TIMEN, &H2A, &H2B : t.Scale = r.ReadByte()
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                t.Len = r.ReadUInt16() : t.Plp = (t.Len = &HFFFF)
                If t.Code <> &HA5 AndAlso t.Code <> &HAD Then r.ReadBytes(5)
            Case &H22, &H23, &H63
                t.Len = r.ReadInt32()
                If t.Code <> &H22 Then r.ReadBytes(5)
            Case &HF1 : t.Plp = True : If r.ReadByte() <> 0 Then ReadBVar(r) : ReadBVar(r) : ReadUsVar(r)
            Case Else : t.Len = r.ReadByte()
        End Select
        Return t
    End Function

    ''' <summary>Reads a parameter value of this type as a .NET value (DBNull for NULL).</summary>
    Public Function ReadValue(r As BinaryReader) As Object
        Dim b As Byte()
        Select Case Code
            Case &H1F : Return DBNull.Value
            Case &H30 : Return r.ReadByte()
            Case &H32 : Return r.ReadByte() <> 0
            Case &H34 : Return r.ReadInt16()
            Case &H38 : Return r.ReadInt32()
            Case &H7F : Return r.ReadInt64()
            Case &H3B : Return r.ReadSingle()
            Case &H3E : Return r.ReadDouble()
            Case &H3A, &H3D, &H3C, &H7A : b = r.ReadBytes(If(Code = &H3A OrElse Code = &H7A, 4, 8))
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF, &HF1
                If Plp Then
                    b = ReadPlp(r)
                Else
                    Dim n = r.ReadUInt16()
                    b = If(n = &HFFFF, Nothing, r.ReadBytes(n))
                End If
            Case &H22, &H23, &H63
                Dim n = r.ReadInt32()
                b = If(n < 0, Nothing, r.ReadBytes(n))
            Case Else
                Dim n = r.ReadByte()
                b = If(n = 0, Nothing, r.ReadBytes(n))
        End Select
        If b Is Nothing Then Return DBNull.Value
        Select Case Code
            Case INTN
                Select Case b.Length
                    Case 1 : Return b(0)
                    Case 2 : Return BitConverter.ToInt16(b, 0)
                    Case 4 : Return BitConverter.ToInt32(b, 0)
                    Case Else : Return BitConverter.ToInt64(b, 0)
                End Select
            Case BITN : Return b(0) <> 0
            Case FLTN : Return If(b.Length = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case MONEYN, &H3C, &H7A
                If b.Length = 4 Then Return BitConverter.ToInt32(b, 0) / 10000D
                Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
            Case DATETIMN, &H3D, &H3A
                If b.Length = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddTicks(CLng(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0)) * TimeSpan.TicksPerMillisecond)
            Case DECIMALN, NUMERICN
                Dim m As New BigInteger(b.Skip(1).Concat({CByte(0)}).ToArray())
                Dim d = CType(m, Decimal) / CDec(Math.Pow(10, Scale))
                Return If(b(0) = 0, -d, d)
            Case GUIDN : Return New Guid(b)
            Case &H28 : Return New Date(1, 1, 1).AddDays(b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16))
            Case TIMEN, &H2A, &H2B
                Dim tl = If(Scale <= 2, 3, If(Scale <= 4, 4, 5))
                Dim ticks As Long = 0
                For i = tl - 1 To 0 Step -1 : ticks = (ticks << 8) Or b(i) : Next
                ticks *= CLng(Math.Pow(10, 7 - Scale))
                If Code = TIMEN Then Return New TimeSpan(ticks)
                Dim d = New Date(1, 1, 1).AddDays(b(tl) Or (CInt(b(tl + 1)) << 8) Or (CInt(b(tl + 2)) << 16)).AddTicks(ticks)
                If Code = &H2B Then d = d.AddMinutes(BitConverter.ToInt16(b, tl + 3))
                Return d
            ' Text of these codes is decoded as Latin-1, and the five collation bytes read with
            ' the type info are skipped; SQL Server decodes such text by the code page of the
            ' collation that was sent.
            Case &HA7, &HAF, &H23 : Return Encoding.Latin1.GetString(b)
            Case &HE7, &HEF, &H63, &HF1 : Return Encoding.Unicode.GetString(b)
            Case Else : Return b
        End Select
    End Function

    Private Shared Function ReadPlp(r As BinaryReader) As Byte()
        Dim total = r.ReadUInt64()
        If total = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = r.ReadUInt32()
            If n = 0 Then Exit Do
            ms.Write(r.ReadBytes(CInt(n)), 0, CInt(n))
        Loop
        Return ms.ToArray()
    End Function

    Public Shared Function ReadBVar(r As BinaryReader) As String
        Return Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
    End Function

    Public Shared Function ReadUsVar(r As BinaryReader) As String
        Return Encoding.Unicode.GetString(r.ReadBytes(r.ReadUInt16() * 2))
    End Function
End Class
