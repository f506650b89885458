''' <summary>
''' Fills the area, genre and era-genre combo boxes from an Access database, and lets the user pick
''' a year span and a grouping mode with radio buttons. On Start, the choices are written to shared
''' variables (MODE_NEN, START_YEAR, END_YEAR, THING_ONLY, MODE_SHOW, SELECTED_AREA, SELECTED_JUNLE,
''' AGE_JUNLE), and frmMain is then shown modally. DATA0 is cleared before that dialog and read
''' after it closes. Area_Index and Junle_Index turn combo positions into database IDs, with
''' position 0 standing for all (-1).
''' </summary>
Public Class frmTitle

    Private Area_Index() As Integer
    Private Junle_Index() As Integer

    Private Sub frmTitle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection is never opened here because OleDbDataAdapter.Fill opens and closes a
        ' closed connection by itself.
        Dim cnHistory As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MDB_FILE)
        Dim cmHistory As System.Data.OleDb.OleDbCommand
        Dim daHistory As System.Data.OleDb.OleDbDataAdapter
        Dim dtJunle As New System.Data.DataTable
        Dim dtArea As New System.Data.DataTable
        Dim dtAgeJunle As New System.Data.DataTable
        Dim i As Integer

        cmHistory = cnHistory.CreateCommand
        ' One command and one adapter serve all three queries, so CommandText must be set before
        ' each Fill.
        daHistory = New System.Data.OleDb.OleDbDataAdapter(cmHistory)

        '地域
        cmHistory.CommandText = "SELECT * FROM 地域 ORDER BY ID"
        daHistory.Fill(dtArea)

        ' ReDim takes an inclusive upper bound, so 3 rows give indices 0..3, one for each combo
        ' item including すべて.
        ReDim Area_Index(dtArea.Rows.Count)

        cboArea.Items.Add("すべて")
        '「すべて」というインデックスと1～にひもづける
        Area_Index(0) = -1

        For i = 0 To dtArea.Rows.Count - 1
            cboArea.Items.Add(dtArea.Rows(i).Item("地域"))
            ' Combo item i+1 maps to row i's ID. If the first row has ID 5, selecting item 1 gives
            ' 5.
            Area_Index(i + 1) = dtArea.Rows(i).Item("ID")
        Next i
        cboArea.SelectedIndex = 0

        'ジャンル
        cmHistory.CommandText = "SELECT * FROM ジャンル ORDER BY ID"
        daHistory.Fill(dtJunle)

        ReDim Junle_Index(dtJunle.Rows.Count)

        cboJunle.Items.Add("すべて")
        '「すべて」というインデックスと1～にひもづける
        Junle_Index(0) = -1

        For i = 0 To dtJunle.Rows.Count - 1
            cboJunle.Items.Add(dtJunle.Rows(i).Item("ジャンル"))
            Junle_Index(i + 1) = dtJunle.Rows(i).Item("ID")
        Next i
        cboJunle.SelectedIndex = 0

        '時代ジャンル
        cmHistory.CommandText = "SELECT * FROM 時代ジャンル ORDER BY ID"
        daHistory.Fill(dtAgeJunle)
        ' This table stays bound as the DataSource and is not disposed below, unlike dtArea and
        ' dtJunle, whose values are added to Items.
        cboAgeJunle.DataSource = dtAgeJunle
        cboAgeJunle.DisplayMember = "ジャンル"
        cboAgeJunle.ValueMember = "ID"

        cboJunle.SelectedIndex = 0

        '使用後破棄
        dtArea.Dispose()
        dtJunle.Dispose()
        daHistory.Dispose()
        cnHistory.Dispose()
    End Sub

    Private Sub rdbNendai_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb500.CheckedChanged, rdb100.CheckedChanged, rdbBC.CheckedChanged

        Dim i As Integer

        cboHani.Items.Clear()

        If rdb500.Checked = True Then
            cboHani.Enabled = True
            ' Builds 5 ranges, from 0–500 up to 2000–2500. Right(Space(3) & i, 4) pads each year
            ' to width 4, for example "   0" and " 500".
            For i = 0 To 2000 Step 500
                cboHani.Items.Add(Strings.Right(Space(3) & i, 4) & "年　～　" & Strings.Right(Space(3) & i + 500, 4) & "年")
            Next i
            cboHani.SelectedIndex = 0

            rdbNen_All.Enabled = True
            rdbAreaDiv.Enabled = True
            rdbJunleDiv.Enabled = True
        ElseIf rdb100.Checked = True Then
            cboHani.Enabled = True
            ' Builds 25 ranges, from 0–100 up to 2400–2500.
            For i = 0 To 2400 Step 100
                cboHani.Items.Add(Strings.Right(Space(3) & i, 4) & "年　～　" & Strings.Right(Space(3) & i + 100, 4) & "年")
            Next i
            cboHani.SelectedIndex = 0

            rdbNen_All.Enabled = True
            rdbAreaDiv.Enabled = True
            rdbJunleDiv.Enabled = True
        ElseIf rdbBC.Checked = True Then
            ' BC mode has no year range, so it forces the part-only option and ungrouped display
            ' and disables the choices that don't apply.
            cboHani.Enabled = False
            rdbNen_All.Enabled = False
            rdbNen_Part.Checked = True
            rdbAreaDiv.Enabled = False
            rdbJunleDiv.Enabled = False

            rdbAll.Checked = True
        End If
    End Sub

    Private Sub rdbBunrui_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAll.CheckedChanged, rdbAreaDiv.CheckedChanged, rdbJunleDiv.CheckedChanged

        ' Only the ungrouped mode allows filtering by area or genre.
        If rdbAll.Checked = True Then
            cboArea.Enabled = True
            cboJunle.Enabled = True
        ElseIf rdbAreaDiv.Checked = True Then
            cboArea.Enabled = False
            cboJunle.Enabled = False
        ElseIf rdbJunleDiv.Checked = True Then
            cboArea.Enabled = False
            cboJunle.Enabled = False
        End If

    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        If rdb500.Checked = True Then
            MODE_NEN = 500
            ' The year is derived from the list position. In 500 mode, index 2 gives 1000 to 1500,
            ' which matches the label built in rdbNendai_CheckedChanged.
            START_YEAR = cboHani.SelectedIndex * 500
            END_YEAR = START_YEAR + 500
        ElseIf rdb100.Checked = True Then
            MODE_NEN = 100
            START_YEAR = cboHani.SelectedIndex * 100
            END_YEAR = START_YEAR + 100
        ElseIf rdbBC.Checked = True Then
            MODE_NEN = -1
            START_YEAR = 0
            END_YEAR = 0
        End If

        THING_ONLY = rdbNen_Part.Checked

        If rdbAll.Checked = True Then
            MODE_SHOW = "すべて"
            SELECTED_AREA = Area_Index(cboArea.SelectedIndex)
            SELECTED_JUNLE = Junle_Index(cboJunle.SelectedIndex)

        ElseIf rdbAreaDiv.Checked = True Then
            MODE_SHOW = "地域"
            ' When grouping by area or genre, both filters are reset to -1, meaning all.
            SELECTED_AREA = -1
            SELECTED_JUNLE = -1
        ElseIf rdbJunleDiv.Checked = True Then
            MODE_SHOW = "ジャンル"
            SELECTED_AREA = -1
            SELECTED_JUNLE = -1
        End If

        ' SelectedValue is the ID column, because ValueMember is set to "ID" at load.
        AGE_JUNLE = CInt(cboAgeJunle.SelectedValue)

        'データ０件かどうかのフラグクリア
        DATA0 = False

        Dim dlgMain As New frmMain
        ' ShowDialog blocks, so the DATA0 check below runs only after frmMain closes.
        dlgMain.ShowDialog()
        dlgMain.Dispose()

        'データ０件かどうか
        If DATA0 = True Then
            MsgBox("該当するデータがありませんでした。", MsgBoxStyle.Information, "みんなの歴史")
        End If

    End Sub

    Private Sub btnHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistory.Click

        Dim dlgData As New frmData
        dlgData.ShowDialog()
        dlgData.Dispose()

    End Sub
End Class
