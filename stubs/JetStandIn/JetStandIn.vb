' Stand-in for the Access (Jet) database engine, which cannot be had here: an ADO.NET provider that
' keeps the data in an SQLite file through Mono.Data.Sqlite and takes the Jet SQL the program sends.
' Date/Time values are held as Jet holds them, a day count whose fraction is the time of day.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>The factory that App.config registers under DbProviderFactories.</summary>
Public NotInheritable Class JetFactory
    Inherits DbProviderFactory
    Public Shared ReadOnly Instance As New JetFactory()

    Public Overrides Function CreateConnection() As DbConnection
        Return New JetConnection()
    End Function

    Public Overrides Function CreateCommand() As DbCommand
        Return New JetCommand()
    End Function

    Public Overrides Function CreateParameter() As DbParameter
        Return New SqliteParameter()
    End Function

    Public Overrides Function CreateDataAdapter() As DbDataAdapter
        Return New JetDataAdapter()
    End Function
End Class

Public NotInheritable Class JetDataAdapter
    Inherits DbDataAdapter
End Class

''' <summary>
''' A connection to the SQLite file named by "Data Source". A missing file is created from Schema.sql
''' beside the program: CREATE TABLE statements run as they are, and CREATE VIEW name AS … is kept as a
''' saved query in MSysQueries.
''' </summary>
Public NotInheritable Class JetConnection
    Inherits DbConnection
    Friend ReadOnly Inner As New SqliteConnection()

    Shared Sub New()
        SqliteFunction.RegisterFunction(GetType(JetFormat))
    End Sub

    Public Overrides Property ConnectionString As String
        Get
            Return Inner.ConnectionString
        End Get
        Set(value As String)
            Inner.ConnectionString = value
        End Set
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return Inner.Database
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return Regex.Match(ConnectionString, "Data Source\s*=\s*([^;]+)", RegexOptions.IgnoreCase).Groups(1).Value.Trim()
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            Return Inner.ServerVersion
        End Get
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return Inner.State
        End Get
    End Property

    Public Overrides Sub ChangeDatabase(databaseName As String)
        Inner.ChangeDatabase(databaseName)
    End Sub

    Public Overrides Sub Close()
        Inner.Close()
    End Sub

    Public Overrides Sub Open()
        Dim create As Boolean = Not File.Exists(DataSource)
        Inner.Open()
        If create Then
            Dim schema As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Schema.sql"))
            Using cmd As New JetCommand() With {.Connection = Me}
                cmd.CommandText = "CREATE TABLE MSysQueries (Name TEXT PRIMARY KEY, SQL TEXT)"
                cmd.ExecuteNonQuery()
                For Each statement As String In Regex.Split(schema, ";\s*(?:\r?\n|$)")
                    cmd.CommandText = statement
                    If statement.Trim() <> "" Then cmd.ExecuteNonQuery()
                Next
            End Using
        End If
    End Sub

    Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
        Return Inner.BeginTransaction(isolationLevel)
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New JetCommand() With {.Connection = Me}
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then Inner.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class

''' <summary>
''' A command whose Jet SQL is rewritten for SQLite before it runs: [SELECT …]. AS name derived tables,
''' 'h:mm:ss' text as a day fraction, Date/Time and TimeSpan parameters as day counts, saved queries
''' (TRANSFORM … PIVOT among them) made into temporary tables of the same name.
''' </summary>
Public NotInheritable Class JetCommand
    Inherits DbCommand
    Private ReadOnly Inner As New SqliteCommand()
    Private m_Connection As JetConnection

    Public Overrides Property CommandText As String
    Public Overrides Property CommandTimeout As Integer
    Public Overrides Property CommandType As CommandType = CommandType.Text
    Public Overrides Property DesignTimeVisible As Boolean
    Public Overrides Property UpdatedRowSource As UpdateRowSource

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return m_Connection
        End Get
        Set(value As DbConnection)
            m_Connection = DirectCast(value, JetConnection)
            Inner.Connection = m_Connection.Inner
        End Set
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return Inner.Parameters
        End Get
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return Inner.Transaction
        End Get
        Set(value As DbTransaction)
            Inner.Transaction = DirectCast(value, SqliteTransaction)
        End Set
    End Property

    Public Overrides Sub Cancel()
        Inner.Cancel()
    End Sub

    Public Overrides Sub Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return New SqliteParameter()
    End Function

    Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
        Rewrite(CommandText)
        Return Inner.ExecuteReader(behavior)
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Rewrite(CommandText)
        Return Inner.ExecuteNonQuery()
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Rewrite(CommandText)
        Return Inner.ExecuteScalar()
    End Function

    Private Sub Rewrite(sql As String)
        For Each prm As SqliteParameter In Inner.Parameters
            If TypeOf prm.Value Is DateTime Then prm.DbType = DbType.Double : prm.Value = DayCount(CDate(prm.Value))
            If TypeOf prm.Value Is TimeSpan Then prm.DbType = DbType.Double : prm.Value = DirectCast(prm.Value, TimeSpan).TotalDays
        Next
        Dim view As Match = Regex.Match(sql, "^\s*CREATE\s+VIEW\s+(\S+)\s+AS\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If view.Success Then
            Inner.Parameters.Clear()
            Inner.Parameters.Add(New SqliteParameter() With {.Value = view.Groups(1).Value})
            Inner.Parameters.Add(New SqliteParameter() With {.Value = view.Groups(2).Value})
            Inner.CommandText = "INSERT INTO MSysQueries (Name, SQL) VALUES (?, ?)"
            Return
        End If
        Inner.CommandText = Translate(sql)
        If sql.StartsWith("CREATE TABLE MSysQueries") Then Return
        Dim saved As New List(Of String())
        Using find As New SqliteCommand("SELECT Name, SQL FROM MSysQueries", m_Connection.Inner)
            Using reader As SqliteDataReader = find.ExecuteReader()
                While reader.Read()
                    If Regex.IsMatch(sql, "(^|[\s,(\[])" & Regex.Escape(reader.GetString(0)) & "($|[\s;,)\]])") Then
                        saved.Add(New String() {reader.GetString(0), reader.GetString(1)})
                    End If
                End While
            End Using
        End Using
        For Each query As String() In saved
            Using make As New SqliteCommand("DROP TABLE IF EXISTS temp.[" & query(0) & "]; CREATE TEMP TABLE [" & query(0) & "] AS " & Pivot(Translate(query(1))), m_Connection.Inner)
                make.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>Jet SQL to SQLite: [SELECT …]. AS derived tables and 'h:mm:ss' time text.</summary>
    Private Shared Function Translate(sql As String) As String
        sql = Regex.Replace(sql, "\[(SELECT\s[^\]]*)\]\.", "($1)", RegexOptions.IgnoreCase)
        Return Regex.Replace(sql, "'(\d{1,2}):(\d{2}):(\d{2})'",
            Function(m) (New TimeSpan(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value), CInt(m.Groups(3).Value)).TotalDays).ToString("R", CultureInfo.InvariantCulture))
    End Function

    ''' <summary>A date as Jet's day count from 1899-12-30; a time with no date (day 1 of year 1) is the fraction alone.</summary>
    Friend Shared Function DayCount(value As DateTime) As Double
        If value.Date = DateTime.MinValue Then Return value.TimeOfDay.TotalDays
        Return value.ToOADate()
    End Function

    ''' <summary>
    ''' TRANSFORM agg(value) SELECT … FROM … GROUP BY … [ORDER BY …] PIVOT expr: one column per value of
    ''' expr, in ascending order, named by that value. Other SQL is returned as it is.
    ''' </summary>
    Private Function Pivot(sql As String) As String
        Dim m As Match = Regex.Match(sql, "^\s*TRANSFORM\s+(\w+)\((.+?)\)\s+SELECT\s+(.+?)\s+FROM\s+(.+)\s+GROUP\s+BY\s+(.+?)\s+PIVOT\s+(.+?)\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not m.Success Then Return sql
        Dim aggregate As String = m.Groups(1).Value
        If aggregate.Equals("First", StringComparison.OrdinalIgnoreCase) OrElse aggregate.Equals("Last", StringComparison.OrdinalIgnoreCase) Then aggregate = "MAX"
        Dim expr As String = m.Groups(6).Value
        Dim columns As String = ""
        Using heads As New SqliteCommand("SELECT DISTINCT " & expr & " FROM " & m.Groups(4).Value & " ORDER BY 1", m_Connection.Inner)
            Using reader As SqliteDataReader = heads.ExecuteReader()
                While reader.Read()
                    If reader.IsDBNull(0) Then Continue While
                    Dim head As String = Convert.ToString(reader.GetValue(0), CultureInfo.InvariantCulture)
                    Dim literal As String = If(TypeOf reader.GetValue(0) Is String, "'" & head.Replace("'", "''") & "'", head)
                    columns &= ", " & aggregate & "(CASE WHEN " & expr & " = " & literal & " THEN " & m.Groups(2).Value & " END) AS [" & head & "]"
                End While
            End Using
        End Using
        Return "SELECT " & m.Groups(3).Value & columns & " FROM " & m.Groups(4).Value & " GROUP BY " & m.Groups(5).Value
    End Function
End Class

''' <summary>Jet's Format(value, 'h:mm:ss') and Format(value, 'hh時mm分ss秒') for a Date/Time, to the nearest second.</summary>
<SqliteFunction(Name:="Format", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public NotInheritable Class JetFormat
    Inherits SqliteFunction

    Public Overrides Function Invoke(args() As Object) As Object
        If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
        Dim days As Double
        If TypeOf args(0) Is String Then
            days = TimeSpan.Parse(CStr(args(0)), CultureInfo.InvariantCulture).TotalDays
        Else
            days = Convert.ToDouble(args(0), CultureInfo.InvariantCulture)
        End If
        Dim seconds As Long = CLng(Math.Round(Math.Abs(days) * 86400)) Mod 86400
        Dim parts As New Dictionary(Of String, String) From {
            {"hh", (seconds \ 3600).ToString("00")}, {"h", (seconds \ 3600).ToString()},
            {"mm", (seconds \ 60 Mod 60).ToString("00")}, {"nn", (seconds \ 60 Mod 60).ToString("00")},
            {"ss", (seconds Mod 60).ToString("00")}}
        Return Regex.Replace(CStr(args(1)), "hh|h|mm|nn|ss", Function(m) parts(m.Value))
    End Function
End Class
