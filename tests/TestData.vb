Imports Mono.Data.Sqlite

' The forms share the module's settings and one message loop, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A data file of the test's own, made from the shipped data.sql, that MDB_FILE points at.
''' </summary>
Friend Class TestData
    Implements IDisposable

    Friend ReadOnly File As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")

    Friend Sub New()
        Using Cn As New SqliteConnection("Data Source=" & File)
            Cn.Open()
            Using Cmd As SqliteCommand = Cn.CreateCommand()
                Cmd.CommandText = IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.sql"))
                Cmd.ExecuteNonQuery()
            End Using
        End Using
        MDB_FILE = File
    End Sub

    Friend Sub AddEvent(ByVal Nen As Integer, ByVal Area As Integer, ByVal Junle As Integer, ByVal Thing As String, Optional ByVal Bikou As String = Nothing)
        Query("INSERT INTO 歴史 (年数, 年数備考, 地域, ジャンル, 出来事) VALUES (?, ?, ?, ?, ?)", Nen, If(Bikou, CObj(DBNull.Value)), Area, Junle, Thing)
    End Sub

    ''' <summary>Runs SQL on the file with positional values and returns the first value it selects.</summary>
    Friend Function Query(ByVal SQL As String, ByVal ParamArray Values() As Object) As Object
        Using Cn As New SqliteConnection("Data Source=" & File)
            Cn.Open()
            Using Cmd As SqliteCommand = Cn.CreateCommand()
                Cmd.CommandText = SQL
                For Each Value As Object In Values
                    Cmd.Parameters.Add(New SqliteParameter With {.Value = Value})
                Next
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.File.Delete(File)
    End Sub

    ''' <summary>
    ''' Runs Click, which shows a modal dialog, and on a timer hands each open form but Owner to
    ''' Handle until Handle returns True for it; that form is then closed. An exception in the
    ''' dialog's message loop, or a dialog still open after a minute, fails the test.
    ''' </summary>
    Friend Shared Sub WhileModal(ByVal Owner As Form, ByVal Click As Action, ByVal Handle As Func(Of Form, Boolean))
        Dim Failure As Exception = Nothing
        Dim Deadline As Date = Now.AddMinutes(1)
        Dim OnError As Threading.ThreadExceptionEventHandler = Sub(sender, e) Failure = e.Exception
        Dim Tick As New Timer With {.Interval = 100}
        AddHandler Tick.Tick,
            Sub()
                For Each Dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot Owner).ToList()
                    If Failure Is Nothing AndAlso Now > Deadline Then Failure = New TimeoutException(Dialog.Text & " did not finish")
                    Try
                        If Failure IsNot Nothing OrElse Handle(Dialog) Then Dialog.Close()
                    Catch ex As Exception
                        Failure = ex
                        Dialog.Close()
                    End Try
                Next
            End Sub
        AddHandler Application.ThreadException, OnError
        Tick.Start()
        Try
            Click()
        Finally
            Tick.Dispose()
            RemoveHandler Application.ThreadException, OnError
        End Try
        If Failure IsNot Nothing Then Throw New Exception("The dialog failed", Failure)
    End Sub

    ''' <summary>The text of a box that MsgBox shows: Mono's message box form keeps it in msgbox_text.</summary>
    Friend Shared Function MessageText(ByVal Dialog As Form) As String
        Return CStr(Dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dialog))
    End Function
End Class
