' Stand-in for System.Data.OleDb with the SQLOLEDB provider (Microsoft SQL Server), which Mono
' does not implement and which can't be had here. It holds only the members the program calls and
' hands the work on to PostgreSQL through Npgsql; stubs/db/start.sh makes the database, whose
' schema (stubs/db/schema.sql) gives the SQL Server behaviour that a setting or a function can give.
' Here only what PostgreSQL can't be set up to accept is rewritten, never inside a string literal.
Imports System.Globalization
Imports System.Text
Imports Npgsql
Imports NpgsqlTypes

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Connection As NpgsqlConnection

        ''' <summary>
        ''' Data Source is host or host,port; with Integrated Security=SSPI the user of the operating
        ''' system signs in without a password.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Dim oOleDb As New Common.DbConnectionStringBuilder With {.ConnectionString = connectionString}
            Dim oPg As New NpgsqlConnectionStringBuilder
            Dim sSource() As String = Split(Setting(oOleDb, "Data Source"), ",")

            oPg.Host = Trim(sSource(0))
            If sSource.Length > 1 Then oPg.Port = CInt(sSource(1))
            oPg.Database = Setting(oOleDb, "Initial Catalog")
            If LCase(Setting(oOleDb, "Integrated Security")) = "sspi" Then
                oPg.Username = Environment.UserName
            Else
                oPg.Username = Setting(oOleDb, "User ID")
                oPg.Password = Setting(oOleDb, "Password")
            End If
            Connection = New NpgsqlConnection(oPg.ConnectionString)
        End Sub

        Private Shared Function Setting(ByVal oBuilder As Common.DbConnectionStringBuilder, ByVal sKey As String) As String
            Dim oValue As Object = Nothing
            If oBuilder.TryGetValue(sKey, oValue) Then Return CStr(oValue)
            Return ""
        End Function

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>
        ''' Parameters are bound to the ? markers by position; the name plays no part.
        ''' </summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly oConnection As OleDbConnection
        Public Property CommandText As String
        Public Property CommandType As CommandType = CommandType.Text
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            oConnection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using cmd = Translate()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd = Translate()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' The rows are read at once, so that several readers may stay open on the one connection
        ''' as they may under SQL Server.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            Using cmd = Translate(), dr = cmd.ExecuteReader()
                Return New OleDbDataReader(dr)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ''' <summary>
        ''' Outside string literals: ? becomes $1, $2...; @@Identity becomes lastval(); the empty
        ''' schema part of a name such as .ax_prat_rif.pr_id_pratica is dropped; LIKE before a
        ''' pattern with [ ] classes becomes SIMILAR TO. Values go as untyped text, so that the
        ''' database converts them to the column's type as SQL Server does, dates in dd/mm/yyyy too.
        ''' </summary>
        Private Function Translate() As NpgsqlCommand
            Dim sSql As String = If(CommandText, "")
            Dim oText As New StringBuilder
            Dim cmd As New NpgsqlCommand With {.Connection = oConnection.Connection}
            Dim nMarkers As Integer = 0
            Dim i As Integer = 0
            Dim nEnd As Integer

            Do While i < sSql.Length
                Dim ch As Char = sSql(i)
                If ch = "'"c Then
                    nEnd = LiteralEnd(sSql, i)
                    oText.Append(sSql, i, nEnd - i)
                    i = nEnd
                    Continue Do
                ElseIf ch = "?"c Then
                    nMarkers += 1
                    oText.Append("$" & nMarkers)
                ElseIf String.Compare(sSql, i, "@@Identity", 0, 10, StringComparison.OrdinalIgnoreCase) = 0 Then
                    oText.Append("lastval()")
                    i += 10
                    Continue Do
                ElseIf ch = "."c AndAlso (i = 0 OrElse Not IsNamePart(sSql(i - 1))) AndAlso i + 1 < sSql.Length AndAlso Char.IsLetter(sSql(i + 1)) Then
                    ' drops the dot of an empty schema part
                ElseIf IsLikeBeforeClasses(sSql, i) Then
                    oText.Append("SIMILAR TO")
                    i += 4
                    Continue Do
                ElseIf IsNamePart(ch) Then
                    nEnd = i
                    Do While nEnd < sSql.Length AndAlso IsNamePart(sSql(nEnd))
                        nEnd += 1
                    Loop
                    oText.Append(sSql, i, nEnd - i)
                    i = nEnd
                    Continue Do
                Else
                    oText.Append(ch)
                End If
                i += 1
            Loop

            cmd.CommandText = oText.ToString()
            For i = 0 To nMarkers - 1
                cmd.Parameters.Add(New NpgsqlParameter With {.NpgsqlDbType = NpgsqlDbType.Unknown, .Value = AsText(Parameters.Values(i))})
            Next
            Return cmd
        End Function

        Private Shared Function IsNamePart(ByVal ch As Char) As Boolean
            Return Char.IsLetterOrDigit(ch) OrElse ch = "_"c
        End Function

        ''' <summary>
        ''' The index just past the literal that starts at nStart, '' standing for one quote.
        ''' </summary>
        Private Shared Function LiteralEnd(ByVal sSql As String, ByVal nStart As Integer) As Integer
            Dim i As Integer = nStart + 1
            Do While i < sSql.Length
                If sSql(i) = "'"c Then
                    If i + 1 < sSql.Length AndAlso sSql(i + 1) = "'"c Then
                        i += 2
                        Continue Do
                    End If
                    Return i + 1
                End If
                i += 1
            Loop
            Return sSql.Length
        End Function

        Private Shared Function IsLikeBeforeClasses(ByVal sSql As String, ByVal i As Integer) As Boolean
            If String.Compare(sSql, i, "LIKE", 0, 4, StringComparison.OrdinalIgnoreCase) <> 0 Then Return False
            If (i > 0 AndAlso IsNamePart(sSql(i - 1))) OrElse (i + 4 < sSql.Length AndAlso IsNamePart(sSql(i + 4))) Then Return False
            Dim nStart As Integer = i + 4
            Do While nStart < sSql.Length AndAlso Char.IsWhiteSpace(sSql(nStart))
                nStart += 1
            Loop
            If nStart >= sSql.Length OrElse sSql(nStart) <> "'"c Then Return False
            Return sSql.Substring(nStart, LiteralEnd(sSql, nStart) - nStart).Contains("[")
        End Function

        Private Shared Function AsText(ByVal oValue As Object) As Object
            If oValue Is Nothing OrElse TypeOf oValue Is DBNull Then Return DBNull.Value
            If TypeOf oValue Is Boolean Then Return If(CBool(oValue), "1", "0")
            If TypeOf oValue Is Date Then Return CDate(oValue).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
            Return Convert.ToString(oValue, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly sNames As New List(Of String)
        Private ReadOnly oRows As New List(Of Object())
        Private nRow As Integer = -1

        Friend Sub New(ByVal dr As NpgsqlDataReader)
            Dim i As Integer
            For i = 0 To dr.FieldCount - 1
                sNames.Add(dr.GetName(i))
            Next
            Do While dr.Read()
                Dim oValues(dr.FieldCount - 1) As Object
                dr.GetValues(oValues)
                oRows.Add(oValues)
            Loop
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return oRows.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            nRow += 1
            Return nRow < oRows.Count
        End Function

        ''' <summary>
        ''' The first column of that name, in any case; NULL is DBNull.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim nIndex As Integer = sNames.FindIndex(Function(s) String.Equals(s, name, StringComparison.OrdinalIgnoreCase))
                If nIndex < 0 Then Throw New IndexOutOfRangeException(name)
                Return oRows(nRow)(nIndex)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return oRows(nRow)(ordinal)
            End Get
        End Property

        Public Sub Close()
        End Sub
    End Class
End Namespace
