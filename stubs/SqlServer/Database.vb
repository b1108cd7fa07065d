' Stand-in for SQL Server: runs the SQL that reaches it over TDS on SQLite, with a second attached
' database as Maestro_Seguridad. It rewrites only what SQLite can't take: the "dbo." part of names,
' "int identity(1,1)", and several statements in a batch without ";". Columns declared int, bit,
' decimal or datetime refuse what SQL Server could not convert to them, and so does a comparison of
' such a column with a parameter that holds no number.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

''' <summary>
''' A column declared real is reported as float, so SqlClient reads a Double where SQL Server would
''' send a four-byte real and give a Single.
''' </summary>
Public Class Database

    Public Class Column
        Public Name As String
        Public Kind As String
    End Class

    Public Class Result
        Public Columns As List(Of Column)
        Public Rows As New List(Of Object())
        Public Count As Long
    End Class

    Public Class Outcome
        Public Results As New List(Of Result)
        Public Failure As String
    End Class

    Private ReadOnly conexion As SqliteConnection
    Private Shared ReadOnly Numericas As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        ' Both databases live only in memory, so all data is lost when the process ends and each
        ' start builds it again from the scripts; SQL Server keeps its databases on disk.
        conexion = New SqliteConnection("Data Source=:memory:")
        conexion.Open()
        ' Here isdate gives true for a null and false for any value that is not text, so a null
        ' datetime column passes its CHECK; SQL Server's ISDATE returns 0 for NULL.
        conexion.CreateFunction(Of Object, Boolean)("isdate", Function(v) v Is Nothing OrElse TypeOf v Is String AndAlso Date.TryParse(CStr(v), CultureInfo.InvariantCulture, DateTimeStyles.None, Nothing))
        Using comando = conexion.CreateCommand()
            comando.CommandText = "attach database ':memory:' as Maestro_Seguridad"
            comando.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub RunScript(sql As String)
        Dim resultado = Execute(sql, Nothing)
        If resultado.Failure IsNot Nothing Then Throw New InvalidOperationException(resultado.Failure)
    End Sub

    ''' <summary>Runs each statement of the batch in turn; the first failure ends it.</summary>
    Public Function Execute(sql As String, parametros As Dictionary(Of String, Object)) As Outcome
        Dim resultado As New Outcome()
        SyncLock conexion
            Try
                For Each sentencia In Rewrite(sql)
                    resultado.Results.Add(Run(sentencia, parametros))
                Next
            Catch ex As Exception
                resultado.Failure = ex.Message
            End Try
        End SyncLock
        Return resultado
    End Function

    Private Function Run(sentencia As String, parametros As Dictionary(Of String, Object)) As Result
        Dim resultado As New Result()
        Using comando = conexion.CreateCommand()
            comando.CommandText = sentencia
            If parametros IsNot Nothing Then
                For Each m As Match In Regex.Matches(sentencia, "(\w+)\s*=\s*(@\w+)")
                    Dim valor As Object = Nothing
                    ' The conversion check runs only on the form column = @parameter, and it
                    ' matches by column name alone across all tables. It lets an empty string
                    ' through and always names int in its message. SQL Server instead converts by
                    ' the column's own type wherever the parameter is used, and names that type.
                    If Numericas.Contains(m.Groups(1).Value) AndAlso parametros.TryGetValue(m.Groups(2).Value, valor) AndAlso TypeOf valor Is String AndAlso
                       CStr(valor) <> "" AndAlso Not Double.TryParse(CStr(valor), NumberStyles.Float, CultureInfo.InvariantCulture, Nothing) Then
                        Throw New InvalidOperationException("Conversion failed when converting the nvarchar value '" & CStr(valor) & "' to data type int.")
                    End If
                Next
                For Each parametro In parametros
                    comando.Parameters.AddWithValue(parametro.Key, ToSqlite(parametro.Value))
                Next
            End If
            Using lector = comando.ExecuteReader()
                If lector.FieldCount > 0 Then
                    While lector.Read()
                        Dim valores(lector.FieldCount - 1) As Object
                        lector.GetValues(valores)
                        If resultado.Columns Is Nothing Then resultado.Columns = Columns(lector)
                        resultado.Rows.Add(valores)
                    End While
                    If resultado.Columns Is Nothing Then resultado.Columns = Columns(lector)
                    resultado.Count = resultado.Rows.Count
                Else
                    resultado.Count = lector.RecordsAffected
                End If
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>The SQL Server type of each column, from its declared type (or its value).</summary>
    Private Shared Function Columns(lector As SqliteDataReader) As List(Of Column)
        Dim lista As New List(Of Column)
        For i = 0 To lector.FieldCount - 1
            Dim tipo = lector.GetDataTypeName(i).ToLowerInvariant()
            Dim clase As String
            Select Case tipo
                Case "int", "integer", "smallint", "tinyint" : clase = "int"
                Case "bigint" : clase = "bigint"
                Case "bit" : clase = "bit"
                Case "decimal", "numeric", "money" : clase = "decimal"
                Case "datetime", "date", "smalldatetime", "datetime2" : clase = "datetime"
                Case "real", "float" : clase = "float"
                Case Else : clase = "nvarchar"
            End Select
            lista.Add(New Column With {.Name = lector.GetName(i), .Kind = clase})
        Next
        Return lista
    End Function

    Private Shared Function ToSqlite(valor As Object) As Object
        If valor Is Nothing Then Return DBNull.Value
        If TypeOf valor Is Date Then Return CDate(valor).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
        If TypeOf valor Is Decimal Then Return CDbl(valor)
        Return valor
    End Function

    Public Shared Function ToDate(valor As Object) As Date
        Return Date.Parse(Convert.ToString(valor, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Splits a batch into statements (at ";" and before insert, update or delete at the top
    ''' level), drops comments and "dbo.", outside string literals.
    ''' </summary>
    Public Shared Function Rewrite(sql As String) As List(Of String)
        Dim sentencias As New List(Of String)
        Dim actual As New StringBuilder()
        Dim nivel = 0
        Dim i = 0
        While i < sql.Length
            Dim c = sql(i)
            Dim inicioPalabra = i = 0 OrElse Not (Char.IsLetterOrDigit(sql(i - 1)) OrElse sql(i - 1) = "_"c OrElse sql(i - 1) = "@"c)
            If c = "'"c Then
                Dim fin = i + 1
                While fin < sql.Length
                    If sql(fin) = "'"c Then
                        If fin + 1 < sql.Length AndAlso sql(fin + 1) = "'"c Then fin += 1 Else Exit While
                    End If
                    fin += 1
                End While
                actual.Append(sql, i, Math.Min(fin + 1, sql.Length) - i)
                i = fin + 1
                Continue While
            ElseIf c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                While i < sql.Length AndAlso sql(i) <> vbLf
                    i += 1
                End While
                Continue While
            ElseIf c = ";"c Then
                AddStatement(sentencias, actual)
            ElseIf inicioPalabra AndAlso String.Compare(sql, i, "dbo.", 0, 4, StringComparison.OrdinalIgnoreCase) = 0 Then
                i += 4
                Continue While
            ElseIf inicioPalabra AndAlso nivel = 0 AndAlso actual.ToString().Trim().Length > 0 AndAlso Regex.IsMatch(sql.Substring(i), "^(insert|update|delete)\b", RegexOptions.IgnoreCase) Then
                AddStatement(sentencias, actual)
                actual.Append(c)
            Else
                If c = "("c Then nivel += 1
                If c = ")"c Then nivel -= 1
                actual.Append(c)
            End If
            i += 1
        End While
        AddStatement(sentencias, actual)
        Return sentencias
    End Function

    Private Shared Sub AddStatement(sentencias As List(Of String), actual As StringBuilder)
        Dim sentencia = actual.ToString().Trim()
        actual.Clear()
        If sentencia.Length = 0 Then Return
        If Regex.IsMatch(sentencia, "^create\s+table", RegexOptions.IgnoreCase) Then
            sentencia = Regex.Replace(sentencia, "\bint\s+identity\s*\(\s*1\s*,\s*1\s*\)", "integer", RegexOptions.IgnoreCase)
            sentencia = Regex.Replace(sentencia, "([(,]\s*)(\w+)(\s+(?:int|bit|decimal\s*\(\s*\d+\s*,\s*\d+\s*\)|datetime))(?!\w)", AddressOf Check, RegexOptions.IgnoreCase)
        End If
        sentencias.Add(sentencia)
    End Sub

    ''' <summary>A CHECK that refuses, as SQL Server would, what the column's type can't hold.</summary>
    Private Shared Function Check(m As Match) As String
        Dim nombre = m.Groups(2).Value
        Dim esFecha = m.Groups(3).Value.Trim().ToLowerInvariant() = "datetime"
        If Not esFecha Then Numericas.Add(nombre)
        Dim condicion = If(esFecha, "isdate(" & nombre & ")", "typeof(" & nombre & ") <> 'text'")
        Return m.Value & " check (" & condicion & ")"
    End Function

End Class
