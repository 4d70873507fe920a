''' <summary>
''' Checks SelectMDB, the window the program starts on. It scans the folder saved in
''' My.Settings.ResultFile for meet files and lists those with a meet name by their number. It opens
''' MainForm1 on the chosen file while saving its path, and scans again when another folder is
''' picked. Each test starts with a fresh folder holding Swim01.mdb.
''' </summary>
<TestFixture>
Public Class StartScreenTests
    Inherits MeetTest

    <Test>
    Public Sub ListsTheNamedMeetsOfTheSavedFolderByNumber()
        Dim sample = IO.Path.Combine(folder, "Swim01.mdb")
        ' Copied as 03 before 02, so the expected 01, 03 shows the list follows the number; Swim02
        ' then loses its meet name so it is left out.
        IO.File.Copy(sample, IO.Path.Combine(folder, "Swim03.mdb"))
        IO.File.Copy(sample, IO.Path.Combine(folder, "Swim02.mdb"))
        Meet.Change(IO.Path.Combine(folder, "Swim02.mdb"), "UPDATE 大会設定 SET 大会名１ = ?", "")
        Dim f = Meet.StartScreen(folder)
        Assert.That(Meet.Find(Of Label)(f, "lblSelectedDirectory").Text, [Is].EqualTo(folder))
        Dim grid = Meet.Find(Of DataGridView)(f, "DataGridView1")
        Assert.That(grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value), [Is].EqualTo({"01", "03"}))
        Assert.That(grid.Rows(0).Cells(1).Value, [Is].EqualTo("サンプル水泳競技大会"))
        Assert.That(grid.Rows(0).Cells(2).Value, [Is].EqualTo(#7/18/2026#.ToString("D") & "～" & #7/19/2026#.ToString("M")))
    End Sub

    <Test>
    Public Sub ChoosingAMeetOpensTheConsole()
        ' A folder with no meet file: Select keeps the start screen open and opens no console.
        Dim none = Meet.StartScreen(IO.Directory.CreateDirectory(IO.Path.Combine(folder, "empty")).FullName)
        Meet.Find(Of Button)(none, "btnSelect").PerformClick()
        Assert.That(none.Visible, [Is].True)
        Dim f = Meet.StartScreen(folder)
        Meet.Find(Of Button)(f, "btnSelect").PerformClick()
        Assert.That(YouTubeLiveTiming.My.Settings.ResultDataFileName, [Is].EqualTo(IO.Path.Combine(folder, "Swim01.mdb")))
        Assert.That(f.Visible, [Is].False)
        Assert.That(Meet.Open(Of MainForm1)().Visible, [Is].True)
    End Sub

    <Test>
    Public Sub CancelClosesTheStartScreen()
        Dim f = Meet.StartScreen(folder)
        Meet.Find(Of Button)(f, "btnCancel").PerformClick()
        Assert.That(f.IsDisposed, [Is].True)
    End Sub

    <Test>
    Public Sub ChangingTheFolderSavesItAndScansItAgain()
        Dim empty = IO.Directory.CreateDirectory(IO.Path.Combine(folder, "empty")).FullName
        Dim f = Meet.StartScreen(empty)
        Assert.That(Meet.Find(Of DataGridView)(f, "DataGridView1").Rows.Count, [Is].EqualTo(0))
        ' ShowDialog blocks, so a timer fires inside the dialog's modal loop. It sets the private
        ' FolderBrowserDialog1's SelectedPath by reflection and presses the dialog's OK button. It
        ' relies on the dialog being the one open form other than f.
        Dim answer As New Timer With {.Interval = 200}
        AddHandler answer.Tick, Sub()
                                    answer.Stop()
                                    Dim dialog = Application.OpenForms.Cast(Of Form).First(Function(d) d IsNot f)
                                    Dim fbd = CType(GetType(SelectMDB).GetField("FolderBrowserDialog1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), FolderBrowserDialog)
                                    fbd.SelectedPath = folder
                                    Application.DoEvents()
                                    dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                End Sub
        answer.Start()
        Meet.Find(Of Button)(f, "btnSelectDirectory").PerformClick()
        Assert.That(Meet.Find(Of Label)(f, "lblSelectedDirectory").Text, [Is].EqualTo(folder))
        Assert.That(YouTubeLiveTiming.My.Settings.ResultFile, [Is].EqualTo(folder))
        ' The chosen folder holds only Swim01.mdb besides the empty subfolder, hence one row.
        Assert.That(Meet.Find(Of DataGridView)(f, "DataGridView1").Rows.Count, [Is].EqualTo(1))
    End Sub
End Class
