''' <summary>
''' Shows frmTitle over a data file with a fifth region added. Checks that the region and genre
''' lists are read from the file with すべて first, and that the era genre and span have their
''' defaults.
''' </summary>
Public Class TitleTests

    <Fact>
    Public Sub StartFillsTheListsFromTheDataFile()
        Using Data As New TestData, Title As New frmTitle
            Data.Query("INSERT INTO 地域 VALUES (5, 'オセアニア', 255)")
            Title.Show()

            Assert.Equal({"すべて", "日本", "中国", "ヨーロッパ", "アメリカ", "オセアニア"}, Title.cboArea.Items.Cast(Of Object).Select(Function(x) CStr(x)))
            Assert.Equal({"すべて", "政治", "文化", "戦争", "科学"}, Title.cboJunle.Items.Cast(Of Object).Select(Function(x) CStr(x)))
            Assert.Equal("日本史", Title.cboAgeJunle.Text)
            Assert.Equal("   0年　～　 500年", Title.cboHani.Text)
        End Using
    End Sub
End Class
