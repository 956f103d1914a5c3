' Stand-in for ADOX (ADO Extensions, the COM class ADOX.Catalog) as far as the program uses it:
' CreateObject("ADOX.Catalog").Create(<Jet connection string>) makes the empty database file,
' here an empty SQLite file under the .mdb name.
Imports JetStandIn

Namespace ADOX

    <System.Runtime.InteropServices.ComVisible(True)>
    <System.Runtime.InteropServices.ProgId("ADOX.Catalog")>
    Public Class Catalog
        Public Function Create(ConnectString As String) As Object
            Dim given = Jet.DataSource(ConnectString)
            Dim p = Jet.ResolvePath(given)
            If IO.File.Exists(p) Then Throw New Exception("Database '" & given & "' already exists.")
            Try
                Jet.OpenFile(p).Close()
            Catch ex As Exception
                Throw New Exception("Cannot create database '" & given & "': " & ex.Message, ex)
            End Try
            Return Nothing
        End Function
    End Class

End Namespace
