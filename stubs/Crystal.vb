' Stand-in for the Crystal Reports runtime (CrystalDecisions.*), a report renderer that can't be had
' here. It lays out no .rpt file: the viewer shows the rows of the report's table as plain text
' lines, read from that table through the database stand-in. Only the members Report_Out calls.
Imports System.Data.OleDb

Namespace CrystalDecisions.Shared
    Public Class ConnectionInfo
        Public Property ServerName As String = ""
    End Class

    Public Class TableLogOnInfo
        Public ReadOnly Property ConnectionInfo As New ConnectionInfo
    End Class
End Namespace

Namespace CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Public Property FileName As String = ""
        Public ReadOnly Property Database As New Database

        ' The layout file is not read: the stand-in shows the table's rows as they are.
        Public Sub Load(filename As String)
            Me.FileName = filename
        End Sub
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class Tables
        Inherits List(Of Table)

        Default Public Overloads ReadOnly Property Item(name As String) As Table
            Get
                Dim T = Find(Function(x) x.Name = name)
                If T Is Nothing Then
                    T = New Table With {.Name = name}
                    Add(T)
                End If
                Return T
            End Get
        End Property
    End Class

    Public Class Table
        Public Property Name As String = ""
        Friend LogOn As New CrystalDecisions.Shared.TableLogOnInfo

        Public Sub ApplyLogOnInfo(info As CrystalDecisions.Shared.TableLogOnInfo)
            LogOn = info
        End Sub

        ' One header line of column names, then one tab-separated line per row.
        Friend Function Lines() As List(Of String)
            Dim Result As New List(Of String)
            Dim Cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & LogOn.ConnectionInfo.ServerName & ";")
            Cn.Open()
            Dim R = New OleDbCommand("SELECT * FROM [" & Name & "]", Cn).ExecuteReader()
            Dim Cells As New List(Of String)
            For I = 0 To R.FieldCount - 1
                Cells.Add(R.GetName(I))
            Next
            Result.Add(String.Join(vbTab, Cells))
            Do While R.Read()
                Cells.Clear()
                For I = 0 To R.FieldCount - 1
                    Dim V = R(I)
                    Cells.Add(If(TypeOf V Is Date, CDate(V).ToString("yyyy/MM/dd"), Trim(CStr(If(IsDBNull(V), "", V)))))
                Next
                Result.Add(String.Join(vbTab, Cells))
            Loop
            R.Close()
            Cn.Close()
            Return Result
        End Function
    End Class
End Namespace

Namespace CrystalDecisions.Windows.Forms
    Public Class CrystalReportViewer
        Inherits Global.System.Windows.Forms.TextBox

        Public Sub New()
            Multiline = True
            Me.ReadOnly = True
            ScrollBars = Global.System.Windows.Forms.ScrollBars.Both
            WordWrap = False
        End Sub

        Public WriteOnly Property ReportSource As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Set(value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
                Dim All As New List(Of String) From {IO.Path.GetFileName(value.FileName.Replace("\", "/"))}
                For Each T In value.Database.Tables
                    All.AddRange(T.Lines())
                Next
                Lines = All.ToArray()
            End Set
        End Property

        Public Sub Zoom(percent As Integer)
            Font = New Global.System.Drawing.Font(Global.System.Drawing.FontFamily.GenericMonospace, 10.0! * percent / 100)
        End Sub
    End Class
End Namespace
