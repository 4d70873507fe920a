' Shows one swimming event's start list or results in a DataGridView over a background picture,
' reading from the Jet OLE DB database file named in My.Settings.ResultDataFileName. Load reads
' the lane counts from 大会設定 and calls hyouji, which builds a single heat through Kojin or Relay;
' hyoujiS builds every heat of the event through KojinS or RelayS and then slides the grid into
' view. Each builder rebuilds the grid columns, opens its own connection, and copies the query
' rows into a local DataTable with a numeric time column from GoalSeconds. It then lays out one
' row per lane for the start list, or ranks the rows by time for results. Option Compare Text
' makes every string = and <> in the file compare as text rather than by binary value, including
' the 有効, mark and time comparisons.
Option Compare Text

Imports System.Data.OleDb
Imports System.Threading

''' <summary>
''' The form's state lives in the private fields below. Each public property passes its value
''' straight through, except SendData and SendSexN, which also change what is drawn. Load reads
''' these properties at once, so they need their values before the form is shown.
''' </summary>
Public Class MainForm4

    ''' <summary>
    ''' データグリッドビューの行数
    ''' </summary>
    Private intLane As Integer = 10
    ''' <summary>
    ''' Lane counts for heats, timed finals and finals. Load overwrites the default of 10 from 大会設定,
    ''' and the builders choose one of them with the Heat, TimeFinal and Final flags, checked in
    ''' that order.
    ''' </summary>
    Private intLaneHeats As Integer = 10
    Private intLaneTimeFinal As Integer = 10
    Private intLaneFinal As Integer = 10
    ''' <summary>
    ''' Pixel height given to every row the builders add. hyoujiS sums these heights to size the
    ''' grid while it slides.
    ''' </summary>
    Private RowHeight As Integer = 30    '行の高さ

    ''' <summary>
    ''' Event number bound to プログラム.競技番号 in every query and written into the title that hyoujiS
    ''' builds.
    ''' </summary>
    Private _sendPnum As Short = 0
    ''' <summary>
    ''' Heat number bound to 記録マスター.組 by Kojin and Relay; KojinS and RelayS leave it out and load
    ''' every heat.
    ''' </summary>
    Private _sendKumi As Short = 0
    ''' <summary>
    ''' When set, the queries add the 加盟団体 join, and the affiliation or team text is prefixed with
    ''' the federation name (spaces removed) and a '・'.
    ''' </summary>
    Private _chkKamei As Boolean = False
    ''' <summary>
    ''' When set, lanes are shown one lower than stored, so stored lane 1 displays as 0, and the
    ''' start-list loops look up lane i - 1 for grid row i.
    ''' </summary>
    Private _chkZero As Boolean = False
    ''' <summary>
    ''' Stored by SendRelay; the builders choose the team layout from blnRelay, not from this field.
    ''' </summary>
    Private _sendRelay As Boolean = False

    ''' <summary>
    ''' Round flags: the first true one of Heat, TimeFinal and Final picks the lane count, and with
    ''' none set the builders keep 10 lanes.
    ''' </summary>
    Private _heat As Boolean = False
    Private _timeFinal As Boolean = False
    Private _final As Boolean = False

    ''' <summary>
    ''' blnRelay picks the team layout over the individual one. blnResult picks ranked results over
    ''' the lane-by-lane start list and shows the 着順 and ゴール columns. blnShow decides whether the
    ''' grid is made visible.
    ''' </summary>
    Private _relay As Boolean = False
    Private _blnresult As Boolean = False
    Private _blnshow As Boolean = False

    ''' <summary>
    ''' _classJ, _sexJ, _kyori and _syumoku are joined, in that order, into the results title that
    ''' hyoujiS writes to label1.
    ''' </summary>
    Private _sendData As String = ""
    Private _syumoku As String = ""
    Private _classJ As String = ""
    Private _sexJ As String = ""
    Private _kyori As String = ""
    ''' <summary>
    ''' Chooses the background picture through the SendSexN setter.
    ''' </summary>
    Private _sendSexN As Short = 0

    Public Property ClassJ() As String
        Get
            Return _classJ
        End Get
        Set(ByVal value As String)
            _classJ = value
        End Set
    End Property

    Public Property SexJ() As String
        Get
            Return _sexJ
        End Get
        Set(ByVal value As String)
            _sexJ = value
        End Set
    End Property

    Public Property Kyori() As String
        Get
            Return _kyori
        End Get
        Set(ByVal value As String)
            _kyori = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this also writes the text to label1, so the caption changes as soon as the value is
    ''' assigned.
    ''' </summary>
    Public Property SendData() As String
        Get
            Return _sendData
        End Get
        Set(ByVal value As String)
            _sendData = value
            label1.Text = _sendData
        End Set
    End Property

    Public Property Syumoku() As String
        Get
            Return _syumoku
        End Get
        Set(ByVal value As String)
            _syumoku = value
        End Set
    End Property

    Public Property SendSexN() As Short
        Get
            Return _sendSexN
        End Get
        Set(ByVal value As Short)
            _sendSexN = value

            ' Values 1, 2 and 3 swap the background picture. Any other value is stored but leaves
            ' the current image as it is, because there is no Case Else.
            Select Case _sendSexN
                Case 1
                    pictureBox1.Image = My.Resources.bgM
                Case 2
                    pictureBox1.Image = My.Resources.bgF
                Case 3
                    pictureBox1.Image = My.Resources.bgMF
            End Select
        End Set
    End Property

    Public Property SendPnum() As Short
        Get
            Return _sendPnum
        End Get
        Set(ByVal value As Short)
            _sendPnum = value
        End Set
    End Property

    Public Property SendKumi() As Short
        Get
            Return _sendKumi
        End Get
        Set(ByVal value As Short)
            _sendKumi = value
        End Set
    End Property

    Public Property ChkKamei() As Boolean
        Get
            Return _chkKamei
        End Get
        Set(ByVal value As Boolean)
            _chkKamei = value
        End Set
    End Property

    Public Property ChkZero() As Boolean
        Get
            Return _chkZero
        End Get
        Set(ByVal value As Boolean)
            _chkZero = value
        End Set
    End Property

    Public Property SendRelay() As Boolean
        Get
            Return _sendRelay
        End Get
        Set(ByVal value As Boolean)
            _sendRelay = value
        End Set
    End Property

    Public Property Heat() As Boolean
        Get
            Return _heat
        End Get
        Set(ByVal value As Boolean)
            _heat = value
        End Set
    End Property

    Public Property TimeFinal() As Boolean
        Get
            Return _timeFinal
        End Get
        Set(ByVal value As Boolean)
            _timeFinal = value
        End Set
    End Property

    Public Property Final() As Boolean
        Get
            Return _final
        End Get
        Set(ByVal value As Boolean)
            _final = value
        End Set
    End Property

    Public Property blnRelay() As Boolean
        Get
            Return _relay
        End Get
        Set(ByVal value As Boolean)
            _relay = value
        End Set
    End Property

    Public Property blnResult() As Boolean
        Get
            Return _blnresult
        End Get
        Set(ByVal value As Boolean)
            _blnresult = value
        End Set
    End Property

    Public Property blnShow() As Boolean
        Get
            Return _blnshow
        End Get
        Set(ByVal value As Boolean)
            _blnshow = value
        End Set
    End Property

    Public mainForm1 As MainForm1

    ''' <summary>
    ''' Runs once when the form is first shown. It reads the lane counts before hyouji runs, so the
    ''' start list already uses the counts from the database.
    ''' </summary>
    Private Sub MainForm4_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'フォームの設定
        Me.Text = "スタートリスト・競技結果 【サンプル大会事務局】"
        'ウィンドウの初期位置の設定
        Me.Top = 132
        Me.Left = 0

        ' This short-lived connection serves only to read the lane counts; each builder opens a
        ' connection of its own later.
        Dim DB As String = My.Settings.ResultDataFileName
        Dim Cn As New OleDbConnection
        Cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DB & ";Persist Security Info=False"
        Cn.Open()
        'OleDbのコマンドオブジェクトを生成
        Dim cmd2 As OleDbCommand = Cn.CreateCommand()
        cmd2.CommandText = "SELECT * FROM 大会設定"
        'SELECT文の実行とデータリーダの取得
        Dim dr2 As OleDbDataReader = cmd2.ExecuteReader()
        ' Only the first row of 大会設定 is read, and the Read result isn't checked, so an empty table
        ' makes the field reads below throw.
        dr2.Read()
        Me.intLaneHeats = dr2("使用水路予選")
        Me.intLaneTimeFinal = dr2("使用水路タイム決勝")
        Me.intLaneFinal = dr2("使用水路決勝")
        ' intLane ends as the largest of the three counts; for example, 8, 10 and 8 give 10.
        Me.intLane = Math.Max(intLaneHeats, Math.Max(intLaneTimeFinal, intLaneFinal))

        dr2.Close()
        Cn.Close()
        'データソースの設定
        hyouji()
        ' Reparenting puts label1 inside pictureBox1, so the label is drawn on top of the picture
        ' and its Location is measured from the picture box's corner.
        label1.Parent = pictureBox1
        ' The form ends at the top-left corner of the screen, overriding the position set at the
        ' start of Load.
        Me.Top = 0
        Me.Left = 0
    End Sub

    ''' <summary>
    ''' Fills the grid for heat SendKumi of event SendPnum, marks the lanes that have no entry, then
    ''' shows or hides the grid according to blnShow.
    ''' </summary>
    Sub hyouji()
        If blnRelay Then
            Relay(SendPnum, SendKumi)
        Else
            Kojin(SendPnum, SendKumi)
        End If

        Dim i As Integer = 0
        ' Walks every grid row and paints columns 2 onward lime wherever cell 3 was never given a
        ' value.
        Dim max As Integer = dataGridView.RowCount - 1
        Dim c As Integer = dataGridView.ColumnCount - 1
        Dim j As Integer
        Dim R1 As DataGridViewRow
        Do While i <= max
            j = 2
            R1 = dataGridView.Rows(i)
            ' In the start list, cell 3 is set only when a lane has exactly one entry, so this
            ' picks out empty lanes. Result rows always set cell 3 and stay uncoloured.
            If IsNothing(R1.Cells(3).Value) Then
                Do While j <= c
                    R1.Cells(j).Style.BackColor = Color.Lime
                    j = j + 1
                Loop
            End If
            i = i + 1
        Loop

        If _blnshow Then
            dataGridView.Visible = True
        Else
            dataGridView.Visible = False
        End If
        ' ClearSelection keeps the grid from showing a highlighted current cell after it is
        ' filled.
        dataGridView.ClearSelection()
    End Sub

    ''' <summary>
    ''' A time such as "1:02.10" or "59.80" in seconds (62.1, 59.8), so that times sort by value
    ''' whichever format they have. A blank time gives DBNull.
    ''' </summary>
    Private Function GoalSeconds(ByVal goal As Object) As Object
        ' ToString turns DBNull into an empty string, which gives parts(0) = "" and a DBNull
        ' result. A value with no colon splits into a single part.
        Dim parts() As String = goal.ToString().Trim().Split(":"c)
        If parts(0) = "" Then Return DBNull.Value
        ' Val reads leading digits and stops at the first character it can't use, so "02.10" gives
        ' 2.1, and text with no leading number gives 0. Only the first part is counted as minutes.
        Return Val(parts(parts.Length - 1)) + If(parts.Length > 1, Val(parts(0)) * 60, 0)
    End Function

    ''' <summary>
    ''' Builds the individual-event grid for one heat. The columns are 着順, レーン, 氏名, 所属, ゴール and 備考
    ''' at indexes 0 to 5, and every cell index below depends on that order.
    ''' </summary>
    Private Sub Kojin(ByVal pnum As Short, ByVal kumi As Short)
        'データグリッドビューをクリア
        dataGridView.Columns.Clear()

        ' Print the columns to the DataGridView.
        dataGridView.Font = New Font("ＭＳ ゴシック", 18, FontStyle.Bold)
        ' Headers are drawn at 12 pt in the grid's font family, while cells use the 18 pt bold
        ' font set just above.
        dataGridView.ColumnHeadersDefaultCellStyle.Font = New Font(dataGridView.Font.Name, 12)
        dataGridView.DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        dataGridView.ColumnHeadersHeight = 20
        dataGridView.Columns.Add("着順", "着順")
        dataGridView.Columns("着順").Width = 70
        ' 着順 and ゴール stay in the grid in both modes, so the cell indexes don't shift; for the
        ' start list they are only hidden.
        If blnResult Then dataGridView.Columns("着順").Visible = True Else dataGridView.Columns("着順").Visible = False
        dataGridView.Columns("着順").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        dataGridView.Columns.Add("レーン", "ﾚｰﾝ")
        dataGridView.Columns("レーン").Width = 40
        dataGridView.Columns("レーン").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        dataGridView.Columns.Add("氏名", "氏名")
        dataGridView.Columns("氏名").Width = 180
        ' Both branches add the same 所属 column; ChkKamei changes only the text that goes into it.
        If _chkKamei Then
            dataGridView.Columns.Add("所属", "所属")
            dataGridView.Columns("所属").Width = 180
        Else
            dataGridView.Columns.Add("所属", "所属")
            dataGridView.Columns("所属").Width = 180
        End If

        dataGridView.Columns.Add("ゴール", "ゴール")
        dataGridView.Columns("ゴール").Width = 120
        If blnResult Then dataGridView.Columns("ゴール").Visible = True Else dataGridView.Columns("ゴール").Visible = False
        dataGridView.Columns("ゴール").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        dataGridView.Columns.Add("備考", "備考")
        dataGridView.Columns("備考").Width = 130

        ' Dt exists only for filtering and sorting. All of its columns hold strings except ゴール秒,
        ' which is a Double so that the DataView sorts by time value.
        Dim Cn As New OleDbConnection
        Dim Dt As New DataTable

        Dt.Columns.Add("競技番号")
        Dt.Columns.Add("組")
        Dt.Columns.Add("有効")
        Dt.Columns.Add("水路")
        Dt.Columns.Add("氏名")
        Dt.Columns.Add("カナ")
        Dt.Columns.Add("所属名称１")
        Dt.Columns.Add("ゴール")
        Dt.Columns.Add("ゴール秒", GetType(Double))
        Dt.Columns.Add("新記録印刷マーク")
        Dt.Columns.Add("棄権印刷マーク")
        Dt.Columns.Add("中間新記録マーク")
        Dt.Columns.Add("事由入力ステータス")

        ' Uses the same database file as Load, with the connection string built again from
        ' My.Settings on each call.
        Cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.ResultDataFileName & ";Persist Security Info=False"
        Cn.Open()


        'OleDbのコマンドオブジェクトを生成
        Dim cmd2 As OleDbCommand = Cn.CreateCommand()

        ' Both queries return one row per entry of the given event and heat with 水路 below 20,
        ' ordered by heat and lane. 有効 is '○' only when there is no withdrawal mark and the goal
        ' is neither null nor blank, and '×' otherwise. The ChkKamei query's INNER JOIN on 加盟団体
        ' leaves out any entry whose federation number has no match.
        If _chkKamei Then
            cmd2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組, IIf([棄権印刷マーク] = '' And[ゴール] <> '' And Not IsNull([ゴール]),'○','×') AS 有効, 記録マスター.事由入力ステータス , 記録マスター.水路, 選手マスター.氏名, 選手マスター.カナ, 選手マスター.所属名称１, 選手マスター.所属名称１カナ, 記録マスター.ゴール, 記録マスター.新記録印刷マーク, 記録マスター.エントリータイム, 記録マスター.予選タイム, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク, 加盟団体.加盟団体名称 FROM (プログラム INNER JOIN (選手マスター INNER JOIN 記録マスター ON 選手マスター.選手番号 = 記録マスター.選手番号) ON プログラム.UID = 記録マスター.UID) INNER JOIN 加盟団体 ON 選手マスター.加盟団体番号 = 加盟団体.加盟団体番号 WHERE(((プログラム.競技番号) = ?) And ((記録マスター.組) = ?) And ((記録マスター.水路) < 20)) ORDER BY 記録マスター.組 , 記録マスター.水路;"
        Else
            cmd2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組,  IIf([棄権印刷マーク] = '' And[ゴール] <> '' And Not IsNull([ゴール]),'○','×') AS 有効, 記録マスター.事由入力ステータス , 記録マスター.水路, 選手マスター.氏名, 選手マスター.カナ, 選手マスター.所属名称１, 選手マスター.所属名称１カナ, 記録マスター.ゴール, 記録マスター.エントリータイム, 記録マスター.予選タイム, 記録マスター.新記録印刷マーク, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク FROM (プログラム INNER JOIN (選手マスター INNER JOIN 記録マスター ON 選手マスター.選手番号 = 記録マスター.選手番号) ON プログラム.UID = 記録マスター.UID) WHERE(((プログラム.競技番号) = ?) And ((記録マスター.組) = ?) And ((記録マスター.水路) < 20)) ORDER BY 記録マスター.組,  記録マスター.水路;"
        End If
        ' OLE DB binds parameters by position, not by name, so these must follow the order of the
        ' ? marks: event number first, heat second. Both values come from the properties, not from
        ' the pnum and kumi arguments.
        cmd2.Parameters.AddWithValue("@pnum", SendPnum)
        cmd2.Parameters.AddWithValue("@kumi", SendKumi)

        'SELECT文の実行とデータリーダの取得
        Dim dr2 As OleDbDataReader = cmd2.ExecuteReader()
        ' Copies each reader row into Dt. DBNull.ToString gives an empty string, so null names and
        ' marks become empty text wherever ToString is applied.
        While dr2.Read()

            'DataTableに行を追加
            Dim dtRow As DataRow = Dt.NewRow()

            dtRow("競技番号") = dr2("競技番号")
            dtRow("組") = dr2("組")
            dtRow("有効") = dr2("有効")
            ' With ChkZero the stored lane is lowered by one before it goes into the string
            ' column; for example, 4 becomes "3".
            If Not ChkZero Then
                dtRow("水路") = dr2("水路")
            Else
                dtRow("水路") = dr2("水路") - 1
            End If

            dtRow("氏名") = dr2("氏名").ToString().Trim()
            dtRow("カナ") = dr2("カナ")

            If Not _chkKamei Then
                dtRow("所属名称１") = dr2("所属名称１").ToString().Trim()
            Else
                ' Gives the federation name with every space removed, then '・', then the
                ' affiliation; only the affiliation is trimmed.
                dtRow("所属名称１") = dr2("加盟団体名称").ToString().Replace(" ", "") & "・" & dr2("所属名称１").ToString().Trim()
            End If


            dtRow("ゴール") = dr2("ゴール")
            ' The raw ゴール text is kept for display and for the tie check, while ゴール秒 holds the
            ' same time in seconds for sorting.
            dtRow("ゴール秒") = GoalSeconds(dr2("ゴール"))
            dtRow("新記録印刷マーク") = dr2("新記録印刷マーク").ToString().Trim()
            dtRow("棄権印刷マーク") = dr2("棄権印刷マーク").ToString().Trim()
            dtRow("中間新記録マーク") = dr2("中間新記録マーク").ToString().Trim()
            dtRow("事由入力ステータス") = dr2("事由入力ステータス")
            Dt.Rows.Add(dtRow)
        End While

        dr2.Close()
        Cn.Close()

        'データソースの設定
        Dim dv As New DataView(Dt)

        ' Lane count for this round: Heat takes precedence over TimeFinal, and TimeFinal over
        ' Final, with 10 kept if none is set. For a heat with intLaneHeats of 8, the start list
        ' gets exactly 8 rows.
        Dim laneCount As Integer = 10
        If Heat Then
            laneCount = intLaneHeats
        ElseIf TimeFinal Then
            laneCount = intLaneTimeFinal
        ElseIf Final Then
            laneCount = intLaneFinal
        End If
        ' Start list: one grid row for each lane number from 1 to laneCount, whether or not anyone
        ' is entered in that lane.
        If Not _blnresult Then
            For i As Integer = 1 To laneCount
                Dim R1 As DataGridViewRow = New DataGridViewRow()
                R1.CreateCells(dataGridView)
                If Not ChkZero Then
                    ' RowFilter picks the entry for this lane. Under ChkZero the stored values
                    ' were lowered by one, so grid row i looks for i - 1.
                    dv.RowFilter = "水路 = " & i
                Else
                    dv.RowFilter = "水路 = " & i - 1
                End If
                ' Exactly one match fills the row. No match, or more than one entry in the same
                ' lane, leaves only the lane number. 備考 gets the withdrawal mark, while 着順 and ゴール
                ' stay empty because they are hidden in this mode.
                If dv.Count = 1 Then
                    For Each r As DataRowView In dv
                        With R1
                            .Cells(1).Value = r("水路").ToString().Trim()
                            .Cells(2).Value = r("氏名").ToString().Trim()
                            .Cells(3).Value = r("所属名称１").ToString().Trim()
                            .Cells(5).Value = r("棄権印刷マーク").ToString().Trim


                            .Height = RowHeight
                        End With
                    Next
                Else
                    If Not ChkZero Then
                        R1.Cells(1).Value = i.ToString()
                    Else
                        ' The lane string is converted back to a number for the subtraction, so
                        ' lane 3 shows as 2, matching the lowered stored values.
                        R1.Cells(1).Value = i.ToString() - 1

                    End If
                End If

                ' The height is set again here so that empty-lane rows match the height of filled
                ' rows.
                R1.Height = RowHeight
                dataGridView.Rows.Add(R1)
            Next
        Else
            ' Order is 有効 descending, then the time in seconds (ゴール秒), then the withdrawal mark,
            ' so "59.80" comes before "1:02.10".
            dv.Sort = "有効 desc,ゴール秒,棄権印刷マーク"
            ' Tie-aware ranking over rows already sorted by time. tieCount counts the rows that
            ' share the time in lastGoal. Times 30.00, 30.00, 31.00 give ranks 1, 1,
            ' 3, because the third row adds the two tied rows to rank.
            Dim rank As Integer = 1
            Dim tieCount As Integer = 0
            Dim lastGoal As String = ""
            ' Ties are judged by comparing the ゴール text as it stands, not the ゴール秒 value.
            For Each row As DataRowView In dv
                ' An empty lastGoal means no time has been seen yet, so the first row's time starts
                ' the count.
                If lastGoal = "" Then lastGoal = row("ゴール").ToString()
                If lastGoal <> row("ゴール").ToString() Then
                    lastGoal = row("ゴール").ToString()
                    rank = rank + tieCount
                    tieCount = 1
                Else
                    tieCount = tieCount + 1
                End If
                Dim R1 As DataGridViewRow = New DataGridViewRow()
                R1.CreateCells(dataGridView)
                With R1
                    ' Only rows marked '○' show a rank. Rows marked '×' still go through the tie
                    ' counting above.
                    If row("有効") = "○" Then
                        .Cells(0).Value = rank.ToString()
                    End If
                    .Cells(1).Value = row("水路").ToString().Trim()
                    .Cells(2).Value = row("氏名").ToString().Trim()
                    .Cells(3).Value = row("所属名称１").ToString().Trim()
                    ' 失格 (disqualified) and 途中棄権 (withdrew during the race) rows get a blank time
                    ' even when a goal is stored; their mark can still appear in 備考.
                    If row("棄権印刷マーク") = "失格" Then
                        .Cells(4).Value = ""
                    ElseIf row("棄権印刷マーク") = "途中棄権" Then
                        .Cells(4).Value = ""
                    Else
                        .Cells(4).Value = row("ゴール").ToString().Trim()
                    End If
                    Dim biko As String
                    ' 備考 is the new-record mark followed by the split-record mark when there is
                    ' one, and otherwise by the withdrawal mark. A row that has both a
                    ' split-record mark and a withdrawal mark shows only the first two.
                    If Len(row("中間新記録マーク").ToString().Trim()) > 0 Then
                        biko = row("新記録印刷マーク").ToString().Trim() & row("中間新記録マーク").ToString().Trim()
                    Else
                        biko = row("新記録印刷マーク").ToString().Trim() & row("棄権印刷マーク").ToString().Trim()
                    End If
                    .Cells(5).Value = biko

                    .Height = RowHeight
                End With
                dataGridView.Rows.Add(R1)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Team version of Kojin for one heat. Columns 0 to 8 are 着順, レーン, チーム名, the four legs, ゴール and
    ''' 備考, and every cell index below follows that order.
    ''' </summary>
    Private Sub Relay(ByVal pnum As Short, ByVal kumi As Short)
        'データグリッドビューをクリア
        dataGridView.Columns.Clear()

        ' Print the columns to the DataGridView.
        dataGridView.Font = New Font("ＭＳ ゴシック", 18, FontStyle.Bold)
        dataGridView.ColumnHeadersDefaultCellStyle.Font = New Font(dataGridView.Font.Name, 12)
        dataGridView.DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        dataGridView.ColumnHeadersHeight = 20
        dataGridView.Columns.Add("着順", "着順")
        dataGridView.Columns("着順").Width = 70
        ' As in the individual grid, 着順 and ゴール are hidden rather than removed, so the indexes
        ' stay fixed between modes.
        If _blnresult Then dataGridView.Columns("着順").Visible = True Else dataGridView.Columns("着順").Visible = False
        dataGridView.Columns("着順").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        dataGridView.Columns.Add("レーン", "ﾚｰﾝ")
        dataGridView.Columns("レーン").Width = 40
        dataGridView.Columns("レーン").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Both branches add the same column; ChkKamei changes only the team text.
        If ChkKamei Then
            dataGridView.Columns.Add("チーム名", "チーム名")
        Else
            dataGridView.Columns.Add("チーム名", "チーム名")
        End If

        dataGridView.Columns.Add("１泳", "１泳")
        dataGridView.Columns.Add("２泳", "２泳")
        dataGridView.Columns.Add("３泳", "３泳")
        dataGridView.Columns.Add("４泳", "４泳")


        dataGridView.Columns.Add("ゴール", "ゴール")
        If _blnresult Then dataGridView.Columns("ゴール").Visible = True Else dataGridView.Columns("ゴール").Visible = False
        dataGridView.Columns("ゴール").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        dataGridView.Columns.Add("備考", "備考")

        ' Dt holds a name column and a kana column for each of the four swimmers, plus 中間記録, which
        ' results show beside the goal time.
        Dim Cn As New OleDbConnection
        Dim Dt As New DataTable

        Dt.Columns.Add("競技番号")
        Dt.Columns.Add("組")
        Dt.Columns.Add("有効")
        Dt.Columns.Add("水路")
        Dt.Columns.Add("チーム名")
        Dt.Columns.Add("第１泳者")
        Dt.Columns.Add("第２泳者")
        Dt.Columns.Add("第３泳者")
        Dt.Columns.Add("第４泳者")
        Dt.Columns.Add("第１カナ")
        Dt.Columns.Add("第２カナ")
        Dt.Columns.Add("第３カナ")
        Dt.Columns.Add("第４カナ")
        Dt.Columns.Add("ゴール")
        Dt.Columns.Add("ゴール秒", GetType(Double))
        Dt.Columns.Add("中間記録")
        Dt.Columns.Add("新記録印刷マーク")
        Dt.Columns.Add("棄権印刷マーク")
        Dt.Columns.Add("中間新記録マーク")
        Dt.Columns.Add("事由入力ステータス")

        Cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.ResultDataFileName & ";Persist Security Info=False"
        Cn.Open()


        'OleDbのコマンドオブジェクトを生成
        Dim cmd2 As OleDbCommand = Cn.CreateCommand()

        If ChkKamei Then
            ' Each of the four swimmer slots is a LEFT JOIN on its own alias of 選手マスター, so a
            ' missing or unknown swimmer gives a null name instead of dropping the team. The team
            ' is an INNER JOIN on 記録マスター.選手番号, so a record with no matching team is left out. Rows
            ' come ordered by heat, then lane, then 有効 descending.
            cmd2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組, 記録マスター.事由入力ステータス , 記録マスター.水路, IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') AS 有効, チームマスター.チーム名, チームマスター.ヨミガナ, 選手マスター_1.氏名 AS 第１泳者, 選手マスター_2.氏名 AS 第２泳者, 選手マスター_3.氏名 AS 第３泳者, 選手マスター_4.氏名 AS 第４泳者, 選手マスター_1.カナ AS 第１カナ, 選手マスター_2.カナ AS 第２カナ, 選手マスター_3.カナ AS 第３カナ, 選手マスター_4.カナ AS 第４カナ, 記録マスター.ゴール, 記録マスター.エントリータイム, 記録マスター.予選タイム, 記録マスター.中間記録, 記録マスター.新記録印刷マーク, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク, 加盟団体.加盟団体名称 FROM ((プログラム INNER JOIN ((((記録マスター LEFT JOIN 選手マスター AS 選手マスター_1 ON 記録マスター.第１泳者 = 選手マスター_1.選手番号) LEFT JOIN 選手マスター AS 選手マスター_2 ON 記録マスター.第２泳者 = 選手マスター_2.選手番号) LEFT JOIN 選手マスター AS 選手マスター_3 ON 記録マスター.第３泳者 = 選手マスター_3.選手番号) LEFT JOIN 選手マスター AS 選手マスター_4 ON 記録マスター.第４泳者 = 選手マスター_4.選手番号) ON プログラム.UID = 記録マスター.UID) INNER JOIN チームマスター ON 記録マスター.選手番号 = チームマスター.チーム番号) INNER JOIN 加盟団体 ON チームマスター.加盟団体番号 = 加盟団体.加盟団体番号 WHERE(((プログラム.競技番号) = ?) And ((記録マスター.組) = ?) And ((記録マスター.水路)  < 20)) ORDER BY 記録マスター.組, 記録マスター.水路, IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') DESC;"
        Else
            cmd2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組, 記録マスター.事由入力ステータス , 記録マスター.水路, IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') AS 有効, チームマスター.チーム名, チームマスター.ヨミガナ, 選手マスター_1.氏名 AS 第１泳者, 選手マスター_2.氏名 AS 第２泳者, 選手マスター_3.氏名 AS 第３泳者, 選手マスター_4.氏名 AS 第４泳者, 選手マスター_1.カナ AS 第１カナ, 選手マスター_2.カナ AS 第２カナ, 選手マスター_3.カナ AS 第３カナ, 選手マスター_4.カナ AS 第４カナ, 記録マスター.ゴール, 記録マスター.エントリータイム, 記録マスター.予選タイム, 記録マスター.中間記録, 記録マスター.新記録印刷マーク, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク FROM (プログラム INNER JOIN ((((記録マスター LEFT JOIN 選手マスター AS 選手マスター_1 ON 記録マスター.第１泳者 = 選手マスター_1.選手番号) LEFT JOIN 選手マスター AS 選手マスター_2 ON 記録マスター.第２泳者 = 選手マスター_2.選手番号) LEFT JOIN 選手マスター AS 選手マスター_3 ON 記録マスター.第３泳者 = 選手マスター_3.選手番号) LEFT JOIN 選手マスター AS 選手マスター_4 ON 記録マスター.第４泳者 = 選手マスター_4.選手番号) ON プログラム.UID = 記録マスター.UID) INNER JOIN チームマスター ON 記録マスター.選手番号 = チームマスター.チーム番号 WHERE(((プログラム.競技番号) = ?) And ((記録マスター.組) = ?) And ((記録マスター.水路)  < 20)) ORDER BY 記録マスター.組, 記録マスター.水路, IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') DESC;"
        End If
        ' Binding is positional again: event number first, then heat.
        cmd2.Parameters.AddWithValue("@pnum", SendPnum)
        cmd2.Parameters.AddWithValue("@kumi", SendKumi)

        'SELECT文の実行とデータリーダの取得
        Dim dr2 As OleDbDataReader = cmd2.ExecuteReader()
        While dr2.Read()

            'DataTableに行を追加
            Dim dtRow As DataRow = Dt.NewRow()

            dtRow("競技番号") = dr2("競技番号")
            dtRow("組") = dr2("組")
            dtRow("有効") = dr2("有効")
            If Not ChkZero Then
                dtRow("水路") = dr2("水路")
            Else
                dtRow("水路") = dr2("水路") - 1

            End If
            If Not ChkKamei Then
                dtRow("チーム名") = dr2("チーム名").ToString().Trim()
            Else
                ' Federation name with its spaces removed, then '・', then the trimmed team name.
                dtRow("チーム名") = dr2("加盟団体名称").ToString().Replace(" ", "") & "・" & dr2("チーム名").ToString().Trim()
            End If
            ' The nulls from the LEFT JOINs become empty strings through ToString, so an unfilled
            ' leg shows blank.
            dtRow("第１泳者") = dr2("第１泳者").ToString().Trim()
            dtRow("第２泳者") = dr2("第２泳者").ToString().Trim()
            dtRow("第３泳者") = dr2("第３泳者").ToString().Trim()
            dtRow("第４泳者") = dr2("第４泳者").ToString().Trim()
            dtRow("第１カナ") = dr2("第１カナ").ToString().Trim()
            dtRow("第２カナ") = dr2("第２カナ").ToString().Trim()
            dtRow("第３カナ") = dr2("第３カナ").ToString().Trim()
            dtRow("第４カナ") = dr2("第４カナ").ToString().Trim()
            dtRow("ゴール") = dr2("ゴール")
            dtRow("ゴール秒") = GoalSeconds(dr2("ゴール"))
            ' 中間記録 is copied untrimmed and later shown in parentheses after the goal time.
            dtRow("中間記録") = dr2("中間記録")
            dtRow("新記録印刷マーク") = dr2("新記録印刷マーク").ToString().Trim()
            dtRow("棄権印刷マーク") = dr2("棄権印刷マーク").ToString().Trim()
            dtRow("中間新記録マーク") = dr2("中間新記録マーク").ToString().Trim()

            Dt.Rows.Add(dtRow)
        End While

        dr2.Close()
        Cn.Close()

        'データソースの設定
        Dim dv As New DataView(Dt)

        Dim laneCount As Integer = 10
        If Heat Then
            laneCount = intLaneHeats
        ElseIf TimeFinal Then
            laneCount = intLaneTimeFinal
        ElseIf Final Then
            laneCount = intLaneFinal
        End If
        ' Start list: the legs go into cells 3 to 6 and the withdrawal mark into 備考 at index 8,
        ' while cell 7 (ゴール) stays empty.
        If Not blnResult Then
            For i As Integer = 1 To laneCount
                Dim R1 As DataGridViewRow = New DataGridViewRow()
                R1.CreateCells(dataGridView)
                If Not ChkZero Then
                    dv.RowFilter = "水路 = " & i
                Else
                    dv.RowFilter = "水路 = " & i - 1
                End If

                ' A lane is filled only when exactly one team matches. Otherwise only the lane
                ' number is set, and hyouji later paints that row lime because cell 3 stays unset.
                If dv.Count = 1 Then
                    For Each r As DataRowView In dv
                        With R1
                            .Cells(1).Value = r("水路").ToString().Trim()
                            .Cells(2).Value = r("チーム名").ToString().Trim()
                            .Cells(3).Value = r("第１泳者").ToString().Trim()
                            .Cells(4).Value = r("第２泳者").ToString().Trim()
                            .Cells(5).Value = r("第３泳者").ToString().Trim()
                            .Cells(6).Value = r("第４泳者").ToString().Trim()
                            .Cells(8).Value = r("棄権印刷マーク").ToString().Trim


                            .Height = RowHeight
                        End With
                    Next
                Else
                    If Not ChkZero Then
                        R1.Cells(1).Value = i.ToString()

                    Else
                        ' The same string-to-number subtraction as the individual grid, so lane 3
                        ' displays as 2.
                        R1.Cells(1).Value = i.ToString() - 1

                    End If
                End If

                R1.Height = RowHeight
                dataGridView.Rows.Add(R1)
            Next
        Else
            ' The same sort order and tie-aware ranking as Kojin's results, applied to teams
            ' instead of swimmers.
            dv.Sort = "有効 desc ,ゴール秒,棄権印刷マーク"
            Dim rank As Integer = 1
            Dim lastGoal As String = ""
            Dim tieCount As Integer = 0
            For Each row As DataRowView In dv
                If lastGoal = "" Then lastGoal = row("ゴール").ToString()
                If lastGoal <> row("ゴール").ToString() Then
                    lastGoal = row("ゴール").ToString()
                    rank = rank + tieCount
                    tieCount = 1
                Else
                    tieCount = tieCount + 1
                End If
                Dim R1 As DataGridViewRow = New DataGridViewRow()
                R1.CreateCells(dataGridView)
                With R1
                    If row("有効") = "○" Then
                        .Cells(0).Value = rank.ToString()
                    End If

                    .Cells(1).Value = row("水路").ToString().Trim()
                    .Cells(2).Value = row("チーム名").ToString().Trim()
                    .Cells(3).Value = row("第１泳者").ToString().Trim()
                    .Cells(4).Value = row("第２泳者").ToString().Trim()
                    .Cells(5).Value = row("第３泳者").ToString().Trim()
                    .Cells(6).Value = row("第４泳者").ToString().Trim()
                    ' Invalid rows show no time. Valid rows show the goal followed by the split in
                    ' parentheses; for example, 3:45.20 and 1:50.10 give "3:45.20(1:50.10)".
                    If row("有効") = "×" Then
                        .Cells(7).Value = ""
                    Else
                        .Cells(7).Value = row("ゴール").ToString() & "(" & row("中間記録").ToString() & ")"
                    End If

                    Dim biko As String
                    ' The same 備考 rule as the individual grid, written to cell 8 here.
                    If Len(row("中間新記録マーク").ToString().Trim()) > 0 Then
                        biko = row("新記録印刷マーク").ToString().Trim() & row("中間新記録マーク").ToString().Trim()
                    Else
                        biko = row("新記録印刷マーク").ToString().Trim() & row("棄権印刷マーク").ToString().Trim()
                    End If
                    .Cells(8).Value = biko

                    .Height = RowHeight
                End With
                dataGridView.Rows.Add(R1)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Individual grid for every heat of the event at once, with an extra 組 column. The indexes are
    ''' 着順 0, 組 1, レーン 2, 氏名 3, 所属 4, ゴール 5 and 備考 6, so from the lane onward each index is one
    ''' higher than in Kojin.
    ''' </summary>
    Private Sub KojinS(ByVal pnum As Short)
        'データグリッドビューをクリア
        dataGridView.Columns.Clear()

        ' Print the columns to the DataGridView.
        dataGridView.Font = New Font("ＭＳ ゴシック", 18, FontStyle.Bold)
        dataGridView.ColumnHeadersDefaultCellStyle.Font = New Font(dataGridView.Font.Name, 12)
        dataGridView.DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        dataGridView.ColumnHeadersHeight = 20

        dataGridView.Columns.Add("着順", "着順")
        dataGridView.Columns("着順").Width = 70
        If blnResult Then dataGridView.Columns("着順").Visible = True Else dataGridView.Columns("着順").Visible = False
        dataGridView.Columns("着順").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dataGridView.Columns.Add("組", "組")
        dataGridView.Columns("組").Width = 40
        ' 組 is shown only in results, where rows from different heats are mixed; in the start list
        ' each block of rows comes from a single heat.
        If blnResult Then dataGridView.Columns("組").Visible = True Else dataGridView.Columns("組").Visible = False
        dataGridView.Columns("組").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dataGridView.Columns.Add("レーン", "ﾚｰﾝ")
        dataGridView.Columns("レーン").Width = 40
        dataGridView.Columns("レーン").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        dataGridView.Columns.Add("氏名", "氏名")
        dataGridView.Columns("氏名").Width = 180
        If _chkKamei Then
            dataGridView.Columns.Add("所属", "所属")
            dataGridView.Columns("所属").Width = 180
        Else
            dataGridView.Columns.Add("所属", "所属")
            dataGridView.Columns("所属").Width = 180
        End If

        dataGridView.Columns.Add("ゴール", "ゴール")
        dataGridView.Columns("ゴール").Width = 120
        If blnResult Then dataGridView.Columns("ゴール").Visible = True Else dataGridView.Columns("ゴール").Visible = False
        dataGridView.Columns("ゴール").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        dataGridView.Columns.Add("備考", "備考")
        dataGridView.Columns("備考").Width = 130

        Dim Cn As New OleDbConnection
        Dim Dt As New DataTable

        Dt.Columns.Add("競技番号")
        Dt.Columns.Add("組")
        Dt.Columns.Add("有効")
        Dt.Columns.Add("水路")
        Dt.Columns.Add("氏名")
        Dt.Columns.Add("カナ")
        Dt.Columns.Add("所属名称１")
        Dt.Columns.Add("ゴール")
        Dt.Columns.Add("ゴール秒", GetType(Double))
        Dt.Columns.Add("新記録印刷マーク")
        Dt.Columns.Add("棄権印刷マーク")
        Dt.Columns.Add("中間新記録マーク")
        Dt.Columns.Add("事由入力ステータス")

        Cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.ResultDataFileName & ";Persist Security Info=False"
        Cn.Open()


        'OleDbのコマンドオブジェクトを生成
        Dim cmd2 As OleDbCommand = Cn.CreateCommand()

        ' These are Kojin's queries without the heat condition, so every heat of the event comes
        ' back, ordered by heat and then lane.
        If _chkKamei Then
            cmd2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組, IIf([棄権印刷マーク] = '' And[ゴール] <> '' And Not IsNull([ゴール]),'○','×') AS 有効, 記録マスター.事由入力ステータス , 記録マスター.水路, 選手マスター.氏名, 選手マスター.カナ, 選手マスター.所属名称１, 選手マスター.所属名称１カナ, 記録マスター.ゴール, 記録マスター.新記録印刷マーク, 記録マスター.エントリータイム, 記録マスター.予選タイム, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク, 加盟団体.加盟団体名称 FROM (プログラム INNER JOIN (選手マスター INNER JOIN 記録マスター ON 選手マスター.選手番号 = 記録マスター.選手番号) ON プログラム.UID = 記録マスター.UID) INNER JOIN 加盟団体 ON 選手マスター.加盟団体番号 = 加盟団体.加盟団体番号 WHERE(((プログラム.競技番号) = ?) And ((記録マスター.水路) < 20)) ORDER BY 記録マスター.組 , 記録マスター.水路;"
        Else
            cmd2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組,  IIf([棄権印刷マーク] = '' And[ゴール] <> '' And Not IsNull([ゴール]),'○','×') AS 有効, 記録マスター.事由入力ステータス , 記録マスター.水路, 選手マスター.氏名, 選手マスター.カナ, 選手マスター.所属名称１, 選手マスター.所属名称１カナ, 記録マスター.ゴール, 記録マスター.エントリータイム, 記録マスター.予選タイム, 記録マスター.新記録印刷マーク, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク FROM (プログラム INNER JOIN (選手マスター INNER JOIN 記録マスター ON 選手マスター.選手番号 = 記録マスター.選手番号) ON プログラム.UID = 記録マスター.UID) WHERE(((プログラム.競技番号) = ?) And ((記録マスター.水路) < 20)) ORDER BY 記録マスター.組,  記録マスター.水路;"
        End If
        ' Only one ? remains, so only the event number is bound.
        cmd2.Parameters.AddWithValue("@pnum", SendPnum)

        'SELECT文の実行とデータリーダの取得
        Dim dr2 As OleDbDataReader = cmd2.ExecuteReader()
        While dr2.Read()

            'DataTableに行を追加
            Dim dtRow As DataRow = Dt.NewRow()

            dtRow("競技番号") = dr2("競技番号")
            dtRow("組") = dr2("組")
            dtRow("有効") = dr2("有効")
            If Not ChkZero Then
                dtRow("水路") = dr2("水路")
            Else
                dtRow("水路") = dr2("水路") - 1
            End If

            dtRow("氏名") = dr2("氏名").ToString().Trim()
            dtRow("カナ") = dr2("カナ")

            If Not _chkKamei Then
                dtRow("所属名称１") = dr2("所属名称１").ToString().Trim()
            Else
                dtRow("所属名称１") = dr2("加盟団体名称").ToString().Replace(" ", "") & "・" & dr2("所属名称１").ToString().Trim()
            End If

            dtRow("ゴール") = dr2("ゴール")
            dtRow("ゴール秒") = GoalSeconds(dr2("ゴール"))
            dtRow("新記録印刷マーク") = dr2("新記録印刷マーク").ToString().Trim()
            dtRow("棄権印刷マーク") = dr2("棄権印刷マーク").ToString().Trim()
            dtRow("中間新記録マーク") = dr2("中間新記録マーク").ToString().Trim()
            dtRow("事由入力ステータス") = dr2("事由入力ステータス")

            Dt.Rows.Add(dtRow)
        End While

        dr2.Close()
        Cn.Close()

        'データソースの設定
        Dim dv As New DataView(Dt)

        Dim laneCount As Integer = 10
        If Heat Then
            laneCount = intLaneHeats
        ElseIf TimeFinal Then
            laneCount = intLaneTimeFinal
        ElseIf Final Then
            laneCount = intLaneFinal
        End If
        ' Start list: ToTable(True, "組") yields each distinct heat once, in the order the query
        ' returned them, and each heat gets laneCount rows; for example, 3 heats with 8 lanes give
        ' 24 rows, empty lanes included.
        If Not _blnresult Then
            ' One block of lanes for each heat, in heat order, with the heat in column 1.
            For Each kumi As DataRow In Dt.DefaultView.ToTable(True, "組").Rows
                For i As Integer = 1 To laneCount
                    Dim R1 As DataGridViewRow = New DataGridViewRow()
                    R1.CreateCells(dataGridView)
                    ' The heat number goes into column 1 of every row, including empty lanes.
                    R1.Cells(1).Value = kumi("組")
                    If Not ChkZero Then
                        ' The filter uses heat and lane together because lane numbers repeat
                        ' across heats; the heat value is joined into the expression as text.
                        dv.RowFilter = "組 = " & kumi("組") & " And 水路 = " & i
                    Else
                        dv.RowFilter = "組 = " & kumi("組") & " And 水路 = " & i - 1
                    End If

                    ' The same single-match rule as Kojin, with the withdrawal mark going into 備考
                    ' at index 6.
                    If dv.Count = 1 Then
                        For Each r As DataRowView In dv
                            With R1
                                .Cells(2).Value = r("水路").ToString().Trim()
                                .Cells(3).Value = r("氏名").ToString().Trim()
                                .Cells(4).Value = r("所属名称１").ToString().Trim()
                                .Cells(6).Value = r("棄権印刷マーク").ToString().Trim
                                .Height = RowHeight
                            End With
                        Next
                    Else
                        If Not ChkZero Then
                            R1.Cells(2).Value = i.ToString()
                        Else
                            ' The lane string is converted back to a number for the subtraction,
                            ' as in Kojin.
                            R1.Cells(2).Value = i.ToString() - 1
                        End If

                    End If

                    R1.Height = RowHeight
                    dataGridView.Rows.Add(R1)
                Next
            Next
        Else
            ' Results: one ranking over every heat together, so places compare times across heats
            ' rather than within one heat.
            dv.Sort = "有効 desc,ゴール秒,棄権印刷マーク"
            Dim rank As Integer = 1
            Dim lastGoal As String = ""
            Dim tieCount As Integer = 0
            For Each row As DataRowView In dv
                If lastGoal = "" Then lastGoal = row("ゴール").ToString()
                If lastGoal <> row("ゴール").ToString() Then
                    lastGoal = row("ゴール").ToString()
                    rank = rank + tieCount
                    tieCount = 1
                Else
                    tieCount = tieCount + 1
                End If
                Dim R1 As DataGridViewRow = New DataGridViewRow()
                R1.CreateCells(dataGridView)
                With R1
                    If row("有効") = "○" Then
                        .Cells(0).Value = rank.ToString()
                    End If
                    ' The heat appears beside each ranked row so that rows from different heats
                    ' can be told apart.
                    .Cells(1).Value = row("組").ToString().Trim()
                    .Cells(2).Value = row("水路").ToString().Trim()
                    .Cells(3).Value = row("氏名").ToString().Trim()
                    .Cells(4).Value = row("所属名称１").ToString().Trim()
                    ' The same blanking of the time for 失格 and 途中棄権 as in Kojin, one column
                    ' further right.
                    If row("棄権印刷マーク") = "失格" Then
                        .Cells(5).Value = ""
                    ElseIf row("棄権印刷マーク") = "途中棄権" Then
                        .Cells(5).Value = ""
                    Else
                        .Cells(5).Value = row("ゴール").ToString().Trim()
                    End If

                    Dim biko As String
                    If Len(row("中間新記録マーク").ToString().Trim()) > 0 Then
                        biko = row("新記録印刷マーク").ToString().Trim() & row("中間新記録マーク").ToString().Trim()

                    Else
                        biko = row("新記録印刷マーク").ToString().Trim() & row("棄権印刷マーク").ToString().Trim()
                    End If
                    .Cells(6).Value = biko

                    .Height = RowHeight
                End With
                dataGridView.Rows.Add(R1)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Team grid for every heat of the event. The indexes are 着順 0, 組 1, レーン 2, チーム名 3, legs 4 to
    ''' 7, ゴール 8 and 備考 9. Unlike KojinS, the 組 column stays visible in both modes.
    ''' </summary>
    Private Sub RelayS(ByVal pnum As Short)
        'データグリッドビューをクリア
        dataGridView.Columns.Clear()

        ' Print the columns to the DataGridView.
        dataGridView.Font = New Font("ＭＳ ゴシック", 18, FontStyle.Bold)
        dataGridView.ColumnHeadersDefaultCellStyle.Font = New Font(dataGridView.Font.Name, 12)
        dataGridView.DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        dataGridView.ColumnHeadersHeight = 20


        dataGridView.Columns.Add("着順", "着順")
        dataGridView.Columns("着順").Width = 70
        If _blnresult Then dataGridView.Columns("着順").Visible = True Else dataGridView.Columns("着順").Visible = False
        dataGridView.Columns("着順").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dataGridView.Columns.Add("組", "組")
        dataGridView.Columns("組").Width = 40
        dataGridView.Columns("組").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dataGridView.Columns.Add("レーン", "ﾚｰﾝ")
        dataGridView.Columns("レーン").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        If ChkKamei Then
            dataGridView.Columns.Add("チーム名", "チーム名")
        Else
            dataGridView.Columns.Add("チーム名", "チーム名")
        End If

        dataGridView.Columns.Add("１泳", "１泳")
        dataGridView.Columns.Add("２泳", "２泳")
        dataGridView.Columns.Add("３泳", "３泳")
        dataGridView.Columns.Add("４泳", "４泳")

        dataGridView.Columns.Add("ゴール", "ゴール")
        If _blnresult Then dataGridView.Columns("ゴール").Visible = True Else dataGridView.Columns("ゴール").Visible = False
        dataGridView.Columns("ゴール").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        dataGridView.Columns.Add("備考", "備考")

        Dim Cn As New OleDbConnection
        Dim Dt As New DataTable

        Dt.Columns.Add("競技番号")
        Dt.Columns.Add("組")
        Dt.Columns.Add("有効")
        Dt.Columns.Add("水路")
        Dt.Columns.Add("チーム名")
        Dt.Columns.Add("第１泳者")
        Dt.Columns.Add("第２泳者")
        Dt.Columns.Add("第３泳者")
        Dt.Columns.Add("第４泳者")
        Dt.Columns.Add("第１カナ")
        Dt.Columns.Add("第２カナ")
        Dt.Columns.Add("第３カナ")
        Dt.Columns.Add("第４カナ")
        Dt.Columns.Add("ゴール")
        Dt.Columns.Add("ゴール秒", GetType(Double))
        Dt.Columns.Add("中間記録")
        Dt.Columns.Add("新記録印刷マーク")
        Dt.Columns.Add("棄権印刷マーク")
        Dt.Columns.Add("中間新記録マーク")
        Dt.Columns.Add("事由入力ステータス")

        Cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.ResultDataFileName & ";Persist Security Info=False"
        Cn.Open()


        'OleDbのコマンドオブジェクトを生成
        Dim cmd2 As OleDbCommand = Cn.CreateCommand()

        ' These are Relay's queries without the heat condition, returning every heat ordered by
        ' heat, lane and 有効.
        If ChkKamei Then
            cmd2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組, 記録マスター.事由入力ステータス , 記録マスター.水路, IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') AS 有効, チームマスター.チーム名, チームマスター.ヨミガナ, 選手マスター_1.氏名 AS 第１泳者, 選手マスター_2.氏名 AS 第２泳者, 選手マスター_3.氏名 AS 第３泳者, 選手マスター_4.氏名 AS 第４泳者, 選手マスター_1.カナ AS 第１カナ, 選手マスター_2.カナ AS 第２カナ, 選手マスター_3.カナ AS 第３カナ, 選手マスター_4.カナ AS 第４カナ, 記録マスター.ゴール, 記録マスター.エントリータイム, 記録マスター.予選タイム, 記録マスター.中間記録, 記録マスター.新記録印刷マーク, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク, 加盟団体.加盟団体名称 FROM ((プログラム INNER JOIN ((((記録マスター LEFT JOIN 選手マスター AS 選手マスター_1 ON 記録マスター.第１泳者 = 選手マスター_1.選手番号) LEFT JOIN 選手マスター AS 選手マスター_2 ON 記録マスター.第２泳者 = 選手マスター_2.選手番号) LEFT JOIN 選手マスター AS 選手マスター_3 ON 記録マスター.第３泳者 = 選手マスター_3.選手番号) LEFT JOIN 選手マスター AS 選手マスター_4 ON 記録マスター.第４泳者 = 選手マスター_4.選手番号) ON プログラム.UID = 記録マスター.UID) INNER JOIN チームマスター ON 記録マスター.選手番号 = チームマスター.チーム番号) INNER JOIN 加盟団体 ON チームマスター.加盟団体番号 = 加盟団体.加盟団体番号 WHERE(((プログラム.競技番号) = ?) And ((記録マスター.水路)  < 20)) ORDER BY 記録マスター.組, 記録マスター.水路, IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') DESC;"
        Else
            cmd2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組, 記録マスター.事由入力ステータス , 記録マスター.水路, IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') AS 有効, チームマスター.チーム名, チームマスター.ヨミガナ, 選手マスター_1.氏名 AS 第１泳者, 選手マスター_2.氏名 AS 第２泳者, 選手マスター_3.氏名 AS 第３泳者, 選手マスター_4.氏名 AS 第４泳者, 選手マスター_1.カナ AS 第１カナ, 選手マスター_2.カナ AS 第２カナ, 選手マスター_3.カナ AS 第３カナ, 選手マスター_4.カナ AS 第４カナ, 記録マスター.ゴール, 記録マスター.エントリータイム, 記録マスター.予選タイム, 記録マスター.中間記録, 記録マスター.新記録印刷マーク, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク FROM (プログラム INNER JOIN ((((記録マスター LEFT JOIN 選手マスター AS 選手マスター_1 ON 記録マスター.第１泳者 = 選手マスター_1.選手番号) LEFT JOIN 選手マスター AS 選手マスター_2 ON 記録マスター.第２泳者 = 選手マスター_2.選手番号) LEFT JOIN 選手マスター AS 選手マスター_3 ON 記録マスター.第３泳者 = 選手マスター_3.選手番号) LEFT JOIN 選手マスター AS 選手マスター_4 ON 記録マスター.第４泳者 = 選手マスター_4.選手番号) ON プログラム.UID = 記録マスター.UID) INNER JOIN チームマスター ON 記録マスター.選手番号 = チームマスター.チーム番号 WHERE(((プログラム.競技番号) = ?) And ((記録マスター.水路)  < 20)) ORDER BY 記録マスター.組, 記録マスター.水路, IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') DESC;"
        End If
        ' Only the event number is bound, matching the single ? in the query.
        cmd2.Parameters.AddWithValue("@pnum", SendPnum)

        'SELECT文の実行とデータリーダの取得
        Dim dr2 As OleDbDataReader = cmd2.ExecuteReader()
        While dr2.Read()

            'DataTableに行を追加
            Dim dtRow As DataRow = Dt.NewRow()

            dtRow("競技番号") = dr2("競技番号")
            dtRow("組") = dr2("組")
            dtRow("有効") = dr2("有効")
            If Not ChkZero Then
                dtRow("水路") = dr2("水路")
            Else
                dtRow("水路") = dr2("水路") - 1
            End If

            If Not ChkKamei Then
                dtRow("チーム名") = dr2("チーム名").ToString().Trim()
            Else
                dtRow("チーム名") = dr2("加盟団体名称").ToString().Replace(" ", "") & "・" & dr2("チーム名").ToString().Trim()
            End If
            dtRow("第１泳者") = dr2("第１泳者").ToString().Trim()
            dtRow("第２泳者") = dr2("第２泳者").ToString().Trim()
            dtRow("第３泳者") = dr2("第３泳者").ToString().Trim()
            dtRow("第４泳者") = dr2("第４泳者").ToString().Trim()
            dtRow("第１カナ") = dr2("第１カナ").ToString().Trim()
            dtRow("第２カナ") = dr2("第２カナ").ToString().Trim()
            dtRow("第３カナ") = dr2("第３カナ").ToString().Trim()
            dtRow("第４カナ") = dr2("第４カナ").ToString().Trim()
            dtRow("ゴール") = dr2("ゴール")
            dtRow("ゴール秒") = GoalSeconds(dr2("ゴール"))
            dtRow("中間記録") = dr2("中間記録")
            dtRow("新記録印刷マーク") = dr2("新記録印刷マーク").ToString().Trim()
            dtRow("棄権印刷マーク") = dr2("棄権印刷マーク").ToString().Trim()
            dtRow("中間新記録マーク") = dr2("中間新記録マーク").ToString().Trim()

            Dt.Rows.Add(dtRow)
        End While

        dr2.Close()
        Cn.Close()

        'データソースの設定
        Dim dv As New DataView(Dt)

        Dim laneCount As Integer = 10
        If Heat Then
            laneCount = intLaneHeats
        ElseIf TimeFinal Then
            laneCount = intLaneTimeFinal
        ElseIf Final Then
            laneCount = intLaneFinal
        End If
        ' Start list per heat, as in KojinS, with the legs in cells 4 to 7 and the withdrawal mark
        ' in cell 9.
        If Not blnResult Then
            ' One block of lanes for each heat, in heat order, with the heat in column 1.
            For Each kumi As DataRow In Dt.DefaultView.ToTable(True, "組").Rows
                For i As Integer = 1 To laneCount
                    Dim R1 As DataGridViewRow = New DataGridViewRow()
                    R1.CreateCells(dataGridView)
                    R1.Cells(1).Value = kumi("組")
                    If Not ChkZero Then
                        dv.RowFilter = "組 = " & kumi("組") & " And 水路 = " & i
                    Else
                        dv.RowFilter = "組 = " & kumi("組") & " And 水路 = " & i - 1
                    End If
                    If dv.Count = 1 Then
                        For Each r As DataRowView In dv
                            With R1
                                .Cells(2).Value = r("水路").ToString().Trim()
                                .Cells(3).Value = r("チーム名").ToString().Trim()
                                .Cells(4).Value = r("第１泳者").ToString().Trim()
                                .Cells(5).Value = r("第２泳者").ToString().Trim()
                                .Cells(6).Value = r("第３泳者").ToString().Trim()
                                .Cells(7).Value = r("第４泳者").ToString().Trim()
                                .Cells(9).Value = r("棄権印刷マーク").ToString().Trim


                                .Height = RowHeight
                            End With
                        Next
                    Else
                        If Not ChkZero Then
                            R1.Cells(2).Value = i.ToString()
                        Else
                            R1.Cells(2).Value = i.ToString() - 1
                        End If
                    End If

                    R1.Height = RowHeight
                    dataGridView.Rows.Add(R1)
                Next
            Next
        Else
            ' One ranking over all heats, with the goal and split in cell 8 and 備考 in cell 9.
            dv.Sort = "有効 desc ,ゴール秒,棄権印刷マーク"
            Dim rank As Integer = 1
            Dim lastGoal As String = ""
            Dim tieCount As Integer = 0
            For Each row As DataRowView In dv
                If lastGoal = "" Then lastGoal = row("ゴール").ToString()
                If lastGoal <> row("ゴール").ToString() Then
                    lastGoal = row("ゴール").ToString()
                    rank = rank + tieCount
                    tieCount = 1
                Else
                    tieCount = tieCount + 1
                End If
                Dim R1 As DataGridViewRow = New DataGridViewRow()
                R1.CreateCells(dataGridView)
                With R1
                    If row("有効") = "○" Then
                        .Cells(0).Value = rank.ToString()
                    End If
                    .Cells(1).Value = row("組").ToString().Trim()
                    .Cells(2).Value = row("水路").ToString().Trim()
                    .Cells(3).Value = row("チーム名").ToString().Trim()
                    .Cells(4).Value = row("第１泳者").ToString().Trim()
                    .Cells(5).Value = row("第２泳者").ToString().Trim()
                    .Cells(6).Value = row("第３泳者").ToString().Trim()
                    .Cells(7).Value = row("第４泳者").ToString().Trim()
                    ' Invalid teams show no time; valid teams show the goal followed by the split
                    ' in parentheses.
                    If row("有効") = "×" Then
                        .Cells(8).Value = ""
                    Else
                        .Cells(8).Value = row("ゴール").ToString() & "(" & row("中間記録").ToString() & ")"
                    End If

                    Dim biko As String
                    If Len(row("中間新記録マーク").ToString().Trim()) > 0 Then
                        biko = row("新記録印刷マーク").ToString().Trim() & row("中間新記録マーク").ToString().Trim()

                    Else
                        biko = row("新記録印刷マーク").ToString().Trim() & row("棄権印刷マーク").ToString().Trim()
                    End If

                    .Cells(9).Value = biko

                    .Height = RowHeight
                End With
                dataGridView.Rows.Add(R1)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Loads every heat of event _sendPnum. When blnShow is set, it slides the grid down into
    ''' place, then brings back the title picture and label with a results caption.
    ''' </summary>
    Sub hyoujiS()
        ' The two checks are mutually exclusive, so exactly one builder runs.
        If blnRelay Then
            RelayS(_sendPnum)
        End If
        If Not blnRelay Then
            KojinS(_sendPnum)
        End If

        If _blnshow Then
            dataGridView.Visible = True
            dataGridView.ClearSelection()


            Dim avgHeight As Integer
            Dim totalHeight As Integer = 0
            Dim sheetleft As Integer
            Dim sheetwidth As Integer
            sheetleft = dataGridView.Location.X
            sheetwidth = dataGridView.Width
            ' The picture and label are hidden while the grid moves and shown again once it has
            ' settled.
            pictureBox1.Visible = False
            label1.Visible = False
            ' The sum of all row heights; the grid is sized to hold every row at once while it
            ' slides.
            For Each R1 As DataGridViewRow In dataGridView.Rows
                totalHeight += R1.Height

            Next
            dataGridView.Size = New Point(sheetwidth, totalHeight + 1)
            ' The grid starts above its resting place, at 75 minus its height. For example, 20
            ' rows of 30 px give a height of 600 and a start Y of -525.
            dataGridView.Location = New Point(sheetleft, totalHeight * -1 + 75)
            ' Integer division by the row count. With no rows at all it divides by zero and
            ' throws, so the event needs at least one row here.
            avgHeight = totalHeight \ dataGridView.Rows.Count
            ' Milliseconds per one-pixel step: a SleepTime of 2 gives 10 ms and 4 gives 0. A
            ' setting above 4 gives a negative value, which Thread.Sleep rejects.
            Dim sleeptime As Integer = (4 - My.Settings.SleepTime) * 5
            ' Moves one pixel per pass and lets the window repaint through DoEvents. The 600-pixel
            ' example takes 600 passes, and the UI thread stays busy for the whole slide.
            Do
                dataGridView.Location = New Point(sheetleft, dataGridView.Location.Y + 1)
                Application.DoEvents()
                Thread.Sleep(sleeptime)
            Loop Until dataGridView.Location.Y >= 75
            ' Pins the final position at 75, where the loop stops.
            dataGridView.Location = New Point(sheetleft, 75)
            ' Holds the full table for 1.5 seconds, then cuts the grid to eight average rows; 30
            ' px rows give 240 px.
            Thread.Sleep(1500)
            dataGridView.Size = New Point(sheetwidth, avgHeight * 8)
            pictureBox1.Visible = True
            label1.Visible = True
            label1.Text = ""
            ' The caption joins "No.", the event number, a space, then class, sex, distance and
            ' event with no separators, then a full-width space and 競技結果.
            label1.Text = "No." & _sendPnum.ToString() & " " & ClassJ & SexJ & Kyori & Syumoku & "　競技結果"
        Else
            dataGridView.Visible = False
        End If
        dataGridView.ClearSelection()


    End Sub

End Class
