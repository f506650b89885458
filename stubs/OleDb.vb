' スタブ: Jet 4.0 の OLE DB プロバイダー (System.Data.OleDb) の代わり。
' Mono の OleDb は未実装で、Jet は Windows にしかないため、フォームが呼ぶメンバーだけを
' Mono.Data.Sqlite (SQLite) に渡す。data.mdb は SQLite のデータベースとして開く。
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' The real OleDbConnection is IDisposable; this stub implements no interface, so it cannot sit
    ''' in a Using block and Dispose must be called directly.
    ''' </summary>
    Public Class OleDbConnection
        Friend ReadOnly Inner As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim Builder As New Common.DbConnectionStringBuilder
            Builder.ConnectionString = connectionString
            ' Jet と同じく「\」をパスの区切りとして読む
            Dim Path As String = CStr(Builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
            Inner = New SqliteConnection("Data Source=" & Path & ";FailIfMissing=True")
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(Inner.CreateCommand())
        End Function

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub Dispose()
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Inner As SqliteCommand
        Public ReadOnly Parameters As OleDbParameterCollection

        Friend Sub New(ByVal Command As SqliteCommand)
            Inner = Command
            Parameters = New OleDbParameterCollection(Command.Parameters)
        End Sub

        Public Property CommandText() As String
            Get
                Return Inner.CommandText
            End Get
            Set(ByVal value As String)
                Inner.CommandText = value
            End Set
        End Property

        Public Function ExecuteScalar() As Object
            Return Inner.ExecuteScalar()
        End Function
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly Inner As SqliteParameterCollection

        Friend Sub New(ByVal Parameters As SqliteParameterCollection)
            Inner = Parameters
        End Sub

        Public Sub Clear()
            Inner.Clear()
        End Sub

        ' OLE DB のパラメータは位置で結び付くので、名前は付けずに次の「?」に渡す
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            ' The real AddWithValue returns the OleDbParameter it adds; this stub returns nothing.
            Inner.Add(New SqliteParameter With {.Value = value})
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Friend ReadOnly Inner As SqliteDataAdapter

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Inner = New SqliteDataAdapter(selectCommand.Inner)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return Inner.Fill(dataTable)
        End Function

        Public Function Update(ByVal dataTable As DataTable) As Integer
            Return Inner.Update(dataTable)
        End Function

        Public Sub Dispose()
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbCommandBuilder
        Private ReadOnly Inner As SqliteCommandBuilder

        ' 追加・更新・削除のコマンドは Update のときにアダプターの SELECT から作られる
        Public Sub New(ByVal adapter As OleDbDataAdapter)
            Inner = New SqliteCommandBuilder(adapter.Inner)
        End Sub
    End Class

End Namespace
