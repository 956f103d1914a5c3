' Stand-in for DAO (the dao COM library: DBEngine, Database, Recordset), working on the SQLite
' file through JetSql.vb. Only what the program calls: OpenDatabase, OpenRecordset as a table
' existence probe, Execute for DDL, Close.
Imports JetStandIn

Namespace dao

    Public Enum RecordsetTypeEnum
        dbOpenDynaset = 2
    End Enum

    Public Class DBEngine
        ' Throws when the file is missing; the Database holds no open file.
        Public Function OpenDatabase(Name As String) As Database
            If Not IO.File.Exists(Jet.ResolvePath(Name)) Then Throw Jet.MissingFile(Name)
            Return New Database(Name)
        End Function
    End Class

    Public Class Database
        Private ReadOnly Name As String

        Friend Sub New(path As String)
            Name = path
        End Sub

        ' Throws (with 見つかりません) when the table does not exist.
        Public Function OpenRecordset(Table As String, Type As RecordsetTypeEnum) As Recordset
            Dim cols As String() = Nothing
            Jet.RunQuery(Name, "SELECT * FROM [" & Table.Trim("["c, "]"c) & "] WHERE 0 = 1", Nothing, cols)
            Return New Recordset
        End Function

        Public Sub Execute(Query As String)
            Jet.RunNonQuery(Name, Query, Nothing)
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class Recordset
        Public Sub Close()
        End Sub
    End Class

    ' Declared by the program, never used.
    Public Class Field
    End Class

    Public Class TableDef
    End Class

End Namespace
