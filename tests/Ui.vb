Imports System.Reflection
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
''' <summary>
''' Test helpers: a fresh data folder for each test, and a timer that answers the program's own
''' modal message boxes and dialogs while a handler runs, recording each message's text.
''' </summary>
Module Ui
    Public Messages As New List(Of String)
    ''' <summary>The answer to a message box, from its text; Yes (OK) unless a test says otherwise.</summary>
    Public Answer As Func(Of String, DialogResult)
    ''' <summary>What to do with a modal form that is not a message box (FormKey, a preview).</summary>
    Public OnForm As Action(Of Form)
    Private WithEvents Tick As New Timer With {.Interval = 30}

    ''' <summary>Points G_PATH at a new empty folder and creates both databases there, as Initform does.</summary>
    Public Sub FreshData(Optional Create As Boolean = True)
        G_PATH = IO.Path.Combine(IO.Path.GetTempPath(), "wjtest", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(G_PATH)
        Messages.Clear()
        Answer = Function(m) DialogResult.Yes
        OnForm = Sub(f) f.Close()
        Tick.Start()
        If Create Then Assert.Equal(0, InitApplication())
    End Sub

    Private Sub Tick_Tick(sender As Object, e As EventArgs) Handles Tick.Tick
        For Each F As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If Not F.Modal OrElse Not F.Visible Then Continue For
            Dim T As FieldInfo = F.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If T IsNot Nothing Then
                Dim Text As String = CStr(T.GetValue(F))
                Messages.Add(Text)
                F.DialogResult = Answer(Text)
            ElseIf OnForm IsNot Nothing Then
                OnForm(F)
            End If
        Next
    End Sub

    ''' <summary>Calls a form's private handler (a Click, MouseDown or KeyDown) as the event would.</summary>
    Public Sub Handle(F As Form, Name As String, Optional Args As EventArgs = Nothing)
        Dim M As MethodInfo = F.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        M.Invoke(F, New Object() {F, If(Args, EventArgs.Empty)})
    End Sub

    ''' <summary>A left-button MouseDown, the event some OK buttons save on.</summary>
    Public ReadOnly LeftDown As New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)

    ''' <summary>Rows of a query on the main database through the program's own connection string.</summary>
    Public Function Rows(Sql As String, Optional Temp As Boolean = False) As List(Of Dictionary(Of String, Object))
        Dim DA As FormSrv.MDBDB_F
        FormSrv.Access_JetSET(DA)
        Dim Result As New List(Of Dictionary(Of String, Object))
        Dim Cn As New System.Data.OleDb.OleDbConnection(If(Temp, DA.MDB_WKDBConection, DA.MDB_DBConection))
        Cn.Open()
        Dim R = New System.Data.OleDb.OleDbCommand(Sql, Cn).ExecuteReader()
        Do While R.Read()
            Dim Row As New Dictionary(Of String, Object)
            For I = 0 To R.FieldCount - 1
                Row(R.GetName(I)) = R(I)
            Next
            Result.Add(Row)
        Loop
        R.Close()
        Cn.Close()
        Return Result
    End Function
End Module
