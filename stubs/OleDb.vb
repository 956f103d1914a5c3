' Stand-in for Jet's OLE DB provider (System.Data.OleDb), doing the work on SQLite through
' Mono.Data.Sqlite (see JetSql.vb) and, for "Excel 8.0" connection strings, on NPOI (Excel.vb).
' Only the members the program calls. Nothing here derives from System.Data, so a project that
' does not reference System.Data sees these types alone.
Imports JetStandIn

Namespace System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String = ""
        Friend IsOpen As Boolean

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Friend ReadOnly Property IsExcel As Boolean
            Get
                Return Jet.IsExcel(ConnectionString)
            End Get
        End Property

        Friend ReadOnly Property DataSource As String
            Get
                Return Jet.DataSource(ConnectionString)
            End Get
        End Property

        ' Nothing stays open: each command opens the file for itself. A missing .mdb fails here,
        ' as Jet does; an Excel book need not exist yet (CREATE TABLE makes it).
        Public Sub Open()
            If Not IsExcel AndAlso Not IO.File.Exists(Jet.ResolvePath(DataSource)) Then Throw Jet.MissingFile(DataSource)
            ' Calling Open twice is allowed here and just sets the flag again; the real
            ' OleDbConnection.Open throws InvalidOperationException when the connection is already
            ' open.
            IsOpen = True
        End Sub

        Public Sub Close()
            IsOpen = False
        End Sub
    End Class

    ''' <summary>
    ''' An empty class: unlike the real OleDbTransaction it has no Commit or Rollback, and no
    ''' command here reads its Transaction property.
    ''' </summary>
    Public Class OleDbTransaction
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    ' Jet binds parameters by position; the names are ignored.
    Public Class OleDbParameterCollection
        Friend ReadOnly List As New List(Of OleDbParameter)

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Dim P As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            List.Add(P)
            Return P
        End Function

        Friend Function Values() As List(Of Object)
            Return List.ConvertAll(Function(p) p.Value)
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String = ""
        Public Property CommandTimeout As Integer = 30   ' kept, not passed on
        Public Property Connection As OleDbConnection
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String)
            CommandText = cmdText
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Private Sub CheckOpen()
            If Connection Is Nothing OrElse Not Connection.IsOpen Then
                Throw New InvalidOperationException("ExecuteReader/ExecuteNonQuery requires an open and available Connection.")
            End If
        End Sub

        Public Function ExecuteNonQuery() As Integer
            CheckOpen()
            ' The Excel path does not pass Parameters, so only values written into CommandText
            ' reach the book; the Jet provider would bind them.
            If Connection.IsExcel Then Return ExcelBook.Execute(Connection.DataSource, CommandText)
            Return Jet.RunNonQuery(Connection.DataSource, CommandText, Parameters.Values())
        End Function

        ' The whole result is read here and the file closed at once.
        Public Function ExecuteReader() As OleDbDataReader
            CheckOpen()
            If Connection.IsExcel Then Throw New NotSupportedException("The Excel stand-in only writes (CREATE TABLE, INSERT).")
            Dim names As String() = Nothing
            Dim rows = Jet.RunQuery(Connection.DataSource, CommandText, Parameters.Values(), names)
            Return New OleDbDataReader(names, rows)
        End Function

    End Class

    Public Class OleDbDataReader
        Private ReadOnly names As String()
        Private ReadOnly rows As List(Of Object())
        Private pos As Integer = -1
        Private closed As Boolean

        Friend Sub New(names As String(), rows As List(Of Object()))
            Me.names = names
            Me.rows = rows
        End Sub

        Public Function Read() As Boolean
            If closed Then Throw New InvalidOperationException("Invalid attempt to Read when reader is closed.")
            pos += 1
            Return pos < rows.Count
        End Function

        Public ReadOnly Property FieldCount As Integer
            Get
                Return names.Length
            End Get
        End Property

        Public Function GetName(i As Integer) As String
            Return names(i)
        End Function

        Private Function GetOrdinal(name As String) As Integer
            For i = 0 To names.Length - 1
                If String.Equals(names(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Private Function GetValue(i As Integer) As Object
            If pos < 0 OrElse pos >= rows.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
            Return rows(pos)(i)
        End Function

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Default Public ReadOnly Property Item(i As Integer) As Object
            Get
                Return GetValue(i)
            End Get
        End Property

        Public Sub Close()
            closed = True
        End Sub
    End Class

End Namespace
