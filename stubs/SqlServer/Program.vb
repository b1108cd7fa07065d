' Stand-in for SQL Server: listens on 127.0.0.1 and speaks the part of TDS 7.4 that the site's
' System.Data.SqlClient uses (PRELOGIN, LOGIN7, SQL batches, RPC sp_executesql), and hands the SQL
' to SQLite through Database.vb.
' Usage: SqlServer <port> <script.sql> [<script.sql> ...]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program

    Sub Main(args As String())
        Dim base As New Database()
        For Each script In args.Skip(1)
            base.RunScript(File.ReadAllText(script))
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim client = listener.AcceptTcpClient()
            Dim session As New TdsSession(client, base)
            ' Every connection shares the one Database, whose Execute runs under a lock, so
            ' batches from different connections run one at a time on the same data with no
            ' per-connection isolation, unlike SQL Server.
            Dim hilo As New Thread(AddressOf session.Run) With {.IsBackground = True}
            hilo.Start()
        Loop
    End Sub

End Module

''' <summary>One client connection: reads TDS messages and answers them.</summary>
Public Class TdsSession

    Private Const PacketSize As Integer = 4096
    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private ReadOnly base As Database

    Public Sub New(client As TcpClient, base As Database)
        Me.client = client
        Me.stream = client.GetStream()
        Me.base = base
    End Sub

    Public Sub Run()
        Try
            Do
                Dim tipo As Byte
                Dim payload = ReadMessage(tipo)
                If payload Is Nothing Then Exit Do
                Select Case tipo
                    Case &H12 : Send(PreloginAnswer())
                    Case &H10 : Send(LoginAnswer(payload))
                    Case &H1 : Send(Answer(base.Execute(SqlText(payload, SkipHeaders(payload)), Nothing), False))
                    Case &H3 : Send(RpcAnswer(payload))
                    ' Any other request type is not carried out and gets only a DONE token; this
                    ' includes the transaction-manager requests SqlClient sends for
                    ' BeginTransaction, so no transaction begins.
                    Case Else
                        Dim w As New TokenWriter()
                        w.Done(&HFD, &H20, 0)
                        Send(w)
                End Select
            Loop
        Catch ex As Exception
            If Not TypeOf ex Is IOException Then Console.Error.WriteLine(ex)
        Finally
            client.Close()
        End Try
    End Sub

    Private Function ReadMessage(ByRef tipo As Byte) As Byte()
        Dim mensaje As New MemoryStream()
        Do
            Dim cabecera = ReadExactly(8)
            If cabecera Is Nothing Then Return Nothing
            tipo = cabecera(0)
            Dim largo = (CInt(cabecera(2)) << 8) Or cabecera(3)
            Dim datos = ReadExactly(largo - 8)
            If datos Is Nothing Then Return Nothing
            mensaje.Write(datos, 0, datos.Length)
            If (cabecera(1) And 1) = 1 Then Return mensaje.ToArray()
        Loop
    End Function

    Private Function ReadExactly(cuantos As Integer) As Byte()
        Dim buffer(cuantos - 1) As Byte
        Dim leidos = 0
        While leidos < cuantos
            Dim n = stream.Read(buffer, leidos, cuantos - leidos)
            If n = 0 Then Return Nothing
            leidos += n
        End While
        Return buffer
    End Function

    ''' <summary>Sends a tabular result (type 4), split into packets of PacketSize.</summary>
    Private Sub Send(w As TokenWriter)
        Dim datos = w.ToArray()
        Dim posicion = 0
        Dim paquete As Byte = 1
        Do
            Dim trozo = Math.Min(PacketSize - 8, datos.Length - posicion)
            Dim ultimo = posicion + trozo >= datos.Length
            Dim cabecera As Byte() = {4, CByte(If(ultimo, 1, 0)), CByte((trozo + 8) >> 8), CByte((trozo + 8) And &HFF), 0, 0, paquete, 0}
            stream.Write(cabecera, 0, 8)
            stream.Write(datos, posicion, trozo)
            posicion += trozo
            paquete = CByte((paquete + 1) Mod 256)
            If ultimo Then Exit Do
        Loop
    End Sub

    Private Shared Function PreloginAnswer() As TokenWriter
        ' VERSION, ENCRYPTION (ENCRYPT_NOT_SUP), INSTOPT, THREADID, MARS; offsets are big-endian.
        Dim w As New TokenWriter()
        Dim opciones As Byte()() = {New Byte() {0, 11, 0, 0, 0, 0, 0}, New Byte() {1, 2}, New Byte() {2, 0}, New Byte() {3}, New Byte() {4, 0}}
        Dim offset = opciones.Length * 5 + 1
        For Each opcion In opciones
            Dim largo = opcion.Length - 1
            w.Bytes({opcion(0), CByte(offset >> 8), CByte(offset And &HFF), CByte(largo >> 8), CByte(largo And &HFF)})
            offset += largo
        Next
        w.Bytes({&HFF})
        For Each opcion In opciones
            w.Bytes(opcion.Skip(1).ToArray())
        Next
        Return w
    End Function

    Private Shared Function LoginAnswer(login As Byte()) As TokenWriter
        Dim w As New TokenWriter()
        ' Any user name and password are accepted, and the database named in the login is reported
        ' as current without any check; SQL Server would check both.
        Dim baseDatos = Encoding.Unicode.GetString(login, BitConverter.ToUInt16(login, 68), BitConverter.ToUInt16(login, 70) * 2)
        w.EnvChange(1, baseDatos, "master")
        w.Byte(&HE3) : w.Word(8) : w.Byte(7) : w.Byte(5) : w.Bytes(TokenWriter.Collation) : w.Byte(0)
        Dim programa = Encoding.Unicode.GetBytes("SQL Server")
        w.Byte(&HAD) : w.Word(CUShort(1 + 4 + 1 + programa.Length + 4))
        w.Byte(1) : w.Bytes({&H74, 0, 0, &H4}) : w.Byte(CByte(programa.Length \ 2)) : w.Bytes(programa) : w.Bytes({11, 0, 0, 0})
        w.EnvChange(4, CStr(PacketSize), CStr(PacketSize))
        w.Done(&HFD, 0, 0)
        Return w
    End Function

    ''' <summary>Skips ALL_HEADERS, whose first DWORD is its own total length.</summary>
    Private Shared Function SkipHeaders(datos As Byte()) As Integer
        Return BitConverter.ToInt32(datos, 0)
    End Function

    Private Shared Function SqlText(datos As Byte(), desde As Integer) As String
        Return Encoding.Unicode.GetString(datos, desde, datos.Length - desde)
    End Function

    ''' <summary>RPC sp_executesql: statement, declarations, then the named parameters.</summary>
    Private Function RpcAnswer(datos As Byte()) As TokenWriter
        Dim r As New TdsReader(datos, SkipHeaders(datos))
        Dim largoNombre = r.Word()
        Dim procedimiento = If(largoNombre = &HFFFF, CStr(r.Word()), r.Text(largoNombre))
        r.Word()
        ' Only sp_executesql is run; a call to any other procedure gets an error, whereas SQL
        ' Server would run it.
        If procedimiento <> "10" AndAlso Not procedimiento.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Return Answer(New Database.Outcome With {.Failure = "Procedure not supported: " & procedimiento}, True)
        End If
        Dim sentencia As String = Nothing
        Dim parametros As New Dictionary(Of String, Object)
        Dim indice = 0
        While r.Position < datos.Length
            Dim nombre = r.Text(r.Byte())
            r.Byte()
            Dim valor = r.Value()
            If indice = 0 Then
                sentencia = CStr(valor)
            ElseIf indice > 1 Then
                parametros(nombre) = valor
            End If
            indice += 1
        End While
        Return Answer(base.Execute(sentencia, parametros), True)
    End Function

    ''' <summary>Result sets, row counts and errors, closed by DONE (batch) or DONEPROC (RPC).</summary>
    Private Shared Function Answer(resultado As Database.Outcome, rpc As Boolean) As TokenWriter
        Dim w As New TokenWriter()
        Dim finTipo As Byte = If(rpc, CByte(&HFF), CByte(&HFD))
        For i = 0 To resultado.Results.Count - 1
            Dim conjunto = resultado.Results(i)
            If conjunto.Columns IsNot Nothing Then
                w.ColMetadata(conjunto.Columns)
                For Each fila In conjunto.Rows
                    w.Row(conjunto.Columns, fila)
                Next
            End If
            Dim masQueSigue = i < resultado.Results.Count - 1 OrElse rpc OrElse resultado.Failure IsNot Nothing
            w.Done(finTipo, CUShort(&H10 Or If(masQueSigue, 1, 0)), conjunto.Count)
        Next
        If resultado.Results.Count = 0 AndAlso resultado.Failure Is Nothing AndAlso Not rpc Then w.Done(&HFD, 0, 0)
        If resultado.Failure IsNot Nothing Then
            w.Error(resultado.Failure)
            If Not rpc Then w.Done(&HFD, 2, 0)
        End If
        If rpc Then
            ' The return status is always 0 and output parameters are never sent back.
            w.Byte(&H79) : w.Int(0)
            w.Done(&HFE, CUShort(If(resultado.Failure Is Nothing, 0, 2)), 0)
        End If
        Return w
    End Function

End Class
