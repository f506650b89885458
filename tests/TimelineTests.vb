''' <summary>
''' Tests frmMain, the timeline that frmTitle's start button opens. Each test seeds events and sets
''' options on a fresh title screen; OpenTimeline then clicks the button and hands the timeline to a
''' check once loading is done, or returns the message box shown instead. Checks find labels in
''' pnlMain by position, where a year row starts at its lblNen label's Top and slots below it are
''' lblHeight.Height apart. Colours are read off the picBack bitmap.
''' </summary>
Public Class TimelineTests

    ''' <summary>
    ''' Sets the options on a title screen of the test's own, clicks 年表作成 and hands the loaded
    ''' timeline to Check before closing it; returns the text of the message shown afterwards.
    ''' </summary>
    Private Shared Function OpenTimeline(ByVal Choose As Action(Of frmTitle), ByVal Check As Action(Of frmMain)) As String
        ' A new title screen per call, disposed by Using, keeps one test's options from reaching
        ' the next.
        Using Title As New frmTitle
            Title.Show()
            Choose(Title)
            Dim Message As String = Nothing
            TestData.WhileModal(Title, Sub() Title.btnStart.PerformClick(),
                                Function(Dialog)
                                    ' Any form other than the timeline is taken for a message box:
                                    ' its text is kept and the box is closed.
                                    If TypeOf Dialog IsNot frmMain Then
                                        Message = TestData.MessageText(Dialog)
                                        Return True
                                    End If
                                    Dim Timeline As frmMain = Dialog
                                    ' Returning False leaves the timeline open for the next timer
                                    ' tick to look again. Check runs only once the timeline is
                                    ' visible and lblLoad is hidden.
                                    If Not Timeline.Visible OrElse Timeline.lblLoad.Visible Then Return False
                                    Check(Timeline)
                                    Return True
                                End Function)
            ' Stays Nothing when no message box appeared.
            Return Message
        End Using
    End Function

    ''' <summary>The labels on the timeline at a year label's row, slot Slot below it.</summary>
    Private Shared Function At(ByVal Timeline As frmMain, ByVal Index As Integer, Optional ByVal Slot As Integer = 0) As Dictionary(Of Integer, Label)
        ' For example, slot 2 of row 1 is lblNen1's Top plus two label heights.
        Dim Top As Integer = Timeline.pnlMain.Controls("lblNen" & Index).Top + Timeline.lblHeight.Height * Slot
        ' Labels 20 px or less from the left are skipped, and the rest at exactly this Top are
        ' keyed by Left. Two such labels sharing a Left would make ToDictionary throw.
        Return Timeline.pnlMain.Controls.OfType(Of Label)().Where(Function(l) l.Top = Top AndAlso l.Left > 20).ToDictionary(Function(l) l.Left)
    End Function

    ''' <summary>The 100-year span 1600 to 1700, showing only the years with events.</summary>
    Private Shared Sub Choose1600s(ByVal Title As frmTitle)
        Title.rdb100.Checked = True
        ' Index 16 of the 100-year list is 1600 to 1700, as the window title in
        ' OnlyYearsWithEventsOfA100YearSpan shows.
        Title.cboHani.SelectedIndex = 16
        Title.rdbNen_Part.Checked = True
    End Sub

    Private Shared Function YearCount(ByVal Timeline As frmMain) As Integer
        ' Note labels, named lblNenBikou, also start with lblNen and are excluded, leaving one
        ' label per shown year.
        Return Timeline.pnlMain.Controls.OfType(Of Label)().Count(Function(l) l.Name.StartsWith("lblNen") AndAlso Not l.Name.StartsWith("lblNenBikou"))
    End Function

    <Fact>
    Public Sub AllYearsOfA500YearSpan()
        Using Data As New TestData
            Data.AddEvent(1600, 1, 3, "関ヶ原の戦い", "9月")
            Data.AddEvent(1603, 1, 1, "江戸幕府")
            ' With the default 500-year step, index 3 is 1500 to 2000 (index 0 is 0 to 500), and
            ' every year is shown.
            OpenTimeline(Sub(Title) Title.cboHani.SelectedIndex = 3,
                         Sub(Timeline)
                             Assert.Equal("1500年　～　2000年", Timeline.Text)
                             ' 1500 through 2000 inclusive is 501 years.
                             Assert.Equal(501, YearCount(Timeline))
                             Dim Year As Control = Timeline.pnlMain.Controls("lblNen100")
                             Assert.Equal("1600", Year.Text)
                             ' Each year row is four label heights plus 5 px and row 0 starts at
                             ' 0, so 1600, row 100, starts at 100 times that.
                             Assert.Equal(100 * (Timeline.lblHeight.Height * 4 + 5), Year.Top)
                             Dim Row As Dictionary(Of Integer, Label) = At(Timeline, 100)
                             ' In a row, the note sits at x 50 and the region at 120 with its
                             ' colour as background. The event is at 170, prefixed by its genre in
                             ' brackets and drawn in the genre's colour.
                             Assert.Equal("9月", Row(50).Text)
                             Assert.Equal("日本", Row(120).Text)
                             Assert.Equal(Color.FromArgb(128, 0, 0).ToArgb(), Row(120).BackColor.ToArgb())
                             Assert.Equal("【戦争】関ヶ原の戦い", Row(170).Text)
                             Assert.Equal(Color.FromArgb(128, 0, 128).ToArgb(), Row(170).ForeColor.ToArgb())
                             ' The line above a year is thick where the century changes.
                             Dim Back As Bitmap = Timeline.picBack.Image
                             ' x 300, 2 px above a year's Top, lies on the separator line. 1600
                             ' begins a century and 1601 does not.
                             Assert.Equal(Color.Black.ToArgb(), Back.GetPixel(300, Year.Top - 2).ToArgb())
                             Assert.Equal(Color.LightGray.ToArgb(), Back.GetPixel(300, Timeline.pnlMain.Controls("lblNen101").Top - 2).ToArgb())
                         End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub OnlyYearsWithEventsOfA100YearSpan()
        Using Data As New TestData
            Data.AddEvent(1600, 1, 3, "関ヶ原の戦い")
            Data.AddEvent(1603, 1, 1, "江戸幕府")
            OpenTimeline(AddressOf Choose1600s,
                         Sub(Timeline)
                             Assert.Equal("1600年　～　1700年", Timeline.Text)
                             Assert.Equal(2, YearCount(Timeline))
                             Dim Year As Control = Timeline.pnlMain.Controls("lblNen1")
                             Assert.Equal("1603", Year.Text)
                             ' The second shown row, 1603, starts 15 label heights plus 5 px down,
                             ' whereas row 1 of the 500-year views starts at 4 heights plus 5.
                             Assert.Equal(Timeline.lblHeight.Height * 15 + 5, Year.Top)
                             Assert.Equal("【政治】江戸幕府", At(Timeline, 1)(170).Text)
                         End Sub)
        End Using
    End Sub

    <Theory>
    <InlineData(1, 0, "【政治】江戸幕府|【戦争】関ヶ原の戦い")>
    <InlineData(0, 3, "【戦争】関ヶ原の戦い|【戦争】明軍の出兵")>
    <InlineData(1, 3, "【戦争】関ヶ原の戦い")>
    Public Sub RegionAndGenreFilters(ByVal Area As Integer, ByVal Junle As Integer, ByVal Expected As String)
        Using Data As New TestData
            Data.AddEvent(1600, 1, 3, "関ヶ原の戦い")
            Data.AddEvent(1600, 1, 1, "江戸幕府")
            Data.AddEvent(1600, 2, 3, "明軍の出兵")
            Data.AddEvent(1600, 3, 1, "東インド会社")
            OpenTimeline(Sub(Title)
                             Choose1600s(Title)
                             Title.cboArea.SelectedIndex = Area
                             Title.cboJunle.SelectedIndex = Junle
                         End Sub,
                         Sub(Timeline)
                             ' Only event labels start with 【, and sorting by Top puts them in
                             ' slot order.
                             Dim Shown As String() = Timeline.pnlMain.Controls.OfType(Of Label)().Where(Function(l) l.Text.StartsWith("【")).OrderBy(Function(l) l.Top).Select(Function(l) l.Text).ToArray()
                             Assert.Equal(Expected.Split("|"c), Shown)
                         End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AYearWithMoreEventsThanFitEndsWithNado()
        Using Data As New TestData
            For i As Integer = 1 To 4
                Data.AddEvent(1600, 1, 1, "四件目まで" & i)
            Next
            For i As Integer = 1 To 5
                Data.AddEvent(1601, 1, 1, "五件目まで" & i)
            Next
            OpenTimeline(Sub(Title)
                             Title.cboHani.SelectedIndex = 3
                             Title.rdbNen_Part.Checked = True
                         End Sub,
                         Sub(Timeline)
                             ' Four events exactly fill 1600's four slots, so slot 3 holds the
                             ' fourth event.
                             Assert.Equal("【政治】四件目まで4", At(Timeline, 0, 3)(170).Text)
                             Assert.Equal("【政治】五件目まで3", At(Timeline, 1, 2)(170).Text)
                             ' For 1601's five events, slots 0 to 2 take the first three and slot
                             ' 3 holds など... at x 171; the fourth and fifth are not drawn.
                             Assert.Equal("など...", At(Timeline, 1, 3)(171).Text)
                             Assert.Equal(0, Timeline.pnlMain.Controls.OfType(Of Label)().Count(Function(l) l.Text.EndsWith("五件目まで4")))
                         End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub BCShowsOnlyYearsWithEvents()
        Using Data As New TestData
            Data.AddEvent(-3000, 3, 2, "文字の発明")
            Data.AddEvent(-500, 2, 2, "孔子", "頃")
            Data.AddEvent(1600, 1, 3, "関ヶ原の戦い")
            OpenTimeline(Sub(Title) Title.rdbBC.Checked = True,
                         Sub(Timeline)
                             Assert.Equal("紀元前", Timeline.Text)
                             ' BC mode shows only years that have events, even without the
                             ' events-only option, and 1600 is left out.
                             Assert.Equal(2, YearCount(Timeline))
                             Assert.Equal("BC3000", Timeline.pnlMain.Controls("lblNen0").Text)
                             Assert.Equal("BC500", Timeline.pnlMain.Controls("lblNen1").Text)
                             ' BC rows sit 20 px further right than AD rows: note at 70, region at
                             ' 140, event at 190.
                             Assert.Equal("【文化】文字の発明", At(Timeline, 0)(190).Text)
                             Assert.Equal("ヨーロッパ", At(Timeline, 0)(140).Text)
                             Assert.Equal("頃", At(Timeline, 1)(70).Text)
                             ' Mono paints none of the panel's earlier labels after a 0 px wide one.
                             Assert.DoesNotContain(Timeline.pnlMain.Controls.OfType(Of Label)(), Function(l) l.Width = 0)
                         End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub BCYearsShortenWithPrefixesOnTheNote()
        Using Data As New TestData
            Data.AddEvent(-150000000, 3, 4, "a", "年前")
            Data.AddEvent(-100000000, 3, 4, "b")
            Data.AddEvent(-25000, 3, 4, "c")
            Data.AddEvent(-10000, 3, 4, "d")
            Data.AddEvent(-9999, 3, 4, "e")
            OpenTimeline(Sub(Title) Title.rdbBC.Checked = True,
                         Sub(Timeline)
                             ' Pairs each of the five year labels with its note label, oldest year
                             ' first.
                             Dim Shown = Enumerable.Range(0, 5).Select(Function(i) Timeline.pnlMain.Controls("lblNen" & i).Text & "/" & Timeline.pnlMain.Controls("lblNenBikou" & i).Text)
                             ' Years of 10,000 or more are shortened. 150,000,000 becomes 15 with
                             ' 千万 put before the note 年前, and 25,000 becomes 25 with 千. 9,999
                             ' stays whole with no note.
                             Assert.Equal({"BC15/千万年前", "BC10/千万", "BC25/千", "BC10/千", "BC9999/"}, Shown)
                         End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub OneColumnPerRegion()
        Using Data As New TestData
            Data.AddEvent(1600, 1, 3, "関ヶ原の戦い", "9月")
            Data.AddEvent(1600, 3, 1, "東インド会社")
            OpenTimeline(Sub(Title)
                             Choose1600s(Title)
                             Title.rdbAreaDiv.Checked = True
                         End Sub,
                         Sub(Timeline)
                             Dim Head As Control = Timeline.SplitTop.Panel1.Controls("pnlHead")
                             Assert.Equal({"日本", "中国", "ヨーロッパ", "アメリカ"}, Head.Controls.Cast(Of Control).Select(Function(l) l.Text))
                             Assert.Equal(Color.FromArgb(0, 0, 128).ToArgb(), Head.Controls("lblHead3").BackColor.ToArgb())
                             Dim Row As Dictionary(Of Integer, Label) = At(Timeline, 0)
                             ' An event sits 1 px right of its region's header, with text made of
                             ' the note, a colon and the genre-prefixed event.
                             Assert.Equal("9月:【戦争】関ヶ原の戦い", Row(Head.Controls("lblHead1").Left + 1).Text)
                             Assert.Equal("【政治】東インド会社", Row(Head.Controls("lblHead3").Left + 1).Text)
                         End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub OneColumnPerGenre()
        Using Data As New TestData
            Data.AddEvent(1600, 1, 3, "関ヶ原の戦い", "9月")
            Data.AddEvent(1600, 3, 1, "東インド会社")
            OpenTimeline(Sub(Title)
                             Choose1600s(Title)
                             Title.rdbJunleDiv.Checked = True
                         End Sub,
                         Sub(Timeline)
                             Dim Head As Control = Timeline.SplitTop.Panel1.Controls("pnlHead")
                             Assert.Equal({"政治", "文化", "戦争", "科学"}, Head.Controls.Cast(Of Control).Select(Function(l) l.Text))
                             Assert.Equal(Color.FromArgb(128, 0, 128).ToArgb(), Head.Controls("lblHead3").ForeColor.ToArgb())
                             Dim Row As Dictionary(Of Integer, Label) = At(Timeline, 0)
                             ' In genre columns, each entry is a region label 1 px right of the
                             ' genre header. The note and event follow at that label's right edge,
                             ' without a genre prefix.
                             Dim Area As Label = Row(Head.Controls("lblHead3").Left + 1)
                             Assert.Equal("日本", Area.Text)
                             Assert.Equal("9月:関ヶ原の戦い", Row(Area.Right).Text)
                             Assert.Equal("ヨーロッパ", Row(Head.Controls("lblHead1").Left + 1).Text)
                         End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub EraListAndBandsBesideTheYears()
        Using Data As New TestData
            ' A second era genre with one era in it is added, so that choosing era genre 1 must
            ' leave it out.
            Data.Query("INSERT INTO 時代ジャンル VALUES (2, '世界史')")
            Data.Query("INSERT INTO 時代 VALUES (9, 2, '近世', 1500, 1800, 255, 0)")
            For Each Year As Integer In {1550, 1600, 1700, 1900}
                Data.AddEvent(Year, 1, 1, "出来事" & Year)
            Next
            OpenTimeline(Sub(Title)
                             Title.cboHani.SelectedIndex = 3
                             Title.rdbNen_Part.Checked = True
                             Title.cboAgeJunle.SelectedValue = 1L
                         End Sub,
                         Sub(Timeline)
                             Dim Ages As DataGridView = Timeline.dgvAge
                             Assert.Equal(8, Ages.Rows.Count)
                             Assert.Equal({"時代", "開始年", "終了年"}, Ages.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.Name))
                             ' The era cell is painted in the era's colour; row 5's matches the
                             ' band checked around the 1600 and 1700 rows.
                             Assert.Equal(Color.FromArgb(255, 255, 204).ToArgb(), Ages("時代", 5).Style.BackColor.ToArgb())
                             ' 鎌倉・室町 covers the first year, 安土桃山・江戸 the next two, 近代 the last.
                             Dim Back As Bitmap = Timeline.picBack.Image
                             ' Rows are four label heights plus 5 px apart here too, so each pair
                             ' of pixels at x 5 straddles a row boundary where the era band may
                             ' change.
                             Dim Stepping As Integer = Timeline.lblHeight.Height * 4 + 5
                             Dim Band = Function(y As Integer) Back.GetPixel(5, y).ToArgb()
                             Assert.Equal(Color.FromArgb(153, 255, 153).ToArgb(), Band(Stepping - 1))
                             Assert.Equal(Color.FromArgb(255, 255, 204).ToArgb(), Band(Stepping))
                             Assert.Equal(Color.FromArgb(255, 255, 204).ToArgb(), Band(3 * Stepping - 1))
                             Assert.Equal(Color.FromArgb(204, 255, 255).ToArgb(), Band(3 * Stepping))
                             Assert.Equal(Color.FromArgb(204, 255, 255).ToArgb(), Band(4 * Stepping - 1))
                         End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub HoveringAYearListsItsEvents()
        Using Data As New TestData
            Data.AddEvent(1600, 1, 3, "関ヶ原の戦い")
            Data.AddEvent(1603, 1, 1, "江戸幕府")
            OpenTimeline(Sub(Title)
                             Title.rdb100.Checked = True
                             Title.cboHani.SelectedIndex = 16
                         End Sub,
                         Sub(Timeline)
                             Dim Year As Control = Timeline.pnlMain.Controls("lblNen0")
                             ' OnMouseHover is protected, so reflection raises it. lblNen0 is 1600
                             ' because all years are shown.
                             GetType(Control).GetMethod("OnMouseHover", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Year, {EventArgs.Empty})
                             ' Only the hovered year's events are listed, so 1603's 江戸幕府 is
                             ' absent.
                             Assert.Equal({"関ヶ原の戦い"}, Timeline.dgvNen.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("出来事").Value)))
                         End Sub)
        End Using
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub NoMatchingEventsClosesTheTimelineAndSaysSo(ByVal BC As Boolean)
        Using Data As New TestData
            Data.AddEvent(-3000, 3, 2, "文字の発明")
            Data.AddEvent(1600, 1, 3, "関ヶ原の戦い")
            ' The default span is 0 to 500, which has no 日本 event, and the only BC event is in
            ' region 3, so neither case finds anything.
            Dim Message As String = OpenTimeline(Sub(Title)
                                                     Title.rdbNen_Part.Checked = True
                                                     Title.rdbBC.Checked = BC
                                                     Title.cboArea.SelectedIndex = 1
                                                 End Sub,
                                                 Sub(Timeline) Assert.Fail("the timeline opened"))
            Assert.Equal("該当するデータがありませんでした。", Message)
            ' DATA0 is left True after the empty result.
            Assert.True(DATA0)
        End Using
    End Sub
End Class
