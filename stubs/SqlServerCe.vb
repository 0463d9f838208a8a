' Stand-in for System.Data.SqlServerCe (SQL Server Compact has no Linux build): hands on to
' SQLite through Mono.Data.Sqlite, translating only what the program's queries need.
Imports System.Data.Common
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    ''' <summary>A connection to the database file named by "Data Source=...".</summary>
    Public Class SqlCeConnection
        Friend ReadOnly Inner As New SqliteConnection()

        ''' <summary>Only the Data Source of the SQL Server Compact style string is handed on.</summary>
        Public Sub New(ByVal connectionString As String)
            Dim builder As New DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            Dim source As Object = Nothing
            If Not builder.TryGetValue("Data Source", source) Then source = ""
            ' Keys other than Data Source, such as a password, are dropped and backslashes become
            ' slashes; SQL Server Compact's SqlCeConnection uses the whole connection string.
            Inner.ConnectionString = "Data Source=" & CStr(source).Replace("\", "/") & ";Version=3"
        End Sub

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    ''' <summary>A command whose text is translated from SQL Server to SQLite when it runs.</summary>
    Public Class SqlCeCommand
        Implements IDisposable

        Friend ReadOnly Inner As New SqliteCommand()

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Property CommandText() As String = ""
        Public Property Connection() As SqlCeConnection

        Public Property CommandType() As CommandType
            Get
                Return Inner.CommandType
            End Get
            Set(ByVal value As CommandType)
                Inner.CommandType = value
            End Set
        End Property

        Public ReadOnly Property Parameters() As SqliteParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Prepare()
            Return Inner.ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub

        ''' <summary>Hands the translated text, the connection and sortable dates to SQLite.</summary>
        Friend Sub Prepare()
            ' SQL Server Compact runs the command text as written and binds DateTime parameters as
            ' dates; this stub rewrites the text for SQLite and hands each DateTime over as
            ' yyyy-MM-dd HH:mm:ss text.
            Inner.CommandText = Translate(CommandText)
            Inner.Connection = If(Connection Is Nothing, Nothing, Connection.Inner)
            For Each p As SqliteParameter In Inner.Parameters
                If TypeOf p.Value Is DateTime Then
                    Dim text As String = CDate(p.Value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                    p.DbType = DbType.String
                    p.Value = text
                End If
            Next
        End Sub

        Private Shared ReadOnly ConvertStart As New Regex("\Gconvert\s*\(\s*nvarchar\s*(\(\s*\d+\s*\))?\s*,", RegexOptions.IgnoreCase)

        ''' <summary>Outside '...' literals: + becomes || and Convert(nvarchar,X) becomes CAST(X AS TEXT).</summary>
        Friend Shared Function Translate(ByVal sql As String) As String
            If sql Is Nothing Then Return ""
            Dim sb As New StringBuilder()
            Dim inQuote As Boolean = False
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                If c = "'"c Then
                    inQuote = Not inQuote
                    sb.Append(c)
                ElseIf inQuote Then
                    sb.Append(c)
                ElseIf c = "+"c Then
                    sb.Append("||")
                Else
                    Dim m As Match = ConvertStart.Match(sql, i)
                    Dim close As Integer = -1
                    If m.Success AndAlso (i = 0 OrElse Not (Char.IsLetterOrDigit(sql(i - 1)) OrElse sql(i - 1) = "_"c)) Then
                        close = MatchingParen(sql, i + m.Length)
                    End If
                    If close < 0 Then
                        sb.Append(c)
                    Else
                        Dim inner As String = sql.Substring(i + m.Length, close - i - m.Length)
                        sb.Append("CAST(").Append(Translate(inner).Trim()).Append(" AS TEXT)")
                        i = close
                    End If
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function

        ''' <summary>The index of the ")" closing a "(" just before start, or -1.</summary>
        Private Shared Function MatchingParen(ByVal sql As String, ByVal start As Integer) As Integer
            Dim depth As Integer = 1
            Dim inQuote As Boolean = False
            For j As Integer = start To sql.Length - 1
                Dim c As Char = sql(j)
                If c = "'"c Then
                    inQuote = Not inQuote
                ElseIf Not inQuote Then
                    If c = "("c Then depth += 1
                    If c = ")"c Then
                        depth -= 1
                        If depth = 0 Then Return j
                    End If
                End If
            Next
            Return -1
        End Function
    End Class

    ''' <summary>Fills DataSets from a SqlCeCommand.</summary>
    Public Class SqlCeDataAdapter
        Private ReadOnly SelectCommand As SqlCeCommand

        Public Sub New(ByVal selectCommand As SqlCeCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            SelectCommand.Prepare()
            Return New SqliteDataAdapter(SelectCommand.Inner).Fill(dataSet, srcTable)
        End Function
    End Class

End Namespace
