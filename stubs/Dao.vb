' Stand-in for DAO (the dao COM library: DBEngine, Database, Recordset), working on the SQLite
' file through JetSql.vb. Only what the program calls: OpenDatabase, OpenRecordset as a table
' existence probe, Execute for DDL, Close.
Imports JetStandIn

Namespace dao

    Public Enum RecordsetTypeEnum
        dbOpenTable = 1
        dbOpenDynamic = 16
        dbOpenDynaset = 2
        dbOpenSnapshot = 4
        dbOpenForwardOnly = 8
    End Enum

    Public Class DBEngine
        ' Throws when the file is missing; the Database holds no open file.
        Public Function OpenDatabase(Name As String, Optional Options As Object = Nothing,
                                     Optional [ReadOnly] As Object = Nothing, Optional Connect As Object = Nothing) As Database
            If Not IO.File.Exists(Jet.ResolvePath(Name)) Then Throw Jet.MissingFile(Name)
            Return New Database(Name)
        End Function
    End Class

    Public Class Database
        Public ReadOnly Property Name As String

        Friend Sub New(path As String)
            Name = path
        End Sub

        ' Throws (with 見つかりません) when the table does not exist.
        Public Function OpenRecordset(Name As String, Optional Type As Object = Nothing,
                                      Optional Options As Object = Nothing, Optional LockEdit As Object = Nothing) As Recordset
            Dim cols As String() = Nothing
            Dim src = If(Name.Trim().StartsWith("SELECT", StringComparison.OrdinalIgnoreCase), Name, "SELECT * FROM [" & Name.Trim("["c, "]"c) & "] WHERE 0 = 1")
            Jet.RunQuery(Me.Name, src, Nothing, cols)
            Return New Recordset(Name, cols)
        End Function

        Public Sub Execute(Query As String, Optional Options As Object = Nothing)
            Jet.RunNonQuery(Name, Query, Nothing)
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class Recordset
        Public ReadOnly Property Name As String
        Public ReadOnly Property Fields As New List(Of Field)

        Friend Sub New(name As String, cols As String())
            Me.Name = name
            For Each c In cols
                Fields.Add(New Field With {.Name = c})
            Next
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class Field
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class TableDef
        Public Property Name As String
    End Class

End Namespace
