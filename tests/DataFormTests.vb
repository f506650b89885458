''' <summary>
''' Tests frmData, the grid editor for the 歴史 table, against a throwaway data file. Each test seeds
''' events through TestData, shows the form, and then works the grid's DataTable, its cells or its
''' buttons. It then checks the grid, or reads the file back with TestData.Query. The cases cover
''' load order and the lookup columns, saving with OK, discarding with Close, filtering, and the
''' required-field check.
''' </summary>
Public Class DataFormTests

    ''' <summary>
    ''' Reads the 出来事 cell of each grid row in display order, skipping the blank new-row placeholder
    ''' the grid keeps at the end.
    ''' </summary>
    Private Shared Function Events(ByVal Form As frmData) As String()
        Return Form.dgvData.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("出来事").Value)).ToArray()
    End Function

    <Fact>
    Public Sub LoadShowsEveryRowOrderedWithLookupColumns()
        Using Data As New TestData, Form As New frmData
            Data.AddEvent(1600, 1, 3, "関ヶ原の戦い")
            Data.AddEvent(1543, 1, 4, "鉄砲伝来")
            Data.AddEvent(1600, 1, 1, "同年の政治")
            Form.Show()

            ' Rows are sorted by year, 1543 before the two 1600 rows. Among those, 同年の政治 comes
            ' first although it was inserted later, so insertion order does not settle ties.
            Assert.Equal({"鉄砲伝来", "同年の政治", "関ヶ原の戦い"}, Events(Form))
            Assert.False(Form.dgvData.Columns("ID").Visible)
            Dim Area As DataGridViewComboBoxColumn = Form.dgvData.Columns("地域")
            Assert.Equal("地域", Area.DisplayMember)
            ' The region lookup holds the four regions of the shipped data.sql, the same four
            ' TitleTests lists.
            Assert.Equal(4, CType(Area.DataSource, DataTable).Rows.Count)
            Assert.IsType(Of DataGridViewComboBoxColumn)(Form.dgvData.Columns("ジャンル"))
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesNewChangedAndDeletedRows()
        Using Data As New TestData, Form As New frmData
            Data.AddEvent(1600, 1, 3, "関ヶ原の戦い")
            Data.AddEvent(1543, 1, 4, "鉄砲伝来")
            Form.Show()
            Dim History As DataTable = Form.dgvData.DataSource
            ' Values go in column order: ID is left empty for the database to assign, then 年数,
            ' 年数備考, 地域, ジャンル and 出来事.
            History.Rows.Add(Nothing, 1853, "6月", 4, 1, "黒船来航")
            History.Select("出来事 = '鉄砲伝来'")(0)("年数") = 1542
            History.Select("出来事 = '関ヶ原の戦い'")(0).Delete()
            ' A note still being typed into the current cell is saved as well.
            Form.dgvData.CurrentCell = Form.dgvData("年数備考", 0)
            Form.dgvData.BeginEdit(True)
            ' This text stays uncommitted in the editing control, so the check on 年数備考 passes only
            ' if OK commits the open edit before saving. Row 0 is 鉄砲伝来 because the grid is sorted
            ' by year.
            Form.dgvData.EditingControl.Text = "8月"

            Form.btnOK.PerformClick()

            Assert.True(Form.IsDisposed)
            Assert.Equal("8月", Data.Query("SELECT 年数備考 FROM 歴史 WHERE 出来事 = ? AND 年数 = ?", "鉄砲伝来", 1542))
            ' SQLite returns integers as Int64, hence the Long literals. The ID IS NOT NULL clause
            ' shows the added row was given an ID.
            Assert.Equal(1853L, Data.Query("SELECT 年数 FROM 歴史 WHERE 出来事 = ? AND 年数備考 = ? AND 地域 = ? AND ジャンル = ? AND ID IS NOT NULL", "黒船来航", "6月", 4, 1))
            Assert.Equal(1542L, Data.Query("SELECT 年数 FROM 歴史 WHERE 出来事 = ?", "鉄砲伝来"))
            Assert.Equal(0L, Data.Query("SELECT COUNT(*) FROM 歴史 WHERE 出来事 = ?", "関ヶ原の戦い"))
        End Using
    End Sub

    <Fact>
    Public Sub CancelWritesNothing()
        Using Data As New TestData, Form As New frmData
            Data.AddEvent(1543, 1, 4, "鉄砲伝来")
            Form.Show()
            Dim History As DataTable = Form.dgvData.DataSource
            History.Rows.Add(Nothing, 1853, Nothing, 4, 1, "黒船来航")
            History.Rows(0)("年数") = 1542

            ' Close drops both the added row and the changed year, leaving the file as seeded.
            Form.btnClose.PerformClick()

            Assert.True(Form.IsDisposed)
            Assert.Equal(1L, Data.Query("SELECT COUNT(*) FROM 歴史"))
            Assert.Equal(1543L, Data.Query("SELECT 年数 FROM 歴史"))
        End Using
    End Sub

    <Fact>
    Public Sub FilterByRegionOrGenreThenShowAll()
        Using Data As New TestData, Form As New frmData
            Data.AddEvent(1600, 1, 3, "関ヶ原の戦い")
            Data.AddEvent(1644, 2, 1, "明の滅亡")
            Data.AddEvent(1789, 3, 1, "フランス革命")
            Form.Show()

            ' The key is a Long, the type SQLite integers come back as. Region 2 keeps only 明の滅亡.
            Form.cboArea.SelectedValue = 2L
            Form.btnFilter.PerformClick()
            Assert.Equal({"明の滅亡"}, Events(Form))

            Form.optJunle.Checked = True
            Assert.True(Form.cboJunle.Visible)
            Assert.False(Form.cboArea.Visible)
            Form.cboJunle.SelectedValue = 1L
            Form.btnFilter.PerformClick()
            ' Genre 1 matches two rows, listed by year: 1644, then 1789.
            Assert.Equal({"明の滅亡", "フランス革命"}, Events(Form))

            Form.btnAll.PerformClick()
            Assert.Equal(3, Events(Form).Length)
        End Using
    End Sub

    <Fact>
    Public Sub RequiredFieldsAreChecked()
        Using Data As New TestData, Form As New frmData
            Data.AddEvent(1543, 1, 4, "鉄砲伝来")
            Form.Show()
            Dim Row As DataRow = CType(Form.dgvData.DataSource, DataTable).Rows(0)
            ' Mono's grid never raises RowValidating itself, so the test raises it as a grid does
            ' when the current row is left.
            Dim Leave As Func(Of String) =
                Function()
                    Dim Args As New DataGridViewCellCancelEventArgs(0, 0)
                    Dim Message As String = Nothing
                    ' OnRowValidating is protected, so it is reached through reflection.
                    ' WhileModal catches any message box it shows, keeps its text and closes it.
                    TestData.WhileModal(Form, Sub() GetType(DataGridView).GetMethod("OnRowValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form.dgvData, {Args}),
                                        Function(Dialog)
                                            Message = TestData.MessageText(Dialog)
                                            Return True
                                        End Function)
                    ' Leaving the row must be cancelled exactly when a message is shown; a fully
                    ' filled row passes silently.
                    Assert.Equal(Message IsNot Nothing, Args.Cancel)
                    Return Message
                End Function

            Assert.Null(Leave())
            For Each Column As String In {"年数", "地域", "ジャンル", "出来事"}
                Dim Value As Object = Row(Column)
                ' Blanking any one of the four required columns gives the same message naming all
                ' four. The value is put back afterwards, so each pass tests a single empty
                ' column.
                Row(Column) = DBNull.Value
                Assert.Equal("「年数」・「地域」・「ジャンル」・「出来事」は必須です", Leave())
                Row(Column) = Value
            Next
        End Using
    End Sub
End Class
