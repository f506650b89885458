' Builds a scrollable, year-by-year history chronicle on a Windows form from a Jet database,
' reading events, areas, genres and ages through OleDb. On first activation, Set_Data loads the
' event table into dgvNen's DataTable. It then picks All_Show, BC_Show, AreaDiv_Show or
' JunleDiv_Show from the shared MODE_SHOW and MODE_NEN values. Each of these narrows the table's
' DefaultView with RowFilter one year at a time, adds a year label through lblNen_Make, and adds
' positioned event labels to pnlMain. Draw_Line then creates a bitmap on picBack and paints grid
' lines into it, and Age_Paint fills age bands into that same bitmap, so the two must run in that
' order. Year labels are later found by the names lblNen0, lblNen1 and so on, with the real year
' kept in Tag, which the drawing, BC_Nen and hover code all rely on.
Imports System.Data.OleDb

''' <summary>
''' Layout fields hold pixel offsets shared by every show routine; lblNen_Count is both the number
''' of year labels made so far and the index used in the name and vertical slot of the next one.
''' </summary>
Public Class frmMain
    '一番左のやつ変数
    Private NEN_LEFT As Integer = 20
    '年数備考のテキストのLeft位置
    Private NENBIKOU_LEFT As Integer = 50
    '地域のテキストのLeft位置
    Private AREA_LEFT As Integer = 120
    '出来事のテキストのLeft位置
    Private THING_LEFT As Integer

    '余白
    Private Const YOHAKU As Integer = 5
    '見出しの高さ
    Private HEAD_HEIGHT As Integer
    '一つの地域の幅
    Private ONE_AREA_WIDTH As Integer
    '一つの年の高さ
    Private YEAR_HEIGHT As Integer
    '１つの年の高さに入る項目数
    Private ONE_YEAR_COUNT As Integer = 4
    '画面の幅
    Private SCREEN_WIDTH As Integer

    '読み込み済みか？
    Private Load_End As Boolean = False

    '年数ラベルの数
    Private lblNen_Count As Integer = 0

    ''' <summary>
    ''' Activated fires each time the form regains focus, so Load_End makes the data load and label
    ''' building run only once; it is set only after Set_Data returns.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Load_End = True Then Exit Sub

        '画面幅（スクロールバー含む）
        SCREEN_WIDTH = Screen.PrimaryScreen.WorkingArea.Width - vsbMain.Width

        ' lblHeight is used only as a measuring control: its height becomes the pixel height of
        ' one event row inside a year slot.
        YEAR_HEIGHT = lblHeight.Height

        ' MODE_NEN of -1 selects the B.C. view, where years come from the database instead of the
        ' START_YEAR to END_YEAR range, so the title shows no range.
        If MODE_NEN = -1 Then
            Me.Text = "紀元前"
        Else
            Me.Text = START_YEAR & "年　～　" & END_YEAR & "年"
        End If

        ' Lets pending paint messages run so the form and its title appear before the long,
        ' blocking Set_Data call.
        Application.DoEvents()
        Set_Data()

        Load_End = True

    End Sub

    ''' <summary>
    ''' Recomputes the scroll ranges when the window size changes; a minimized window has no useful
    ''' client size, so it is skipped.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Select Case Me.WindowState
            Case FormWindowState.Minimized
                Exit Sub
            ' When maximized, the content is snapped back to the left edge and horizontal
            ' scrolling is turned off, assuming the panel then fits the screen width it was built
            ' for.
            Case FormWindowState.Maximized
                横スクロール共通(0)
                hsbMain.Enabled = False
                画面調整共通()
            Case Else
                hsbMain.Enabled = True
                画面調整共通()
        End Select

    End Sub

    ''' <summary>
    ''' Moving the splitter changes the space left for pnlMain, so the scroll ranges must be
    ''' recomputed.
    ''' </summary>
    Private Sub SplitTop_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitTop.SplitterMoved
        画面調整共通()
    End Sub

    ''' <summary>
    ''' Shared by the resize and splitter handlers; before Load_End is set, pnlMain and HEAD_HEIGHT
    ''' are not yet sized, so nothing is adjusted.
    ''' </summary>
    Private Sub 画面調整共通()
        If Load_End = True Then
            '縦方向スクロールバーの調整
            vsbMain.Maximum = pnlMain.Height - Me.ClientSize.Height + SplitButtom.Height + vsbMain.LargeChange + hsbMain.Height + HEAD_HEIGHT
            '横方向スクロールの調整
            hsbMain.Maximum = pnlMain.Width - Me.ClientSize.Width + vsbMain.Width + hsbMain.LargeChange
            ' Returns focus to the vertical scroll bar, as every layout routine in this form does
            ' at its end.
            vsbMain.Focus()
        End If
    End Sub


    ''' <summary>
    ''' The panel moves up as the bar moves down; HEAD_HEIGHT is added so that in the split views
    ''' the rows start below the header strip, for example value 300 with HEAD_HEIGHT 20 puts
    ''' pnlMain.Top at -280.
    ''' </summary>
    Private Sub vsbMain_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vsbMain.Scroll
        pnlMain.Top = -e.NewValue + HEAD_HEIGHT
    End Sub

    Private Sub hsbMain_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles hsbMain.Scroll
        横スクロール共通(e.NewValue)
    End Sub

    ''' <summary>
    ''' Shared by the scroll handler and the maximize case; it moves the content left by the scroll
    ''' value.
    ''' </summary>
    Private Sub 横スクロール共通(ByVal Value As Integer)
        pnlMain.Left = -Value
        ' Only the area and genre views create the pnlHead header panel, so in the "すべて" view the
        ' lookup would return Nothing; in the others the header follows pnlMain so column titles
        ' stay over their columns.
        If MODE_SHOW <> "すべて" Then
            SplitTop.Panel1.Controls.Item("pnlHead").Left = pnlMain.Left
        End If
    End Sub


    ''' <summary>
    ''' Loads all tables, binds the event table to dgvNen, chooses the row count per year from
    ''' MODE_NEN, runs the matching show routine, and then either closes the form when no year label
    ''' was made or reveals the results and paints the background.
    ''' </summary>
    Private Sub Set_Data()

        ' The connection is not opened here; Fill opens and closes it itself, and the show
        ' routines open it explicitly around their per-event lookups.
        Dim Cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MDB_FILE)
        Dim dgvColArea As DataGridViewComboBoxColumn
        Dim dgvColJunle As DataGridViewComboBoxColumn
        ' One command object is reused for every query in this method, so its parameters must be
        ' cleared whenever the next query takes a different set.
        Dim Cmd As OleDbCommand = Cn.CreateCommand '新しいSQL文
        Dim Ada As New OleDbDataAdapter(Cmd)       'データアダプター
        Dim Table_Nen As New DataTable
        Dim Table_Area As New DataTable
        Dim Table_Junle As New DataTable
        Dim Table_NonNen As New DataTable


        '年数なし　紀元前読み込み
        If MODE_NEN = -1 Then
            ' The four branches cover every combination of the area and genre selections, where -1
            ' means no filter; OleDb binds "?" placeholders in the order parameters are added, not
            ' by name, so the add order must match the placeholder order.
            If SELECTED_AREA = -1 AndAlso SELECTED_JUNLE = -1 Then
                Cmd.CommandText = "SELECT 年数 FROM 歴史 WHERE 年数 <= 0 GROUP BY 年数 ORDER BY 年数"
            ElseIf SELECTED_AREA > -1 AndAlso SELECTED_JUNLE > -1 Then
                Cmd.CommandText = "SELECT 年数 FROM 歴史 WHERE 年数 <= 0 AND 地域 = ? AND ジャンル = ? GROUP BY 年数 ORDER BY 年数"
                Cmd.Parameters.AddWithValue("地域", SELECTED_AREA)
                Cmd.Parameters.AddWithValue("ジャンル", SELECTED_JUNLE)
            ElseIf SELECTED_AREA > -1 Then
                Cmd.CommandText = "SELECT 年数 FROM 歴史 WHERE 年数 <= 0 AND 地域 = ? GROUP BY 年数 ORDER BY 年数"
                Cmd.Parameters.AddWithValue("地域", SELECTED_AREA)
            ElseIf SELECTED_JUNLE > -1 Then
                Cmd.CommandText = "SELECT 年数 FROM 歴史 WHERE 年数 <= 0 AND ジャンル = ? GROUP BY 年数 ORDER BY 年数"
                Cmd.Parameters.AddWithValue("ジャンル", SELECTED_JUNLE)
            End If
            ' Table_NonNen gets one row per distinct year at or below zero that has events
            ' matching the same filters, in ascending order; BC_Show uses it as its year list.
            Ada.Fill(Table_NonNen)
        End If


        ' Only the "すべて" view applies the area and genre filters in SQL, and the sort keys it uses
        ' are the ones the filter leaves free.
        If MODE_SHOW = "すべて" Then

            If SELECTED_AREA = -1 AndAlso SELECTED_JUNLE = -1 Then
                Cmd.Parameters.Clear()
                Cmd.CommandText = "SELECT * FROM 歴史 ORDER BY 年数,地域,ジャンル"
            ElseIf SELECTED_AREA > -1 AndAlso SELECTED_JUNLE > -1 Then
                Cmd.Parameters.Clear()
                Cmd.CommandText = "SELECT * FROM 歴史 WHERE 地域 = ? AND ジャンル = ? ORDER BY 年数"
                Cmd.Parameters.AddWithValue("地域", SELECTED_AREA)
                Cmd.Parameters.AddWithValue("ジャンル", SELECTED_JUNLE)
            ElseIf SELECTED_AREA > -1 Then
                Cmd.Parameters.Clear()
                Cmd.CommandText = "SELECT * FROM 歴史 WHERE 地域 = ? ORDER BY 年数,ジャンル"
                Cmd.Parameters.AddWithValue("地域", SELECTED_AREA)
            ElseIf SELECTED_JUNLE > -1 Then
                Cmd.Parameters.Clear()
                Cmd.CommandText = "SELECT * FROM 歴史 WHERE ジャンル = ? ORDER BY 年数,地域"
                Cmd.Parameters.AddWithValue("ジャンル", SELECTED_JUNLE)
            End If

        Else
            ' The split views load every event, because each column later filters the view by its
            ' own area or genre ID; Clear removes parameters that may remain from the B.C. query.
            Cmd.Parameters.Clear()
            Cmd.CommandText = "SELECT * FROM 歴史 ORDER BY 年数,地域,ジャンル"
        End If
        ' Table_Nen becomes dgvNen's data source, and its DefaultView is what every show routine
        ' and the hover handler filter, so each RowFilter change is also what the grid displays.
        Ada.Fill(Table_Nen)

        ' The area and genre tables are read in ID order, so column positions in the split views
        ' follow ID order.
        Cmd.Parameters.Clear()
        Cmd.CommandText = "SELECT * FROM 地域 ORDER BY ID"
        Ada.Fill(Table_Area)

        Cmd.CommandText = "SELECT * FROM ジャンル ORDER BY ID"
        Ada.Fill(Table_Junle)

        'DataGridViewのデータソースの設定をする
        With dgvNen
            ' The ID column is hidden here and again after the show routines run.
            .DataSource = Table_Nen 'データのバインド
            .Columns.Item("ID").Visible = False
            .ReadOnly = True
            .AllowUserToAddRows = False

            'IDに対応する項目名に変更
            dgvColArea = New DataGridViewComboBoxColumn
            dgvColArea.DataSource = Table_Area      'データベースのテーブル
            dgvColArea.DataPropertyName = "地域" 'データソースの列
            dgvColArea.ValueMember = "ID"  'データベースの列
            dgvColArea.DisplayMember = "地域"    'データベースの列
            ' The new column is inserted at the old one's position before the old one is removed;
            ' Name is assigned only afterwards, so Remove("地域") cannot hit the new column.
            .Columns.Insert(.Columns("地域").Index, dgvColArea)
            .Columns.Remove("地域")
            dgvColArea.Name = "地域"
            .Columns("地域").SortMode = DataGridViewColumnSortMode.Automatic
            ' DisplayStyle Nothing draws the cell as plain text without a drop-down button; the
            ' grid is read-only anyway.
            dgvColArea.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing

            ' Same replacement for the genre column, showing genre names from Table_Junle.
            dgvColJunle = New DataGridViewComboBoxColumn
            dgvColJunle.DataSource = Table_Junle      'データベースのテーブル
            dgvColJunle.DataPropertyName = "ジャンル" 'データソースの列
            dgvColJunle.ValueMember = "ID"  'データベースの列
            dgvColJunle.DisplayMember = "ジャンル"    'データベースの列
            .Columns.Insert(.Columns("ジャンル").Index, dgvColJunle)
            .Columns.Remove("ジャンル")
            dgvColJunle.Name = "ジャンル"
            .Columns("ジャンル").SortMode = DataGridViewColumnSortMode.Automatic
            dgvColJunle.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        End With

        'モードで読み方を変える
        Select Case MODE_NEN '読み込む年単位の値
            Case 500
                ONE_YEAR_COUNT = 4
            Case 100
                ONE_YEAR_COUNT = 15
            Case -1 '紀元前～
                ONE_YEAR_COUNT = 4
        End Select


        ' HEAD_HEIGHT and THING_LEFT must be set before the show routines, which use them for
        ' column widths and label positions.
        Select Case MODE_SHOW
            Case "すべて"
                HEAD_HEIGHT = 0
                Me.THING_LEFT = 170 '年数備考をだす
                Select Case MODE_NEN
                    Case 100, 500
                        All_Show(Cn)
                    Case -1
                        ' The B.C. view shifts the note, area and event columns right by 20 px,
                        ' giving room for the wider year labels BC_Nen writes.
                        NENBIKOU_LEFT = 70
                        AREA_LEFT = 140
                        Me.THING_LEFT = 190
                        BC_Show(Cn, Table_NonNen)
                        ' BC_Nen rewrites the labels BC_Show just made, so it must run after
                        ' BC_Show.
                        BC_Nen()
                End Select
            Case "地域"
                HEAD_HEIGHT = 20
                Me.THING_LEFT = NENBIKOU_LEFT
                AreaDiv_Show(Cn, Table_Area)
            Case "ジャンル"
                HEAD_HEIGHT = 20
                Me.THING_LEFT = NENBIKOU_LEFT
                JunleDiv_Show(Cn, Table_Junle)
        End Select

        ' No year label means nothing was shown, for example THING_ONLY with no events in range;
        ' the shared DATA0 flag is set and the form closes.
        If lblNen_Count = 0 Then
            DATA0 = True
            Me.Close()
        Else
            SplitTop.Visible = True

            dgvNen.Columns.Item("ID").Visible = False
            lblLoad.Visible = False
            Me.ProgressBar.Visible = False

            ' Draw_Line creates picBack's bitmap and Age_Paint draws into it, so this order is
            ' required.
            Draw_Line()

            Age_Paint()

        End If

    End Sub


    '全部表示ルーチン
    Private Sub All_Show(ByVal Cn As OleDbConnection)
        ' Lists every year from START_YEAR to END_YEAR with up to ONE_YEAR_COUNT events per year,
        ' showing each event's genre, note and area in fixed columns.
        Dim Nen As Integer
        Dim Color_Number As Long
        Dim Red, Green, Blue As Integer
        Dim Thing_Count As Integer
        Dim SQL As String

        Dim Cmd As OleDbCommand = Cn.CreateCommand '新しいSQL文
        Dim dataView_Nen As DataView = CType(Me.dgvNen.DataSource, DataTable).DefaultView 'ビューを作る
        Dim Thing_Data As String '出来事のデータ（折り返し用）
        Dim lblNenBikou, lblArea, lblThing As Label


        'プログレスバーの最大値と最小値をセットする
        Me.ProgressBar.Minimum = START_YEAR
        Me.ProgressBar.Maximum = END_YEAR


        ' The connection stays open for the whole loop because each event runs two or four scalar
        ' lookups.
        Cn.Open()

        '年数指定ループ
        For Nen = START_YEAR To END_YEAR
            Me.ProgressBar.Value = Nen  'プログレスバーに表示する
            SQL = "年数 = " & Nen
            ' The RowFilter is rebuilt as text for each year, for example "年数 = 1600".
            dataView_Nen.RowFilter = SQL '年数を絞る
            ' With THING_ONLY, empty years get no label and lblNen_Count does not advance, so the
            ' next year takes the same vertical slot and the list stays compact.
            If THING_ONLY Then
                If dataView_Nen.Count = 0 Then Continue For
            End If

            ' The year label must exist before its events, because each event's Top is read from
            ' pnlMain's lblNen control with the current lblNen_Count index.
            lblNen_Make(Nen)

            '出来事の数だけ回す
            For Thing_Count = 0 To dataView_Nen.Count - 1
                lblThing = New Label

                ' When a year has more events than the slot holds, the last row shows "など..."
                ' instead; for example 6 events with ONE_YEAR_COUNT 4 show events 0 to 2 and then
                ' "など..." in row 3, while exactly 4 events are all shown.
                If dataView_Nen.Count > ONE_YEAR_COUNT AndAlso Thing_Count = ONE_YEAR_COUNT - 1 Then
                    With lblThing
                        ' The extra pixel offsets the marker slightly from the event text column.
                        .Location = New Point(THING_LEFT + 1, pnlMain.Controls.Item("lblNen" & lblNen_Count).Top + YEAR_HEIGHT * (ONE_YEAR_COUNT - 1))
                        .BackColor = Color.White
                        .Text = "など..."
                        .AutoSize = True
                        .Visible = True
                        .BringToFront()
                    End With
                    pnlMain.Controls.Add(lblThing)
                    Exit For
                End If

                With lblThing
                    .Location = New Point(THING_LEFT, pnlMain.Controls.Item("lblNen" & lblNen_Count).Top + YEAR_HEIGHT * Thing_Count)
                    .BackColor = Color.White
                    ' Both genre lookups share this single ID parameter, so the command text
                    ' changes while the parameter stays.
                    Cmd.Parameters.Clear() : Cmd.Parameters.AddWithValue("ID", CInt(dataView_Nen.Item(Thing_Count).Item("ジャンル")))
                    Cmd.CommandText = "SELECT 色 FROM ジャンル WHERE ID = ?" : Color_Number = Cmd.ExecuteScalar
                    ' The genre color is stored as a packed integer with red in the low byte; for
                    ' example 65280 gives red 0, green 255 and blue 0.
                    Red = Color_Number Mod 256
                    Green = (Color_Number \ 256) Mod 256
                    Blue = Color_Number \ 65536
                    .ForeColor = Color.FromArgb(Red, Green, Blue)
                    Cmd.CommandText = "SELECT ジャンル FROM ジャンル WHERE ID = ?" : Thing_Data = Cmd.ExecuteScalar
                    ' The genre name is wrapped in 【】 in front of the event text.
                    .Text = "【" & Thing_Data & "】" & dataView_Nen.Item(Thing_Count).Item("出来事")
                    .AutoSize = True
                    .Visible = True
                    .BringToFront()
                End With
                pnlMain.Controls.Add(lblThing)
                '年数備考（値がNULL以外のときだけ処理する）
                If IsDBNull(dataView_Nen.Item(Thing_Count).Item("年数備考")) = False Then
                    lblNenBikou = New Label
                    With lblNenBikou
                        .Location = New Point(NENBIKOU_LEFT, lblThing.Top)
                        .BackColor = Color.White
                        .Text = dataView_Nen.Item(Thing_Count).Item("年数備考")
                        .AutoSize = True
                        .Visible = True
                        .BringToFront()
                    End With
                    pnlMain.Controls.Add(lblNenBikou)
                End If

                '地域
                If IsDBNull(dataView_Nen.Item(Thing_Count).Item("地域")) = False Then
                    lblArea = New Label
                    With lblArea
                        .Location = New Point(AREA_LEFT, lblThing.Top)
                        .ForeColor = Color.White
                        ' Clears the genre ID parameter so the area lookups bind the area ID
                        ' instead.
                        Cmd.Parameters.Clear() : Cmd.Parameters.AddWithValue("ID", CInt(dataView_Nen.Item(Thing_Count).Item("地域")))
                        Cmd.CommandText = "SELECT 色 FROM 地域 WHERE ID = ?" : Color_Number = Cmd.ExecuteScalar
                        Red = Color_Number Mod 256
                        Green = (Color_Number \ 256) Mod 256
                        Blue = Color_Number \ 65536
                        ' In the area label the area color is the background and the text is
                        ' white, the reverse of the event label.
                        .BackColor = Color.FromArgb(Red, Green, Blue)
                        Cmd.CommandText = "SELECT 地域 FROM 地域 WHERE ID = ?" : Thing_Data = Cmd.ExecuteScalar
                        .Text = Thing_Data
                        .AutoSize = True
                        .Visible = True
                        .BringToFront()
                    End With
                    pnlMain.Controls.Add(lblArea)
                End If

            Next
            ' Advances once per shown year, after all its events, so the next lblNen_Make gets the
            ' next slot.
            lblNen_Count += 1

        Next

        Cn.Close()

        Dim Nen_Count As Integer
        ' Without THING_ONLY every year in the range got a label, so the range size equals
        ' lblNen_Count here.
        If THING_ONLY Then
            Nen_Count = lblNen_Count
        Else
            Nen_Count = END_YEAR - START_YEAR + 1
        End If

        'pnlMainサイズの設定
        pnlMain.Size = New System.Drawing.Size(SCREEN_WIDTH, Nen_Count * (YEAR_HEIGHT * ONE_YEAR_COUNT + YOHAKU))
        picBack.Size = pnlMain.Size '背景ビットマップのサイズを同じに

        '縦方向スクロールバーの調整
        vsbMain.Maximum = pnlMain.Height - Me.ClientSize.Height + SplitButtom.Height + hsbMain.Height + vsbMain.LargeChange
        '横方向スクロールの調整
        hsbMain.Maximum = pnlMain.Width - Me.ClientSize.Width + vsbMain.Width + hsbMain.LargeChange
        '一頁で０～最大まで行ったら、消す
        If vsbMain.LargeChange >= vsbMain.Maximum Then
            vsbMain.Enabled = False
        End If

        vsbMain.SendToBack()
        pnlMain.SendToBack()
        picBack.SendToBack()
        vsbMain.Focus()
        SplitTop.Visible = True
    End Sub

    ''' <summary>
    ''' Lays out one column per area under a header strip: each shown year gets a slot, and each
    ''' area column gets up to ONE_YEAR_COUNT events of that year and area.
    ''' </summary>
    Private Sub AreaDiv_Show(ByVal Cn As OleDbConnection, ByVal Table_Area As DataTable)
        Dim i, Nen As Integer
        Dim Color_Number As Long
        Dim Red, Green, Blue As Integer
        Dim Thing_Count As Integer
        Dim Head_ID As String
        Dim Nen_Count As Integer
        Dim SQL As String
        Dim pnlHead As Panel
        Dim Cmd As OleDbCommand = Cn.CreateCommand '新しいSQL文
        Dim dataView_Nen As DataView = CType(Me.dgvNen.DataSource, DataTable).DefaultView 'ビューを作る
        Dim Thing_Data As String '出来事のデータ（折り返し用）
        Dim lblHead, lblThing As Label

        '一つの地域の幅を計算
        ONE_AREA_WIDTH = (SCREEN_WIDTH - THING_LEFT - 10) \ Table_Area.Rows.Count

        ' The header panel is named "pnlHead" so the horizontal scroll code and Draw_Line can find
        ' it in SplitTop.Panel1.
        pnlHead = New Panel
        With pnlHead
            .Name = "pnlHead"
            .Location = New Point(0, 0)
            .Visible = True
            .Height = HEAD_HEIGHT
        End With
        SplitTop.Panel1.Controls.Add(pnlHead)

        '列名の作成
        For Thing_Count = 0 To Table_Area.Rows.Count - 1

            lblHead = New Label
            With lblHead
                ' Header labels are named by area ID, so event labels can find their column's Left
                ' from the row's area ID without knowing its position.
                .Name = "lblHead" & Table_Area.Rows(Thing_Count).Item("ID")
                .ForeColor = Color.White
                ' The header uses the area color as background with white text, decoded as in the
                ' other color lookups.
                Color_Number = Table_Area.Rows(Thing_Count).Item("色")
                Red = Color_Number Mod 256
                Green = (Color_Number \ 256) Mod 256
                Blue = Color_Number \ 65536
                .BackColor = Color.FromArgb(Red, Green, Blue)
                .Text = Table_Area.Rows(Thing_Count).Item("地域")
                .Location = New Point(THING_LEFT + Thing_Count * ONE_AREA_WIDTH, 0)
                .Size = New System.Drawing.Size(ONE_AREA_WIDTH, HEAD_HEIGHT)
                .TextAlign = ContentAlignment.MiddleCenter
                .BorderStyle = BorderStyle.FixedSingle
                .Visible = True
                .BringToFront()
            End With
            pnlHead.Controls.Add(lblHead)
        Next

        'プログレスバーの最大値と最小値をセットする
        Me.ProgressBar.Minimum = START_YEAR
        Me.ProgressBar.Maximum = END_YEAR


        Cn.Open()

        '年数指定ループ
        For i = START_YEAR To END_YEAR
            Me.ProgressBar.Value = i
            SQL = "年数 = " & i
            dataView_Nen.RowFilter = SQL '年数を絞る
            ' The year-only filter decides whether an empty year is skipped before the per-area
            ' filters replace it.
            If THING_ONLY Then
                If dataView_Nen.Count = 0 Then Continue For
            End If
            lblNen_Make(i)

            For Thing_Count = 0 To Table_Area.Rows.Count - 1
                ' Each area column refilters the same view by year and area ID; an area with no
                ' events that year simply yields zero rows.
                SQL = "年数 = " & i & " AND 地域 = " & Table_Area.Rows(Thing_Count).Item("ID")
                Head_ID = Table_Area.Rows(Thing_Count).Item("ID")
                dataView_Nen.RowFilter = SQL '年数を絞る 何もない場合は０件
                For Nen = 0 To dataView_Nen.Count - 1

                    lblThing = New Label
                    ' Uses the same cut-off as All_Show, counted per column, so one crowded area
                    ' does not cut off the others.
                    If dataView_Nen.Count > ONE_YEAR_COUNT AndAlso Nen = ONE_YEAR_COUNT - 1 Then
                        With lblThing
                            .Location = New Point(pnlHead.Controls.Item("lblHead" & Head_ID).Left + 1, pnlMain.Controls.Item("lblNen" & lblNen_Count).Top + YEAR_HEIGHT * (ONE_YEAR_COUNT - 1))
                            .BackColor = Color.White
                            .Text = "など..."
                            .AutoSize = True
                            .Visible = True
                            .BringToFront()
                        End With
                        pnlMain.Controls.Add(lblThing)
                        Exit For
                    End If
                    With lblThing
                        .Location = New Point(pnlHead.Controls.Item("lblHead" & Head_ID).Left + 1, pnlMain.Controls.Item("lblNen" & lblNen_Count).Top + YEAR_HEIGHT * Nen)
                        .BackColor = Color.White
                        Cmd.Parameters.Clear() : Cmd.Parameters.AddWithValue("ID", CInt(dataView_Nen.Item(Nen).Item("ジャンル")))
                        Cmd.CommandText = "SELECT 色 FROM ジャンル WHERE ID = ?" : Color_Number = Cmd.ExecuteScalar
                        Red = Color_Number Mod 256
                        Green = (Color_Number \ 256) Mod 256
                        Blue = Color_Number \ 65536
                        .ForeColor = Color.FromArgb(Red, Green, Blue)
                        Cmd.CommandText = "SELECT ジャンル FROM ジャンル WHERE ID = ?" : Thing_Data = Cmd.ExecuteScalar
                        .Text = "【" & Thing_Data & "】" & dataView_Nen.Item(Nen).Item("出来事")
                        ' A fixed size instead of AutoSize clips long event text to the column
                        ' width minus 2 px, so it cannot spill into the next column.
                        .Size = New Size(ONE_AREA_WIDTH - 2, YEAR_HEIGHT)
                        .Visible = True
                        .BringToFront()
                    End With
                    pnlMain.Controls.Add(lblThing)
                    '年数備考（値がNULL以外のときだけ処理する）
                    If IsDBNull(dataView_Nen.Item(Nen).Item("年数備考")) = False Then
                        ' The note is joined to the front of the event text with a colon, since
                        ' there is no separate note column in this view.
                        lblThing.Text = dataView_Nen.Item(Nen).Item("年数備考") & ":" & lblThing.Text
                    End If

                Next
            Next
            lblNen_Count += 1
        Next
        Cn.Close()
        If THING_ONLY Then
            Nen_Count = lblNen_Count
        Else
            Nen_Count = END_YEAR - START_YEAR + 1
        End If

        'pnlMainサイズの設定
        pnlMain.Size = New System.Drawing.Size(SCREEN_WIDTH, Nen_Count * (YEAR_HEIGHT * ONE_YEAR_COUNT + YOHAKU))
        ' The panel starts below the header strip, matching the offset the vertical scroll handler
        ' keeps.
        pnlMain.Top = HEAD_HEIGHT
        ' The header panel gets the same width so both scroll together horizontally without the
        ' headers being cut off.
        pnlHead.Width = pnlMain.Width
        picBack.Size = pnlMain.Size '背景ビットマップのサイズを同じに

        '縦方向スクロールバーの調整
        vsbMain.Maximum = pnlMain.Height - Me.ClientSize.Height + SplitButtom.Height + hsbMain.Height + vsbMain.LargeChange + HEAD_HEIGHT

        '横方向スクロールの調整
        hsbMain.Maximum = pnlMain.Width - Me.ClientSize.Width + vsbMain.Width + hsbMain.LargeChange

        '一頁で０～最大まで行ったら、消す
        If vsbMain.LargeChange >= vsbMain.Maximum Then
            vsbMain.Enabled = False
        End If

        vsbMain.SendToBack()
        pnlHead.SendToBack()
        pnlMain.SendToBack()
        picBack.SendToBack()
        vsbMain.Focus()

    End Sub

    'ジャンルごとの区分
    Private Sub JunleDiv_Show(ByVal Cn As OleDbConnection, ByVal Table_Junle As DataTable)
        ' Mirrors AreaDiv_Show with one column per genre; each event shows its area as a colored
        ' label followed by the event text in the remaining width.
        Dim i, Nen As Integer
        Dim Color_Number As Long
        Dim Red, Green, Blue As Integer
        Dim Thing_Count As Integer
        Dim Head_ID As String
        Dim Nen_Count As Integer
        Dim SQL As String
        Dim pnlHead As Panel
        Dim Cmd As OleDbCommand = Cn.CreateCommand '新しいSQL文
        Dim dataView_Nen As DataView = CType(Me.dgvNen.DataSource, DataTable).DefaultView 'ビューを作る
        Dim Thing_Data As String '出来事のデータ（折り返し用）
        Dim lblHead, lblThing, lblArea As Label
        Dim Area_Width As Integer
        Dim Koumoku_Left, Koumoku_Top As Integer

        '一つのジャンルの幅を計算
        ONE_AREA_WIDTH = (SCREEN_WIDTH - THING_LEFT - 10) \ Table_Junle.Rows.Count

        pnlHead = New Panel
        With pnlHead
            .Name = "pnlHead"
            .Location = New Point(0, 0)
            .Visible = True
            .Height = HEAD_HEIGHT
        End With
        SplitTop.Panel1.Controls.Add(pnlHead)

        '列名の作成
        For Thing_Count = 0 To Table_Junle.Rows.Count - 1

            lblHead = New Label
            With lblHead
                .Name = "lblHead" & Table_Junle.Rows(Thing_Count).Item("ID")
                ' In genre headers the genre color is the text color on white, the reverse of the
                ' area headers.
                .BackColor = Color.White
                Color_Number = Table_Junle.Rows(Thing_Count).Item("色")
                Red = Color_Number Mod 256
                Green = (Color_Number \ 256) Mod 256
                Blue = Color_Number \ 65536
                .ForeColor = Color.FromArgb(Red, Green, Blue)
                .Text = Table_Junle.Rows(Thing_Count).Item("ジャンル")
                .Location = New Point(THING_LEFT + Thing_Count * ONE_AREA_WIDTH, 0)
                .Size = New System.Drawing.Size(ONE_AREA_WIDTH, HEAD_HEIGHT)
                .TextAlign = ContentAlignment.MiddleCenter
                .BorderStyle = BorderStyle.FixedSingle
                .Visible = True
                .BringToFront()
            End With
            pnlHead.Controls.Add(lblHead)
        Next

        'プログレスバーの最大値と最小値をセットする
        Me.ProgressBar.Minimum = START_YEAR
        Me.ProgressBar.Maximum = END_YEAR


        Cn.Open()

        '年数指定ループ
        For i = START_YEAR To END_YEAR
            Me.ProgressBar.Value = i
            SQL = "年数 = " & i
            dataView_Nen.RowFilter = SQL '年数を絞る
            If THING_ONLY Then
                If dataView_Nen.Count = 0 Then Continue For
            End If
            lblNen_Make(i)

            For Thing_Count = 0 To Table_Junle.Rows.Count - 1
                SQL = "年数 = " & i & " AND ジャンル = " & Table_Junle.Rows(Thing_Count).Item("ID")
                Head_ID = Table_Junle.Rows(Thing_Count).Item("ID")
                dataView_Nen.RowFilter = SQL '年数を絞る 何もない場合は０件
                For Nen = 0 To dataView_Nen.Count - 1

                    lblThing = New Label
                    If dataView_Nen.Count > ONE_YEAR_COUNT AndAlso Nen = ONE_YEAR_COUNT - 1 Then
                        With lblThing
                            .Location = New Point(pnlHead.Controls.Item("lblHead" & Head_ID).Left + 1, pnlMain.Controls.Item("lblNen" & lblNen_Count).Top + YEAR_HEIGHT * (ONE_YEAR_COUNT - 1))
                            .BackColor = Color.White
                            .Text = "など..."
                            .AutoSize = True
                            .Visible = True
                            .BringToFront()
                        End With
                        pnlMain.Controls.Add(lblThing)
                        Exit For
                    End If
                    ' The cell origin is computed once so the area label and the event label that
                    ' follows it share the same row.
                    Koumoku_Left = pnlHead.Controls.Item("lblHead" & Head_ID).Left + 1
                    Koumoku_Top = pnlMain.Controls.Item("lblNen" & lblNen_Count).Top + YEAR_HEIGHT * Nen
                    ' Reset for each event so an event without an area starts at the column's left
                    ' edge and gets the full width.
                    Area_Width = 0

                    '地域の表示 NULL以外
                    If IsDBNull(dataView_Nen.Item(Nen).Item("地域")) = False Then
                        lblArea = New Label
                        With lblArea
                            .Location = New Point(Koumoku_Left, Koumoku_Top)
                            .ForeColor = Color.White
                            Cmd.Parameters.Clear() : Cmd.Parameters.AddWithValue("ID", CInt(dataView_Nen.Item(Nen).Item("地域")))
                            Cmd.CommandText = "SELECT 色 FROM 地域 WHERE ID = ?" : Color_Number = Cmd.ExecuteScalar
                            Red = Color_Number Mod 256
                            Green = (Color_Number \ 256) Mod 256
                            Blue = Color_Number \ 65536
                            .BackColor = Color.FromArgb(Red, Green, Blue)
                            Cmd.CommandText = "SELECT 地域 FROM 地域 WHERE ID = ?" : Thing_Data = Cmd.ExecuteScalar
                            .Text = Thing_Data
                            .AutoSize = True
                            .Visible = True
                            .BringToFront()
                        End With
                        pnlMain.Controls.Add(lblArea)
                        ' The auto-sized area label's width pushes the event label right and
                        ' shrinks it by the same amount; for example a 40 px area label in a 200
                        ' px column leaves 158 px for the text.
                        Area_Width = lblArea.Width
                    End If
                    With lblThing

                        .Location = New Point(Koumoku_Left + Area_Width, Koumoku_Top)
                        .BackColor = Color.White
                        .Text = dataView_Nen.Item(Nen).Item("出来事")
                        .Size = New Size(ONE_AREA_WIDTH - Area_Width - 2, YEAR_HEIGHT)
                        .Visible = True
                        .BringToFront()
                    End With
                    pnlMain.Controls.Add(lblThing)
                    '年数備考（値がNULL以外のときだけ処理する）
                    If IsDBNull(dataView_Nen.Item(Nen).Item("年数備考")) = False Then
                        lblThing.Text = dataView_Nen.Item(Nen).Item("年数備考") & ":" & lblThing.Text
                    End If

                Next
            Next
            lblNen_Count += 1
        Next
        Cn.Close()

        If THING_ONLY Then
            Nen_Count = lblNen_Count
        Else
            Nen_Count = END_YEAR - START_YEAR + 1
        End If

        'pnlMainサイズの設定
        pnlMain.Size = New System.Drawing.Size(SCREEN_WIDTH, Nen_Count * (YEAR_HEIGHT * ONE_YEAR_COUNT + YOHAKU))

        pnlMain.Top = HEAD_HEIGHT
        pnlHead.Width = pnlMain.Width
        picBack.Size = pnlMain.Size '背景ビットマップのサイズを同じに

        '縦方向スクロールバーの調整
        vsbMain.Maximum = pnlMain.Height - Me.ClientSize.Height + SplitButtom.Height + hsbMain.Height + vsbMain.LargeChange + HEAD_HEIGHT

        '横方向スクロールの調整
        hsbMain.Maximum = pnlMain.Width - Me.ClientSize.Width + vsbMain.Width + hsbMain.LargeChange

        '一頁で０～最大まで行ったら、消す
        If vsbMain.LargeChange >= vsbMain.Maximum Then
            vsbMain.Enabled = False
        End If

        vsbMain.SendToBack()
        pnlHead.SendToBack()
        pnlMain.SendToBack()
        picBack.SendToBack()
        vsbMain.Focus()

    End Sub

    ''' <summary>
    ''' Builds the B.C. view from the distinct year list in Table_BC, so only years that have events
    ''' get a slot, and it always adds a note label for each event so BC_Nen can prefix the first
    ''' one.
    ''' </summary>
    Private Sub BC_Show(ByVal Cn As OleDbConnection, ByVal Table_BC As DataTable)
        Dim Ob_Nen, Nen As Integer
        Dim Color_Number As Long
        Dim Red, Green, Blue As Integer
        Dim Thing_Count As Integer
        Dim Nen_Count As Integer

        Dim SQL As String
        Dim Cmd As OleDbCommand = Cn.CreateCommand '新しいSQL文
        Dim dataView_Nen As DataView = CType(Me.dgvNen.DataSource, DataTable).DefaultView 'ビューを作る
        Dim dataView_NonNen As DataView = Table_BC.DefaultView 'ビューを作る
        Dim Thing_Data As String '出来事のデータ（折り返し用）
        Dim lblNenBikou, lblArea, lblThing As Label

        'プログレスバーの最大値と最小値をセットする
        Me.ProgressBar.Minimum = 0
        ' With an empty list Count - 1 would be -1, so Math.Max keeps Maximum at the Minimum of 0.
        Me.ProgressBar.Maximum = Math.Max(dataView_NonNen.Count - 1, 0)


        Cn.Open()

        '年数指定ループ
        For Ob_Nen = 0 To dataView_NonNen.Count - 1
            Me.ProgressBar.Value = Ob_Nen  'プログレスバーに表示する
            ' The loop index counts list rows, not years, and the actual year comes from the row.
            Nen = dataView_NonNen(Ob_Nen).Item("年数")

            lblNen_Make(Nen)

            SQL = "年数 = " & Nen
            ' The year list was built with the same area and genre filters as Table_Nen, so every
            ' listed year should match at least one event here.
            dataView_Nen.RowFilter = SQL '年数を絞る
            '出来事の数だけ回す
            For Thing_Count = 0 To dataView_Nen.Count - 1
                '出来事
                lblThing = New Label 'ラベルを作る
                If dataView_Nen.Count > ONE_YEAR_COUNT AndAlso Thing_Count = ONE_YEAR_COUNT - 1 Then
                    With lblThing
                        .Location = New Point(THING_LEFT + 1, pnlMain.Controls.Item("lblNen" & lblNen_Count).Top + YEAR_HEIGHT * (ONE_YEAR_COUNT - 1))
                        .BackColor = Color.White
                        .Text = "など..."
                        .AutoSize = True
                        .Visible = True
                        .BringToFront()
                    End With
                    pnlMain.Controls.Add(lblThing)
                    Exit For
                End If
                With lblThing
                    .Location = New Point(THING_LEFT, pnlMain.Controls.Item("lblNen" & lblNen_Count).Top + YEAR_HEIGHT * Thing_Count)
                    .BackColor = Color.White
                    Cmd.Parameters.Clear() : Cmd.Parameters.AddWithValue("ID", CInt(dataView_Nen.Item(Thing_Count).Item("ジャンル")))
                    Cmd.CommandText = "SELECT 色 FROM ジャンル WHERE ID = ?" : Color_Number = Cmd.ExecuteScalar
                    Red = Color_Number Mod 256
                    Green = (Color_Number \ 256) Mod 256
                    Blue = Color_Number \ 65536
                    .ForeColor = Color.FromArgb(Red, Green, Blue)
                    Cmd.CommandText = "SELECT ジャンル FROM ジャンル WHERE ID = ?" : Thing_Data = Cmd.ExecuteScalar
                    .Text = "【" & Thing_Data & "】" & dataView_Nen.Item(Thing_Count).Item("出来事")
                    .AutoSize = True
                    .Visible = True
                    .BringToFront()
                End With
                pnlMain.Controls.Add(lblThing)

                '年数備考
                lblNenBikou = New Label
                With lblNenBikou
                    ' Every note label of a year shares the name lblNenBikou plus the year index;
                    ' lookup by name returns the first one added, which belongs to the year's
                    ' first event.
                    .Name = "lblNenBikou" & lblNen_Count
                    .Location = New Point(NENBIKOU_LEFT, lblThing.Top)
                    .BackColor = Color.White
                    If IsDBNull(dataView_Nen.Item(Thing_Count).Item("年数備考")) Then
                        .Text = ""
                        ' Under Mono a 0 px wide label stops the labels added before it from painting.
                        .MinimumSize = New Size(1, 0)
                    Else
                        .Text = dataView_Nen.Item(Thing_Count).Item("年数備考")
                    End If
                    .AutoSize = True
                    .Visible = True
                    .BringToFront()
                End With
                pnlMain.Controls.Add(lblNenBikou)

                '地域
                If IsDBNull(dataView_Nen.Item(Thing_Count).Item("地域")) = False Then
                    lblArea = New Label
                    With lblArea
                        .Location = New Point(AREA_LEFT, lblThing.Top)
                        .ForeColor = Color.White
                        Cmd.Parameters.Clear() : Cmd.Parameters.AddWithValue("ID", CInt(dataView_Nen.Item(Thing_Count).Item("地域")))
                        Cmd.CommandText = "SELECT 色 FROM 地域 WHERE ID = ?" : Color_Number = Cmd.ExecuteScalar
                        Red = Color_Number Mod 256
                        Green = (Color_Number \ 256) Mod 256
                        Blue = Color_Number \ 65536
                        .BackColor = Color.FromArgb(Red, Green, Blue)
                        Cmd.CommandText = "SELECT 地域 FROM 地域 WHERE ID = ?" : Thing_Data = Cmd.ExecuteScalar
                        .Text = Thing_Data
                        .AutoSize = True
                        .Visible = True
                        .BringToFront()
                    End With
                    pnlMain.Controls.Add(lblArea)
                End If


            Next
            lblNen_Count += 1

        Next
        Cn.Close()

        ' BC_Show makes a label only for each listed year, with THING_ONLY set or not.
        Nen_Count = lblNen_Count
        'pnlMainサイズの設定
        pnlMain.Size = New System.Drawing.Size(SCREEN_WIDTH, Nen_Count * (YEAR_HEIGHT * ONE_YEAR_COUNT + YOHAKU))
        picBack.Size = pnlMain.Size '背景ビットマップのサイズを同じに

        '縦方向スクロールバーの調整
        vsbMain.Maximum = pnlMain.Height - Me.ClientSize.Height + SplitButtom.Height + hsbMain.Height + vsbMain.LargeChange
        '横方向スクロールの調整
        hsbMain.Maximum = pnlMain.Width - Me.ClientSize.Width + vsbMain.Width + hsbMain.LargeChange
        '一頁で０～最大まで行ったなら、消す
        If vsbMain.LargeChange >= vsbMain.Maximum Then
            vsbMain.Enabled = False
        End If

        vsbMain.SendToBack()
        pnlMain.SendToBack()
        picBack.SendToBack()
        vsbMain.Focus()

    End Sub

    ''' <summary>
    ''' Rewrites each B.C. year label's text in scaled form and adds a unit prefix to the matching
    ''' note label, reading the true year from Tag because Text changes here.
    ''' </summary>
    Private Sub BC_Nen()
        Dim Nen_Index As Integer
        For Nen_Index = 0 To lblNen_Count - 1
            Dim Nen As Integer = pnlMain.Controls.Item("lblNen" & Nen_Index).Tag

            ' Integer division truncates toward zero, so the sign survives the scaling; for
            ' example -25000 becomes -25 and its text becomes "BC25", while -300000000 becomes
            ' -30.
            If Math.Abs(Nen) \ 100000000 > 0 Then
                pnlMain.Controls.Item("lblNen" & Nen_Index).Text = Nen \ 10000000
            ElseIf Math.Abs(Nen) \ 10000 > 0 Then
                pnlMain.Controls.Item("lblNen" & Nen_Index).Text = Nen \ 1000
            End If
            ' The minus sign of the negative years becomes the BC prefix; a year of 0 has no minus
            ' sign and stays "0".
            pnlMain.Controls.Item("lblNen" & Nen_Index).Text = Replace(pnlMain.Controls.Item("lblNen" & Nen_Index).Text, "-", "BC")


            ' The thresholds match the scaling above: years at or below -100000000 get "千万" in
            ' front of their note and years at or below -10000 get "千".
            If Nen <= -100000000 Then
                pnlMain.Controls.Item("lblNenBikou" & Nen_Index).Text = "千万" & pnlMain.Controls.Item("lblNenBikou" & Nen_Index).Text
            ElseIf Nen <= -10000 Then
                pnlMain.Controls.Item("lblNenBikou" & Nen_Index).Text = "千" & pnlMain.Controls.Item("lblNenBikou" & Nen_Index).Text
            End If

        Next
    End Sub


    ''' <summary>
    ''' Creates the year label in the next free slot, whose Top is lblNen_Count times the slot
    ''' height; for example with 65 px slots the third label (count 2) sits at 130.
    ''' </summary>
    Private Sub lblNen_Make(ByVal Nen As Integer)
        Dim lblNen As New Label 'ラベルを作る
        With lblNen
            .Name = "lblNen" & lblNen_Count
            .Location = New Point(NEN_LEFT, lblNen_Count * (YEAR_HEIGHT * ONE_YEAR_COUNT + YOHAKU))
            .BackColor = Color.White
            ' Tag keeps the numeric year while Text may later be rewritten by BC_Nen, so all code
            ' that needs the year reads Tag.
            .Text = Nen
            .Tag = Nen
            .AutoSize = True
            .Visible = True
            .BringToFront()
        End With
        ' Handlers are attached per label because the labels are made at run time.
        AddHandler lblNen.MouseHover, AddressOf lblNen_MouseHover
        AddHandler lblNen.MouseLeave, AddressOf lblNen_MouseLeave


        pnlMain.Controls.Add(lblNen)

    End Sub


    ''' <summary>
    ''' Draws into a new bitmap sized to pnlMain: a vertical divider, column borders in the split
    ''' views, and a horizontal line above each year slot that is thicker where the hundreds value
    ''' of the year changes.
    ''' </summary>
    Private Sub Draw_Line()
        Dim Thing_Count As Integer
        Dim Line_Height As Integer
        Dim g As Graphics
        Dim Line_Pen, Century_Pen As Pen
        Dim lbl As Label

        '線を描く場所の指定
        With picBack
            .Image = New Bitmap(pnlMain.Width, pnlMain.Height)
            g = Graphics.FromImage(.Image)
        End With


        Line_Pen = New Pen(Color.LightGray, 1)
        Century_Pen = New Pen(Color.Black, 2)

        ' The "すべて" view divides at the area column; the split views divide at the event area and
        ' at the right edge of each header label.
        If MODE_SHOW = "すべて" Then
            g.DrawLine(Line_Pen, AREA_LEFT, 0, AREA_LEFT, pnlMain.Height)
        Else
            g.DrawLine(Line_Pen, THING_LEFT, 0, THING_LEFT, pnlMain.Height)
            For Each lbl In SplitTop.Panel1.Controls.Item("pnlHead").Controls
                g.DrawLine(Line_Pen, lbl.Left + lbl.Width, 0, lbl.Left + lbl.Width, pnlMain.Height)
            Next
        End If


        For Thing_Count = 0 To lblNen_Count - 1
            ' The line sits 2 px above each year label, inside the YOHAKU gap.
            Line_Height = pnlMain.Controls.Item("lblNen" & Thing_Count).Top - 2
            ' Integer division truncates, so 1599 and 1600 give 15 and 16 and a black 2 px line is
            ' drawn between them; with THING_ONLY this also catches a century change across
            ' skipped years.
            If Thing_Count > 0 AndAlso CInt(pnlMain.Controls.Item("lblNen" & Thing_Count).Tag) \ 100 <> CInt(pnlMain.Controls.Item("lblNen" & Thing_Count - 1).Tag) \ 100 Then
                g.DrawLine(Century_Pen, 0, Line_Height, picBack.Width, Line_Height)
            Else
                g.DrawLine(Line_Pen, 0, Line_Height, picBack.Width, Line_Height)
            End If
        Next
        ' Pens and the Graphics object are disposed here; the bitmap stays on picBack for
        ' Age_Paint.
        Line_Pen.Dispose() : Century_Pen.Dispose() : g.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the ages for AGE_JUNLE into dgvAge, colors each age name cell, and paints a colored
    ''' band in the leftmost NEN_LEFT pixels of picBack for each run of year labels that falls
    ''' inside an age.
    ''' </summary>
    Private Sub Age_Paint()
        Dim Cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MDB_FILE)
        Dim Nen As Integer
        Dim Cmd As OleDbCommand = Cn.CreateCommand '新しいSQL文
        Dim Ada As New OleDbDataAdapter(Cmd)       'データアダプター
        Dim Table_Age As New DataTable
        Cmd.CommandText = "SELECT * FROM 時代 WHERE ジャンル = ? ORDER BY 開始年"
        Cmd.Parameters.AddWithValue("ジャンル", AGE_JUNLE)
        ' The ages are sorted by start year, and the band loop relies on this order to find the
        ' first matching age for a label.
        Ada.Fill(Table_Age)

        Dim dgvCol As DataGridViewColumn
        Dim dgvRow As DataGridViewRow

        'DataGridViewのデータソースの設定をする
        With dgvAge
            .DataSource = Table_Age 'データのバインド
            .Columns.Item("ID").Visible = False
            .Columns.Item("ジャンル").Visible = False
            .Columns.Item("背景色").Visible = False
            .Columns.Item("文字色").Visible = False
            .Columns.Item("開始年").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("終了年").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With
        'ソートを禁止する
        For Each dgvCol In dgvAge.Columns
            dgvCol.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dim colorNumber As Long
        Dim Red, Green, Blue As Integer

        ' Background and text colors use the same packed-integer decoding as the event labels and
        ' are stored in the cell styles of the 時代 column, where the band loop reads them.
        For Each dgvRow In dgvAge.Rows
            colorNumber = dgvAge.Item("背景色", dgvRow.Index).Value
            Red = colorNumber Mod 256
            Green = (colorNumber \ 256) Mod 256
            Blue = colorNumber \ 65536
            dgvAge.Item("時代", dgvRow.Index).Style.BackColor = Color.FromArgb(Red, Green, Blue)

            colorNumber = dgvAge.Item("文字色", dgvRow.Index).Value
            Red = colorNumber Mod 256
            Green = (colorNumber \ 256) Mod 256
            Blue = colorNumber \ 65536
            dgvAge.Item("時代", dgvRow.Index).Style.ForeColor = Color.FromArgb(Red, Green, Blue)
        Next


        Dim Start_Nen, End_Nen, i As Integer
        Dim Ue, Sita As Integer
        Dim Start_Index As Integer

        Dim g As Graphics
        Dim Age_Brush As SolidBrush


        ' The loop index i is advanced inside the body when an age matches, so labels covered by
        ' one band are not checked again.
        For i = 0 To lblNen_Count - 1
            Nen = pnlMain.Controls.Item("lblNen" & i).Tag
            For Each dgvRow In dgvAge.Rows
                Start_Nen = dgvAge.Item("開始年", dgvRow.Index).Value
                End_Nen = dgvAge.Item("終了年", dgvRow.Index).Value
                ' Start year is inclusive and end year exclusive; for example an age from 1500 to
                ' 1503 over labels 1500 to 1504 covers indexes 0 to 2 and stops at i = 3.
                If Nen >= Start_Nen AndAlso Nen < End_Nen Then
                    Start_Index = i
                    ' Walks forward until a label's year reaches the end year or the labels run
                    ' out; i then points just past the band.
                    While Nen < End_Nen
                        i += 1
                        If i = lblNen_Count Then Exit While
                        Nen = pnlMain.Controls.Item("lblNen" & i).Tag
                    End While

                    ' The band runs from the first covered slot's top to the top of the slot at i;
                    ' for example with 65 px slots, indexes 0 to 2 give Ue 0 and Sita 195.
                    Ue = Start_Index * (YEAR_HEIGHT * ONE_YEAR_COUNT + YOHAKU)
                    Sita = i * (YEAR_HEIGHT * ONE_YEAR_COUNT + YOHAKU)
                    g = Graphics.FromImage(picBack.Image)
                    Age_Brush = New SolidBrush(dgvAge.Item("時代", dgvRow.Index).Style.BackColor)
                    g.FillRectangle(Age_Brush, New Rectangle(0, Ue, NEN_LEFT, Sita - Ue))
                    Age_Brush.Dispose() : g.Dispose()
                End If
                ' After the last label has been covered there is nothing left to compare, so both
                ' loops end.
                If i = lblNen_Count Then Exit For
            Next
        Next


    End Sub

    ''' <summary>
    ''' Hovering a year label highlights it and filters the grid in the bottom pane to that year's
    ''' events.
    ''' </summary>
    Private Sub lblNen_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dataTable_Nen As DataTable = CType(dgvNen.DataSource, DataTable)
        Dim dataView_Nen As DataView = dataTable_Nen.DefaultView 'ビューを作る
        Dim SQL As String = ""
        Dim lblNen As Label = CType(sender, Label)
        lblNen.BackColor = Color.GreenYellow
        Dim Nen As Integer = lblNen.Tag
        SQL = "年数 = " & Nen
        ' This reuses the same DefaultView the show routines filtered, so the grid shows only this
        ' year until another label is hovered.
        dataView_Nen.RowFilter = SQL '年数を絞る
        dgvNen.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
    End Sub

    Private Sub lblNen_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lblNen As Label = CType(sender, Label)
        lblNen.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Clicks on the background return focus to the vertical scroll bar, as the layout routines
    ''' also do.
    ''' </summary>
    Private Sub picBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBack.Click
        vsbMain.Focus()
    End Sub
End Class
