' Stand-in for SQL Server: the TDS token writer and the RPC parameter reader used by Program.vb.
Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>Writes TDS tokens, little-endian.</summary>
Public Class TokenWriter

    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Public Shared ReadOnly Epoch As New Date(1900, 1, 1)
    Private ReadOnly datos As New MemoryStream()

    Public Function ToArray() As Byte()
        Return datos.ToArray()
    End Function

    Public Sub Bytes(valor As Byte())
        datos.Write(valor, 0, valor.Length)
    End Sub

    Public Sub [Byte](valor As Byte)
        datos.WriteByte(valor)
    End Sub

    Public Sub Word(valor As UShort)
        Bytes(BitConverter.GetBytes(valor))
    End Sub

    Public Sub Int(valor As Integer)
        Bytes(BitConverter.GetBytes(valor))
    End Sub

    Public Sub BVarchar(texto As String)
        [Byte](CByte(texto.Length))
        Bytes(Encoding.Unicode.GetBytes(texto))
    End Sub

    Public Sub EnvChange(tipo As Byte, nuevo As String, anterior As String)
        [Byte](&HE3)
        Word(CUShort(3 + 2 * (nuevo.Length + anterior.Length)))
        [Byte](tipo)
        BVarchar(nuevo)
        BVarchar(anterior)
    End Sub

    ''' <summary>DONE (FD), DONEPROC (FE) or DONEINPROC (FF) with status, command and row count.</summary>
    Public Sub Done(token As Byte, estado As UShort, filas As Long)
        [Byte](token)
        Word(estado)
        Word(0)
        Bytes(BitConverter.GetBytes(filas))
    End Sub

    Public Sub [Error](mensaje As String)
        Dim texto = Encoding.Unicode.GetBytes(mensaje)
        Dim servidor = Encoding.Unicode.GetBytes("SqlServer")
        [Byte](&HAA)
        Word(CUShort(4 + 1 + 1 + 2 + texto.Length + 1 + servidor.Length + 1 + 4))
        Int(50000) : [Byte](1) : [Byte](16)
        Word(CUShort(mensaje.Length)) : Bytes(texto)
        [Byte](CByte(servidor.Length \ 2)) : Bytes(servidor)
        [Byte](0) : Int(1)
    End Sub

    Public Sub ColMetadata(columnas As List(Of Database.Column))
        [Byte](&H81)
        Word(CUShort(columnas.Count))
        For Each columna In columnas
            Int(0) : Word(1)
            Select Case columna.Kind
                Case "int" : Bytes({&H26, 4})
                Case "bigint" : Bytes({&H26, 8})
                Case "bit" : Bytes({&H68, 1})
                ' Every decimal column is declared precision 18, scale 2, whatever its own
                ' declaration; SQL Server sends the column's real precision and scale.
                Case "decimal" : Bytes({&H6A, 9, 18, 2})
                Case "datetime" : Bytes({&H6F, 8})
                Case "float" : Bytes({&H6D, 8})
                ' All text columns go out as nvarchar(max) in chunks, whatever their declared type
                ' or length.
                Case Else : [Byte](&HE7) : Word(&HFFFF) : Bytes(Collation)
            End Select
            BVarchar(columna.Name)
        Next
    End Sub

    Public Sub Row(columnas As List(Of Database.Column), valores As Object())
        [Byte](&HD1)
        For i = 0 To columnas.Count - 1
            Dim valor = valores(i)
            Dim nulo = valor Is Nothing OrElse TypeOf valor Is DBNull
            Select Case columnas(i).Kind
                Case "int" : If nulo Then [Byte](0) Else [Byte](4) : Int(Convert.ToInt32(valor, CultureInfo.InvariantCulture))
                Case "bigint" : If nulo Then [Byte](0) Else [Byte](8) : Bytes(BitConverter.GetBytes(Convert.ToInt64(valor, CultureInfo.InvariantCulture)))
                Case "bit" : If nulo Then [Byte](0) Else [Byte](1) : [Byte](CByte(If(Convert.ToInt64(valor, CultureInfo.InvariantCulture) = 0, 0, 1)))
                Case "float" : If nulo Then [Byte](0) Else [Byte](8) : Bytes(BitConverter.GetBytes(Convert.ToDouble(valor, CultureInfo.InvariantCulture)))
                Case "decimal"
                    If nulo Then
                        [Byte](0)
                    Else
                        ' Values are rounded to two places, halves to even: 12.345 times 100 is
                        ' 1234.5, sent as 1234, so the client reads 12.34.
                        Dim numero = Math.Round(Convert.ToDecimal(valor, CultureInfo.InvariantCulture) * 100D)
                        [Byte](9) : [Byte](CByte(If(numero < 0, 0, 1)))
                        Bytes(BitConverter.GetBytes(CLng(Math.Abs(numero))))
                    End If
                Case "datetime"
                    If nulo Then
                        [Byte](0)
                    Else
                        Dim fecha = Database.ToDate(valor)
                        [Byte](8) : Int(CInt((fecha.Date - Epoch).TotalDays))
                        Bytes(BitConverter.GetBytes(CUInt(Math.Round(fecha.TimeOfDay.TotalMilliseconds * 0.3))))
                    End If
                Case Else
                    If nulo Then
                        Bytes(BitConverter.GetBytes(ULong.MaxValue))
                    Else
                        Dim texto = Encoding.Unicode.GetBytes(Convert.ToString(valor, CultureInfo.InvariantCulture))
                        Bytes(BitConverter.GetBytes(CLng(texto.Length)))
                        If texto.Length > 0 Then Int(texto.Length) : Bytes(texto)
                        Int(0)
                    End If
            End Select
        Next
    End Sub

End Class

''' <summary>Reads RPC parameters: names, TYPE_INFO and values of the types SqlClient sends.</summary>
Public Class TdsReader

    Private ReadOnly datos As Byte()
    Public Position As Integer

    Public Sub New(datos As Byte(), desde As Integer)
        Me.datos = datos
        Position = desde
    End Sub

    Public Function [Byte]() As Byte
        Position += 1
        Return datos(Position - 1)
    End Function

    Public Function Word() As Integer
        Position += 2
        Return BitConverter.ToUInt16(datos, Position - 2)
    End Function

    Private Function Take(cuantos As Integer) As Byte()
        Dim parte = datos.Skip(Position).Take(cuantos).ToArray()
        Position += cuantos
        Return parte
    End Function

    Public Function Text(caracteres As Integer) As String
        Return Encoding.Unicode.GetString(Take(caracteres * 2))
    End Function

    ''' <summary>One TYPE_INFO and its value; Nothing for NULL.</summary>
    Public Function Value() As Object
        Dim tipo = [Byte]()
        Select Case tipo
            Case &H26, &H68, &H6D, &H6F ' INTN, BITN, FLTN, DATETIMN
                [Byte]()
                Dim largo = [Byte]()
                If largo = 0 Then Return Nothing
                Dim b = Take(largo)
                Select Case tipo
                    Case &H68 : Return b(0) <> 0
                    Case &H6D : Return If(largo = 8, BitConverter.ToDouble(b, 0), CDbl(BitConverter.ToSingle(b, 0)))
                    Case &H6F
                        If largo = 4 Then Return TokenWriter.Epoch.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                        Return TokenWriter.Epoch.AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3))
                    Case Else
                        Select Case largo
                            Case 1 : Return CLng(b(0))
                            Case 2 : Return CLng(BitConverter.ToInt16(b, 0))
                            Case 4 : Return CLng(BitConverter.ToInt32(b, 0))
                            Case Else : Return BitConverter.ToInt64(b, 0)
                        End Select
                End Select
            Case &H6A, &H6C ' DECIMALN, NUMERICN
                [Byte]()
                [Byte]()
                Dim escala = [Byte]()
                Dim largo = [Byte]()
                If largo = 0 Then Return Nothing
                Dim signo = [Byte]()
                Dim magnitud = New System.Numerics.BigInteger(Take(largo - 1).Concat({CByte(0)}).ToArray())
                Dim numero = CDec(magnitud) / CDec(Math.Pow(10, escala))
                Return If(signo = 0, -numero, numero)
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim maximo = Word()
                Take(5)
                Dim texto As Byte()
                If maximo = &HFFFF Then
                    Dim total = BitConverter.ToUInt64(Take(8), 0)
                    If total = ULong.MaxValue Then Return Nothing
                    Dim partes As New List(Of Byte)
                    Do
                        Dim trozo = BitConverter.ToInt32(Take(4), 0)
                        If trozo = 0 Then Exit Do
                        partes.AddRange(Take(trozo))
                    Loop
                    texto = partes.ToArray()
                Else
                    Dim largo = Word()
                    If largo = &HFFFF Then Return Nothing
                    texto = Take(largo)
                End If
                Return If(tipo = &HE7 OrElse tipo = &HEF, Encoding.Unicode.GetString(texto), Encoding.Latin1.GetString(texto))
            Case &H63 ' NTEXT
                Take(4)
                Take(5)
                Dim largo = BitConverter.ToInt32(Take(4), 0)
                If largo < 0 Then Return Nothing
                Return Encoding.Unicode.GetString(Take(largo))
            Case Else
                ' Any other parameter type, such as uniqueidentifier, varbinary or date, throws
                ' here; TdsSession.Run then closes the connection, while SQL Server accepts those
                ' parameters.
                Throw New NotSupportedException("TDS type " & tipo)
        End Select
    End Function

End Class
