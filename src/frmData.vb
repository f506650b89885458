''' <summary>
''' Edits the 歴史 table of an Access database in a grid, showing its 地域 and ジャンル ID columns as
''' drop-downs with names from the 地域 and ジャンル tables. On load, one data adapter fills all three
''' tables. The grid's table keeps its pending changes in memory until OK writes them through that
''' same adapter and closes the form; the cancel button closes without writing. Rows need 年数, 地域,
''' ジャンル and 出来事 before focus can leave them. The filter buttons narrow or reset the table's default
''' view by one area or genre ID.
''' </summary>
Public Class frmData

#Region "定数"
    ''' <summary>
    ''' エラーメッセージのタイトル
    ''' </summary>
    ''' <remarks></remarks>
    Private Const ErrMes_Title As String = "キャンセルしたいときは「Esc」キー"
#End Region

    ''' <summary>
    ''' DataGridViewに連結したDataTable更新用
    ''' </summary>
    ''' <remarks></remarks>
    Private Adapter As System.Data.OleDb.OleDbDataAdapter

#Region "基本処理"
    ''' <summary>
    ''' Form起動時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-----「データベースに接続」-------------------------
        Dim Connection As New _
        System.Data.OleDb.OleDbConnection( _
        "Provider=Microsoft.Jet.OLEDB.4.0;" & _
        "Data Source=" & MDB_FILE)

        '-----「DataGridView」--------------------------------------------
        'Columnの連結型の情報
        Dim cmbColumn1 As New DataGridViewComboBoxColumn()
        Dim cmbColumn2 As New DataGridViewComboBoxColumn()

        '-----「データベースに発行」--------------------------------------
        'DBコネクションからコマンドを取得して発行
        Dim Cmd As System.Data.OleDb.OleDbCommand = Connection.CreateCommand()
        'Adapter作成
        Adapter = New System.Data.OleDb.OleDbDataAdapter(Cmd)
        ' The builder derives insert, update and delete commands from the select text Cmd holds
        ' when Update runs.
        Dim CB As New System.Data.OleDb.OleDbCommandBuilder(Adapter)

        '-----「DataTable生成」-------------------------
        '地域
        Dim Area As New DataTable
        'ジャンル
        Dim Junle As New DataTable
        '歴史
        Dim History As New DataTable

        '-----「SQL実行」-------------------------
        '地域
        Cmd.CommandText = "SELECT * FROM 地域"
        ' Fill opens and closes the connection itself, so it is never opened explicitly; each Fill
        ' reuses Cmd with new text.
        Adapter.Fill(Area)
        'ジャンル
        Cmd.CommandText = "SELECT * FROM ジャンル"
        Adapter.Fill(Junle)
        '歴史
        Cmd.CommandText = "SELECT * FROM 歴史 ORDER BY 年数,地域,ジャンル"
        ' This must stay the last text set on Cmd, or the commands built for Update in btnOK_Click
        ' would target another table instead of 歴史.
        Adapter.Fill(History)

        '-----「DataGridView設定」-------------------------
        dgvData.DataSource = History
        'IDは不要なので表示しない
        dgvData.Columns(0).Visible = False
        ' The combo column binds to the same ID field and shows the matching name, e.g. a 地域 value
        ' of 2 shows the 地域 text of the row whose ID is 2.
        cmbColumn1.DataPropertyName = "地域"
        cmbColumn1.DataSource = Area
        cmbColumn1.ValueMember = "ID"
        cmbColumn1.DisplayMember = "地域"
        ' Inserting at the text column's index pushes that column one to the right, so removing it
        ' leaves the column order unchanged.
        dgvData.Columns.Insert(dgvData.Columns("地域").Index, cmbColumn1)
        dgvData.Columns.Remove("地域")
        ' The name is set only after the text column is gone, so lookups by "地域", here and in
        ' dgvData_RowValidating, find the combo column.
        cmbColumn1.Name = "地域"
        cmbColumn1.DisplayStyleForCurrentCellOnly = True
        ' Combo columns are not sortable by default; Automatic restores sorting by header click.
        dgvData.Columns("地域").SortMode = DataGridViewColumnSortMode.Automatic
        cmbColumn2.DataPropertyName = "ジャンル"
        cmbColumn2.DataSource = Junle
        cmbColumn2.ValueMember = "ID"
        cmbColumn2.DisplayMember = "ジャンル"
        dgvData.Columns.Insert(dgvData.Columns("ジャンル").Index, cmbColumn2)
        dgvData.Columns.Remove("ジャンル")
        cmbColumn2.Name = "ジャンル"
        cmbColumn2.DisplayStyleForCurrentCellOnly = True
        dgvData.Columns("ジャンル").SortMode = DataGridViewColumnSortMode.Automatic

        '-----「抽出条件の設定」-------------------------
        'cboArea=地域のコンボボックス、cboJunle=ジャンルのコンボボックス
        cboArea.DataSource = Area
        ' Sharing the tables makes SelectedValue an ID comparable with the 歴史 columns in
        ' btnFilter_Click.
        cboArea.ValueMember = "ID"
        cboArea.DisplayMember = "地域"
        cboJunle.DataSource = Junle
        cboJunle.ValueMember = "ID"
        cboJunle.DisplayMember = "ジャンル"
        ' Only the area box shows at first; optArea_CheckedChanged swaps the two from then on.
        cboJunle.Visible = False
        ' AllCells is set only once the columns are in place: Mono's grid fails to size cells
        ' while binding and inserting are still adding them.
        Me.dgvData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
    End Sub
#End Region

#Region "フォーカス"
    ''' <summary>
    ''' 表示したとき
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmData_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        'Datagridは通常時は選択されている状況をつくる
        dgvData.Select()
    End Sub
#End Region

#Region "編集"
    ''' <summary>
    ''' データ更新処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Every pending insert, update and delete in the table is written; closing without this
        ' keeps nothing. The edit still open in the current cell and row is committed first, or
        ' Update would not see it.
        dgvData.EndEdit()
        Me.BindingContext(dgvData.DataSource).EndCurrentEdit()
        ' If Update throws, the handler exits before Close, so the form stays open with its
        ' changes pending.
        Adapter.Update(dgvData.DataSource)
        Me.Close()
    End Sub

    ''' <summary>
    ''' 「取り消し」ボタンが押された場合
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Nothing is written here, so the in-memory edits are discarded.
        Close()
    End Sub

    ''' <summary>
    ''' データエラー
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dgvData_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvData.DataError
        'そのデータを取り消し
        e.Cancel = True
        'メッセージを表示
        MsgBox(e.Exception.Message, MsgBoxStyle.Exclamation, ErrMes_Title)
    End Sub

    ''' <summary>
    ''' DataGridView.RowValidatingイベント
    ''' カレント行が必須項目を満たしているかチェック
    ''' </summary>
    ''' <param name="e">
    ''' System.Windows.Forms.DataGridViewCellCancelEventArgs
    ''' Control.CausesValidationプロパティがTrueのコントロールに
    ''' フォーカスが移るときではなく、
    ''' CausesValidationプロパティがTrueのコントロールの
    ''' Validatingイベントハンドラに処理が移る前に発生する
    ''' </param>
    ''' <remarks></remarks>
    Private Sub dgvData_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvData.RowValidating
        ' The empty new-row placeholder is not checked, so leaving it never raises the message.
        If dgvData.Rows(e.RowIndex).IsNewRow Then
            Exit Sub
        End If

        ' Only DBNull counts as missing; a row with all four values returns here, while one with
        ' 年数 and 出来事 but no ジャンル falls through to the message.
        If Not (IsDBNull(dgvData.Rows(e.RowIndex).Cells("年数").Value)) Then
            If Not (IsDBNull(dgvData.Rows(e.RowIndex).Cells("地域").Value)) Then
                If Not (IsDBNull(dgvData.Rows(e.RowIndex).Cells("ジャンル").Value)) Then
                    If Not (IsDBNull(dgvData.Rows(e.RowIndex).Cells("出来事").Value)) Then
                        Exit Sub
                    End If
                End If
            End If
        End If

        MsgBox("「年数」・「地域」・「ジャンル」・「出来事」は必須です", _
        MsgBoxStyle.Exclamation, _
        ErrMes_Title)
        ' Cancelling keeps focus in this row while it is incomplete.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' 閉じられる場合
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmData_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposes only when no handler has cancelled the close.
        If Not e.Cancel Then Me.Dispose()
    End Sub
#End Region

#Region "抽出"
    ''' <summary>
    ''' 抽出
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click
        '-----「Tableを取得」-------------------------------------
        Dim A_Table As DataTable = dgvData.DataSource
        ' The grid shows the table through this view, so RowFilter hides rows without re-querying
        ' or dropping pending edits.
        Dim A_View As DataView = A_Table.DefaultView
        Dim A_Filter As String = ""

        '-----「抽出条件の生成」-------------------------------------
        If optArea.Checked Then '地域が選択された場合
            ' The filter compares the stored ID, e.g. an area with ID 3 gives "地域 = 3".
            A_Filter = "地域 = " & cboArea.SelectedValue
        Else
            A_Filter = "ジャンル = " & cboJunle.SelectedValue
        End If

        '-----「フィルター適用」-------------------------------------
        A_View.RowFilter = A_Filter

        ' Focus returns to the grid after the button takes it, as in frmData_Activated.
        dgvData.Select()
    End Sub

    ''' <summary>
    ''' 全表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        '-----「Tableを取得」-------------------------------------
        Dim A_Table As DataTable = dgvData.DataSource
        Dim A_View As DataView = A_Table.DefaultView

        '-----「フィルター解除」-------------------------------------
        A_View.RowFilter = Nothing
        dgvData.Select()
    End Sub

    ''' <summary>
    ''' ラジオ変更時コンボボックス切り替え
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub optArea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optArea.CheckedChanged
        ' Exactly one filter box is visible, the one btnFilter_Click reads.
        cboArea.Visible = optArea.Checked
        cboJunle.Visible = Not (optArea.Checked)
    End Sub
#End Region

End Class
