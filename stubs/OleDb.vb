' Stand-in for the OleDb provider: the database is the DataSet XML file that Data Source names,
' and ExecuteReader runs SELECT [TOP n] * FROM table.
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private ReadOnly connectionString As String
        Friend ReadOnly Database As New DataSet()

        Public Sub New(ByVal connectionString As String)
            Me.connectionString = connectionString
        End Sub

        ''' <summary>
        ''' A second Open throws in the real provider; here it reads the file again into the same
        ''' DataSet.
        ''' </summary>
        Public Sub Open()
            Dim source As String = Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Database.ReadXml(source.Replace("|DataDirectory|", AppDomain.CurrentDomain.GetData("DataDirectory") & "/"))
        End Sub

        Public Sub Close()
            Database.Clear()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly commandText As String
        Private ReadOnly connection As OleDbConnection

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.commandText = commandText
            Me.connection = connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Dim query As Match = Regex.Match(commandText, "^\s*SELECT\s+(TOP\s+(\d+)\s+)?\*\s+FROM\s+(\w+)\s*$", RegexOptions.IgnoreCase)
            Dim table As DataTable = connection.Database.Tables(query.Groups(3).Value)
            ' The real provider passes any SQL text on; this stub rejects every other statement.
            If Not query.Success OrElse table Is Nothing Then Throw New InvalidOperationException("Cannot run: " & commandText)
            Return New OleDbDataReader(table.CreateDataReader(), If(query.Groups(2).Success, CInt(query.Groups(2).Value), Integer.MaxValue))
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly rows As DataTableReader
        Private remaining As Integer

        Friend Sub New(ByVal rows As DataTableReader, ByVal top As Integer)
            Me.rows = rows
            remaining = top
        End Sub

        Public Function Read() As Boolean
            remaining -= 1
            Return remaining >= 0 AndAlso rows.Read()
        End Function

        Public Sub Close()
            rows.Close()
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return rows(name)
            End Get
        End Property
    End Class

End Namespace
