' Stand-in for System.Data.OracleClient: no Oracle server or client can be had here. Every
' statement goes to MariaDB through MySqlConnector, with the session in sql_mode ORACLE (NVL,
' DECODE, ROWNUM, SYSDATE and DUAL run as written). Only what MariaDB lacks is rewritten: Oracle's
' (+) outer joins into LEFT JOINs, and :name parameters into @name. Readers are read whole at once,
' so a connection runs further commands while an earlier reader is still open, as Oracle allows.
Imports System.Text.RegularExpressions
Imports MySqlConnector

Public Class OracleConnection

    ''' <summary>Data Source=host[:port]/database;User Id=…;Password=…</summary>
    Public Property ConnectionString As String
    Friend mcnnMaria As MySqlConnection

    Public ReadOnly Property State As ConnectionState
        Get
            If mcnnMaria Is Nothing Then Return ConnectionState.Closed
            Return mcnnMaria.State
        End Get
    End Property

    Public Sub Open()
        Dim csb As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
        Dim m As Match = Regex.Match(CStr(csb("Data Source")), "^([^:/]+)(?::(\d+))?/(\w+)$")
        csb.Remove("Data Source")
        csb("Server") = m.Groups(1).Value
        If m.Groups(2).Success Then csb("Port") = m.Groups(2).Value
        csb("Database") = m.Groups(3).Value
        mcnnMaria = New MySqlConnection(csb.ConnectionString)
        mcnnMaria.Open()
        Call New MySqlCommand("SET SESSION sql_mode = 'ORACLE'", mcnnMaria).ExecuteNonQuery()
    End Sub

    Public Sub Close()
        If mcnnMaria IsNot Nothing Then mcnnMaria.Close()
    End Sub

End Class

Public Class OracleParameterCollection
    Inherits Dictionary(Of String, Object)

    Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
        Me(parameterName.TrimStart(":"c)) = value
    End Sub

End Class

''' <summary>The rows of one query, read whole when the command ran.</summary>
Public Class OracleDataReader

    Friend ReadOnly mdtbRows As New DataTable

    Public Sub Close()
        mdtbRows.Clear()
    End Sub

End Class

Public Class OracleDataAdapter

    Private ReadOnly mcmdSelect As OracleCommand

    Public Sub New(ByVal selectCommand As OracleCommand)
        mcmdSelect = selectCommand
    End Sub

    Public Function Fill(ByVal dataTable As DataTable) As Integer
        Using adp As New MySqlDataAdapter(mcmdSelect.ToMariaDB())
            Return adp.Fill(dataTable)
        End Using
    End Function

End Class

Public Class OracleCommand
    Inherits ComponentModel.Component

    Public Property CommandText As String
    Public Property Connection As OracleConnection
    Public ReadOnly Property Parameters As New OracleParameterCollection

    Public Sub New()
    End Sub

    Public Sub New(ByVal cmdText As String, ByVal conn As OracleConnection)
        CommandText = cmdText
        Connection = conn
    End Sub

    Public Function ExecuteReader() As OracleDataReader
        ExecuteReader = New OracleDataReader
        Call New OracleDataAdapter(Me).Fill(ExecuteReader.mdtbRows)
    End Function

    Public Function ExecuteNonQuery() As Integer
        Return ToMariaDB().ExecuteNonQuery()
    End Function

    Friend Function ToMariaDB() As MySqlCommand
        Dim strSQL As String = Regex.Replace(CommandText, "('[^']*')|:(\w+)",
            Function(m) If(m.Groups(1).Success, m.Value, "@" & m.Groups(2).Value))
        If strSQL.Contains("(+)") Then strSQL = OuterJoins(strSQL)
        Dim cmd As New MySqlCommand(strSQL, Connection.mcnnMaria)
        For Each p In Parameters
            cmd.Parameters.AddWithValue("@" & p.Key, p.Value)
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' FROM T1 A, T2 B WHERE A.X = B.X(+) AND … becomes FROM T1 A LEFT JOIN T2 B ON A.X = B.X …:
    ''' each table whose columns carry (+) is joined by the conditions that name it that way.
    ''' </summary>
    Private Shared Function OuterJoins(ByVal strSQL As String) As String
        Dim m As Match = Regex.Match(strSQL, "^(.*?\sFROM\s)(.*?)\sWHERE\s(.*?)(\sORDER\s+BY\s.*)?$",
                                     RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        Dim lstWhere As New List(Of String)
        Dim dicOn As New Dictionary(Of String, List(Of String))
        Dim strCond As String = ""
        For Each strPart As String In Regex.Split(m.Groups(3).Value, "\sAND\s", RegexOptions.IgnoreCase)
            strCond = If(strCond = "", strPart, strCond & " AND " & strPart)
            If strCond.Split("("c).Length <> strCond.Split(")"c).Length Then Continue For
            Dim o As Match = Regex.Match(strCond, "(\w+)\.\w+\s*\(\+\)")
            If o.Success Then
                If Not dicOn.ContainsKey(o.Groups(1).Value) Then dicOn(o.Groups(1).Value) = New List(Of String)
                dicOn(o.Groups(1).Value).Add(strCond.Replace("(+)", ""))
            Else
                lstWhere.Add(strCond)
            End If
            strCond = ""
        Next
        Dim lstInner As New List(Of String)
        Dim strOuter As String = ""
        For Each strTable As String In m.Groups(2).Value.Split(","c)
            Dim strAlias As String = strTable.Trim.Split(" "c).Last
            If dicOn.ContainsKey(strAlias) Then
                strOuter &= " LEFT JOIN " & strTable.Trim & " ON " & String.Join(" AND ", dicOn(strAlias))
            Else
                lstInner.Add(strTable.Trim)
            End If
        Next
        Return m.Groups(1).Value & String.Join(" CROSS JOIN ", lstInner) & strOuter &
               " WHERE " & String.Join(" AND ", lstWhere) & m.Groups(4).Value
    End Function

End Class
