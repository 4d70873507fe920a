''' <summary>
''' Drives the console end to end through its own controls. Start opens the start screen on a fresh
''' sample meet and presses Select. Each test then chooses list items, presses buttons, ticks
''' options or clicks grid rows on MainForm1, and checks the lane grid and the MainForm3 and
''' MainForm4 overlays. Every action is followed by Application.DoEvents, so the form's handlers
''' have run before an assertion reads a label or grid. Meet.Change rewrites the meet file before
''' Start or between steps; after a mid-test change, choosing an item again brings the new data in.
''' </summary>
<TestFixture>
Public Class ConsoleTests
    Inherits MeetTest
    Private console As MainForm1

    Private Sub Start()
        Dim f = Meet.StartScreen(folder)
        ' The sample folder holds only Swim01.mdb, so Select opens MainForm1 on it; DoEvents lets
        ' the new form register in OpenForms before Open takes the last one.
        Meet.Find(Of Button)(f, "btnSelect").PerformClick()
        Application.DoEvents()
        console = Meet.Open(Of MainForm1)()
    End Sub

    Private Function Grid() As DataGridView
        Return Meet.Find(Of DataGridView)(console, "DGV")
    End Function

    Private Function Board() As DataGridView
        Return Meet.Find(Of DataGridView)(Meet.Open(Of MainForm4)(), "dataGridView")
    End Function

    ''' <summary>
    ''' Label n of MainForm3 shows SendData n: the name or team, the affiliation or legs, the lane,
    ''' then the captioned time.
    ''' </summary>
    Private Function Intro(ByVal n As Integer) As String
        Return Meet.Find(Of Label)(Meet.Open(Of MainForm3)(), "label" & n).Text
    End Function

    Private Sub Press(ByVal name As String, Optional ByVal times As Integer = 1)
        For i = 1 To times
            Meet.Find(Of Button)(console, name).PerformClick()
            Application.DoEvents()
        Next
    End Sub

    Private Sub Choose(ByVal index As Integer)
        ' Setting SelectedIndex raises the list's change event, and that event is what reloads the
        ' lane grid and the board header in these tests.
        Meet.Find(Of ListBox)(console, "lstPro").SelectedIndex = index
        Application.DoEvents()
    End Sub

    Private Function Column(ByVal g As DataGridView, ByVal c As Integer) As String()
        ' A cell holding Nothing becomes an empty string, so an empty lane compares as "", as in
        ' the third row expected below.
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) If(r.Cells(c).Value, "").ToString()).ToArray()
    End Function

    <Test>
    Public Sub OpeningShowsTheMeetItsProgramAndTheOverlays()
        Start()
        Assert.That(Meet.Find(Of Label)(console, "lblCompName1").Text, [Is].EqualTo("サンプル水泳競技大会"))
        Assert.That(Meet.Find(Of Label)(console, "lblPlace").Text, [Is].EqualTo("サンプル市民プール"))
        ' Built from the current culture's long date for the first day and month-day for the last,
        ' joined by ～, so the check holds under any culture.
        Assert.That(Meet.Find(Of Label)(console, "lblDate").Text, [Is].EqualTo(#7/18/2026#.ToString("D") & "～" & #7/19/2026#.ToString("M")))
        Dim items = Meet.Find(Of ListBox)(console, "lstPro").Items.Cast(Of MainForm1.ProLst).Select(Function(p) p.DisplayString).ToArray()
        Assert.That(items, [Is].EqualTo({"No.1 一般男子50m自由形 予選  1組", "No.1 一般男子50m自由形 予選  2組", "No.2 高校女子100m平泳ぎ タイム決勝", "No.3 一般混合4×50mフリーリレー タイム決勝", "No.4 一般男子50m自由形 決勝"}))
        Assert.That(Column(Grid(), 1), [Is].EqualTo({"青木　一郎", "井上　二郎", "", "上田　三郎", "江藤　四郎", "小川　五郎", "加藤　六郎", "木村　七郎"}))
        Assert.That(Meet.Open(Of MainForm3)().Visible And Meet.Open(Of MainForm4)().Visible, [Is].True)
    End Sub

    <Test>
    Public Sub ChoosingAnItemShowsItsLanesAndChangesTheBoardHeader()
        Start()
        ' Item 3 is the relay. Column 1 then shows teams, and cell 2 of a team row shows its legs.
        ' The banner switches to the mixed picture, compared on its top-left pixel.
        Choose(3)
        Assert.That(Column(Grid(), 1), [Is].EqualTo({"", "", "ABCスイミング", "みなとSC", "なにわSS", "", "", ""}))
        Assert.That(Grid().Rows(2).Cells(2).Value, [Is].EqualTo("青木一郎"))
        Dim board = Meet.Open(Of MainForm4)()
        Assert.That(Meet.Find(Of Label)(board, "label1").Text, [Is].EqualTo("No.3 一般混合4×50mフリーリレー タイム決勝"))
        Dim banner = CType(Meet.Find(Of PictureBox)(board, "pictureBox1").Image, Drawing.Bitmap)
        Assert.That(banner.GetPixel(0, 0).ToArgb(), [Is].EqualTo(YouTubeLiveTiming.My.Resources.bgMF.GetPixel(0, 0).ToArgb()))
        Choose(0)
        ' Back on heat 1, row 4 is lane 5, the lane the start list marks withdrawn, and it is
        ' painted yellow.
        Assert.That(Grid().Rows(4).DefaultCellStyle.BackColor, [Is].EqualTo(Drawing.Color.Yellow))
    End Sub

    <Test>
    Public Sub AffiliationsShowTheFederation()
        Start()
        Meet.Find(Of CheckBox)(console, "chkKamei").Checked = True
        Assert.That(Grid().Rows(0).Cells(2).Value, [Is].EqualTo("東京都水泳協会・ABCスイミング"))
        Choose(3)
        Assert.That(Grid().Rows(4).Cells(1).Value, [Is].EqualTo("大阪府水泳連盟・なにわSS"))
    End Sub

    <Test>
    Public Sub NextSwimmerSkipsEmptyAndWithdrawnLanes()
        Start()
        ' Three presses land on lanes 1, 2, then 4, skipping empty lane 3; the next press skips
        ' withdrawn lane 5 and lands on lane 6.
        Press("btnN", 3)
        Assert.That({Intro(1), Intro(2), Intro(3), Intro(4)}, [Is].EqualTo({"上田　三郎", "なにわSS", "4", "エントリータイム　　28.20"}))
        Press("btnN")
        Assert.That(Intro(3), [Is].EqualTo("6"))
        Choose(3)
        Press("btnN")
        Assert.That({Intro(1), Intro(2), Intro(3), Intro(4)}, [Is].EqualTo({"ABCスイミング", "青木一郎・田中花子・江藤四郎・中村楓", "3", "エントリータイム　　1:54.00"}))
        Choose(4)
        Press("btnN")
        Assert.That(Intro(4), [Is].EqualTo("予選タイム　　28.90"))
    End Sub

    <Test>
    Public Sub NextSwimmerPassesOverALaneTheRoundDoesNotHave()
        ' Only the heat round is cut to five lanes. Item 2 is not a heat and still reaches lane 6,
        ' while on heat 1 the second press gives lane 1.
        Meet.Change(IO.Path.Combine(folder, "Swim01.mdb"), "UPDATE 大会設定 SET 使用水路予選 = ?", 5)
        Start()
        Meet.Find(Of RadioButton)(console, "rdC").Checked = True
        Choose(2)
        Press("btnN")
        Assert.That(Intro(3), [Is].EqualTo("6"))
        Choose(0)
        Press("btnN", 2)
        Assert.That({Intro(1), Intro(3)}, [Is].EqualTo({"青木　一郎", "1"}))
    End Sub

    <Test>
    Public Sub CentreEntryComesFromTheOutsideLanesInward()
        Meet.Change(IO.Path.Combine(folder, "Swim01.mdb"), "UPDATE 大会設定 SET 使用水路決勝 = ?", 10)
        Start()
        Meet.Find(Of RadioButton)(console, "rdC").Checked = True
        Dim lanes As New List(Of String)
        For i = 1 To 6
            Press("btnN")
            lanes.Add(Intro(3))
        Next
        ' The expected lanes are eight taken outside in, 8,1,7,2,6,3,5,4, with empty lane 3 and
        ' withdrawn lane 5 passed over.
        Assert.That(lanes, [Is].EqualTo({"8", "1", "7", "2", "6", "4"}))
    End Sub

    <Test>
    Public Sub ClickingARowIntroducesThatSwimmer()
        Start()
        Meet.Find(Of RadioButton)(console, "rdC").Checked = True
        Dim g = Grid()
        ' DataGridView has no click method for a cell, so its protected OnMouseDown is invoked by
        ' reflection at a point 5 pixels inside column 1 of the row.
        Dim click = Sub(row As Integer)
                        Dim r = g.GetCellDisplayRectangle(1, row, False)
                        GetType(DataGridView).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + 5, 0)})
                    End Sub
        click(6)
        Assert.That({Intro(1), Intro(3)}, [Is].EqualTo({"加藤　六郎", "7"}))
        click(1)
        Assert.That({Intro(1), Intro(3)}, [Is].EqualTo({"井上　二郎", "2"}))
        ' A click also sets where the introductions continue: after lane 2, the outside-in order
        ' goes on with lane 6.
        Press("btnN")
        Assert.That(Intro(3), [Is].EqualTo("6"))
    End Sub

    <Test>
    Public Sub StartListShowsTheHeatOnTheBoard()
        Start()
        Press("btnStartList")
        Assert.That(Board().Visible, [Is].True)
        Assert.That(Column(Board(), 2), [Is].EqualTo({"青木　一郎", "井上　二郎", "", "上田　三郎", "江藤　四郎", "小川　五郎", "加藤　六郎", "木村　七郎"}))
        Assert.That(Board().Rows(4).Cells(5).Value, [Is].EqualTo("棄権"))
    End Sub

    <Test>
    Public Sub HeatResultRanksTiesAndLeavesDisqualifiedWithoutTime()
        Start()
        Press("btnResult")
        ' Two swimmers on 28.50 both rank 2 and the next ranks 4; the disqualified swimmer sits
        ' last with neither rank nor time.
        Assert.That(Column(Board(), 0), [Is].EqualTo({"1", "2", "2", "4", "5", "6", ""}))
        Assert.That(Column(Board(), 4), [Is].EqualTo({"27.80", "28.50", "28.50", "28.90", "29.40", "30.05", ""}))
        Assert.That(Board().Rows(0).Cells(5).Value, [Is].EqualTo("大会新"))
        Choose(1)
        Press("btnResult")
        ' In heat 2, column 1 lists lanes by place: three finishers, then one who stopped and one
        ' disqualified, both without a time.
        Assert.That(Column(Board(), 1), [Is].EqualTo({"4", "5", "2", "6", "3"}))
        Assert.That(Column(Board(), 4).Skip(3), [Is].EqualTo({"", ""}))
        Assert.That(Column(Board(), 5).Skip(3), [Is].EqualTo({"途中棄権", "失格"}))
        Choose(3)
        Press("btnResult")
        Assert.That(Column(Board(), 7), [Is].EqualTo({"1:50.10(27.40)", "1:52.40(27.90)", "1:53.20(28.10)"}))
        ' Lane 8's 30.05 becomes 1:00.20 and still ranks sixth; as text it would sort before
        ' 27.80, so places follow time value.
        Meet.Change(IO.Path.Combine(folder, "Swim01.mdb"), "UPDATE 記録マスター SET ゴール = ? WHERE UID = 1 AND 水路 = 8", "1:00.20")
        Choose(0)
        Press("btnResult")
        Assert.That(Column(Board(), 4).Skip(5), [Is].EqualTo({"1:00.20", ""}))
    End Sub

    <Test>
    Public Sub EventResultRanksEveryHeatTogether()
        Meet.Change(IO.Path.Combine(folder, "Swim01.mdb"), "UPDATE 記録マスター SET ゴール = ? WHERE UID = 1 AND 水路 = 8", "1:00.20")
        Start()
        Meet.Find(Of NumericUpDown)(console, "numSpeed").Value = 4
        Press("btnEventResult")
        ' All heats of event 1 are ranked as one list, so places run 1 to 4 without a gap, and the
        ' first two come from different heats.
        Assert.That(Column(Board(), 0).Take(4), [Is].EqualTo({"1", "2", "3", "4"}))
        Assert.That(Column(Board(), 3).Take(2), [Is].EqualTo({"佐藤　十郎", "上田　三郎"}))
        Assert.That(Board().Location.Y, [Is].EqualTo(75))
        Assert.That(Meet.Find(Of Label)(Meet.Open(Of MainForm4)(), "label1").Text, [Is].EqualTo("No.1 一般男子50m自由形　競技結果"))
    End Sub

    <Test>
    Public Sub ShowHideButtonTogglesTheCurrentView()
        Start()
        Press("btnResult")
        Dim btnShowHide = Meet.Find(Of Button)(console, "btnShowHide")
        Press("btnShowHide")
        Assert.That({btnShowHide.Text, Board().Visible.ToString()}, [Is].EqualTo({"組別表示", "False"}))
        Press("btnShowHide")
        Assert.That({btnShowHide.Text, Board().Visible.ToString(), Column(Board(), 0)(0)}, [Is].EqualTo({"組別非表示", "True", "1"}))
    End Sub

    <Test>
    Public Sub NextEventHidesTheBoardAndMovesOn()
        Start()
        Press("btnStartList")
        Press("btnNP")
        Assert.That(Meet.Find(Of ListBox)(console, "lstPro").SelectedIndex, [Is].EqualTo(1))
        Assert.That(Board().Visible, [Is].False)
        Assert.That(Column(Grid(), 1)(1), [Is].EqualTo("久保　八郎"))
    End Sub

    <Test>
    Public Sub SpeedIsSaved()
        Start()
        Meet.Find(Of NumericUpDown)(console, "numSpeed").Value = 2
        Assert.That(YouTubeLiveTiming.My.Settings.SleepTime, [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub CloseReturnsToTheStartScreen()
        Start()
        Press("btnClose")
        Assert.That(Application.OpenForms.OfType(Of MainForm1).Any() Or Application.OpenForms.OfType(Of MainForm3).Any() Or Application.OpenForms.OfType(Of MainForm4).Any(), [Is].False)
        Assert.That(Meet.Open(Of SelectMDB)().Visible, [Is].True)
    End Sub

    <Test>
    Public Sub ZeroCourseNumbersTenLanesFromZero()
        ' Ten lanes in both rounds with zero course on: lanes are numbered 0 to 9, and the first
        ' swimmer moves to lane 0 everywhere.
        Meet.Change(IO.Path.Combine(folder, "Swim01.mdb"), "UPDATE 大会設定 SET 使用水路予選 = ?, 使用水路決勝 = ?, ゼロコース使用 = ?", 10, 10, 1)
        Start()
        Assert.That(Column(Grid(), 0), [Is].EqualTo({"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}))
        Assert.That(Grid().Rows(0).Cells(1).Value, [Is].EqualTo("青木　一郎"))
        Press("btnStartList")
        Assert.That(Column(Board(), 1).Take(2), [Is].EqualTo({"0", "1"}))
        Assert.That(Board().Rows(0).Cells(2).Value, [Is].EqualTo("青木　一郎"))
        Press("btnN")
        Assert.That({Intro(1), Intro(3)}, [Is].EqualTo({"青木　一郎", "0"}))
    End Sub
End Class
