''' <summary>
''' Lists the meet databases (files matching Swim*.mdb) in one folder and opens the main form for
''' the chosen one. On load, the grid columns are built and the last folder is restored from
''' settings, then ChangeData fills the grid. Picking a new folder saves it and refills the grid.
''' Selecting a row stores its hidden File value in settings before MainForm1 is shown.
''' </summary>
Public Class SelectMDB

    Private Sub btnSelectDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FolderBrowserDialog1.SelectedPath = lblSelectedDirectory.Text
        If FolderBrowserDialog1.ShowDialog > 0 Then
            lblSelectedDirectory.Text = FolderBrowserDialog1.SelectedPath
            My.Settings.ResultFile = FolderBrowserDialog1.SelectedPath
            My.Settings.Save()
        End If
        ' Runs after the dialog whatever its result, so the list is refreshed.
        ChangeData()
    End Sub

    Private Sub ChangeData()
        Dim cn As New System.Data.OleDb.OleDbConnection
        Dim cm1 As System.Data.OleDb.OleDbCommand
        Dim rd As System.Data.OleDb.OleDbDataReader
        DataGridView1.Rows.Clear()

        If Not System.IO.Directory.Exists(lblSelectedDirectory.Text) Then
            ' A folder that no longer exists falls back to the drive root, so GetFiles gets a
            ' valid path.
            lblSelectedDirectory.Text = "c:\"
        End If
        Try
            Dim files() As String = System.IO.Directory.GetFiles(lblSelectedDirectory.Text, "Swim*.mdb", IO.SearchOption.TopDirectoryOnly)
            For i = 0 To files.Length - 1
                Dim strFile As String
                strFile = files(i)
                cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFile
                ' One connection object serves every file; closing it at the end of each pass lets
                ' the next connection string be set.
                cn.Open()
                cm1 = cn.CreateCommand
                cm1.CommandText = "SELECT * FROM 大会設定"
                rd = cm1.ExecuteReader
                rd.Read()
                If rd.Item("大会名１").ToString.Length > 0 Then
                    ' The two characters before the extension are the meet number, e.g.
                    ' "Swim05.mdb" gives 5.
                    Dim meetNumber As Integer = Convert.ToInt32(strFile.Substring(strFile.LastIndexOf(".") - 2, 2))
                    Dim strDate As String = Nothing
                    ' A one-day meet shows only the long date. Otherwise the end date is added in
                    ' month-day form after "～".
                    If Object.Equals(rd("始期間"), rd("終期間")) Then
                        strDate = Convert.ToDateTime(rd("始期間")).ToString("D")
                    Else
                        strDate = Convert.ToDateTime(rd("始期間")).ToString("D") & "～" & Convert.ToDateTime(rd("終期間")).ToString("M")
                    End If
                    DataGridView1.Rows.Add(New Object() {meetNumber.ToString("00"), rd("大会名1").ToString, strDate, strFile})
                    Application.DoEvents()
                End If
                rd.Close()
                cn.Close()
            Next
        Catch
        Finally
            cn.Close()
        End Try
        ' Numbers are padded to two digits, so sorting the text matches numeric order up to 99.
        DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
    End Sub


    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' With no current row, the exception is caught and the form stays as it is.
            My.Settings.ResultDataFileName = DataGridView1.CurrentRow.Cells("File").Value.ToString
            Dim mfrm As MainForm1 = New MainForm1
            mfrm.Show()
            Me.Visible = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub SelectMDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Text = "YouTube Live Timing　【サンプル競技連盟】"
        DataGridView1.Columns.Add("No", "No")
        DataGridView1.Columns.Add("大会名", "大会名")
        DataGridView1.Columns.Add("Data", "期間")
        DataGridView1.Columns.Add("File", "File")
        DataGridView1.Columns("No").Width = 30
        DataGridView1.Columns("大会名").Width = 330
        DataGridView1.Columns("Data").Width = 200
        DataGridView1.Columns("File").Visible = False
        lblSelectedDirectory.Text = My.Settings.ResultFile
        My.Settings.Save()
        ChangeData()
    End Sub
End Class
