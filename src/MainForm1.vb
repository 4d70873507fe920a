' Loads the meet settings and the event program from an Access results database through the Jet
' OLE DB provider, lists every heat in lstPro, and fills DGV for the selected heat with one row
' per lane, using an individual or a relay layout. The next-swimmer, back and cell-click handlers
' walk the lanes in the order held in LaneOrder, select a row and copy its cells into mf3's
' SendData properties. The other buttons set mf4's properties and call its hyouji or hyoujiS.
' These handlers share index, rownum and LaneOrder. Program must fill lstPro before any
' SelectedItem cast, and a grid must exist before sensyuOrder scans it.
Option Compare Text
Imports System.Data.OleDb
Public Class MainForm1

    ''' <summary>
    ''' Lane counts for heats, timed finals and finals. MainForm1_Load replaces these defaults with
    ''' the 使用水路 columns of 大会設定.
    ''' </summary>
    Private intLaneHeats As Integer = 10    '予選の泳者数 デフォルト
    Private intLaneTimeFinal As Integer = 10  'T決勝の泳者数　デフォルト
    Private intLaneFinal As Integer = 10    '決勝の泳者数　デフォルト
    ''' <summary>
    ''' Largest of the three lane counts. Kojin and Relay divide the grid height by it, so rows of
    ''' every round have the same height.
    ''' </summary>
    Private intLane As Integer      '競技会全体としての最大水路数
    ''' <summary>
    ''' Ten slots, positions 0 to 9, holding lane numbers in announcing order. SetLaneOrder fills
    ''' them, and sensyuOrder and DGV_CellClick use them to map positions to lanes. The numbers
    ''' match the レーン column, so they run 0 to 9 when the zero course applies.
    ''' </summary>
    Private LaneOrder(9) As Integer
    ''' <summary>
    ''' 999 is sensyuOrder's not-found value. Each call resets rownum to it, and btnN_Click copies
    ''' nothing while it stays 999.
    ''' </summary>
    Private rownum As Integer = 999 '有効な Rows がないときで一度除けされた選手がいる時に使用する
    ''' <summary>
    ''' Set only when 大会設定.ゼロコース使用 is 1. CheckZero and SetLaneOrder apply it only to rounds with 10
    ''' lanes.
    ''' </summary>
    Private blnLaneZero As Boolean = False
    ''' <summary>
    ''' Both forms are created with this form and shown in MainForm1_Load, and btnClose_Click closes
    ''' both.
    ''' </summary>
    Private mf3 As New MainForm3
    Private mf4 As New MainForm4
    ''' <summary>
    ''' Position in LaneOrder of the next lane to announce. hyouji and the radio handlers reset it
    ''' to 0, btnN_Click and sensyuOrder advance it, btnP_Click steps it back, and DGV_CellClick
    ''' sets it from the clicked lane.
    ''' </summary>
    Private index As Integer = 0
    ''' <summary>
    ''' sensyuOrder sets blnEmptyLane for an empty lane and blnWithdrawn for a withdrawn one.
    ''' </summary>
    Private blnEmptyLane As Boolean = False
    Private blnWithdrawn As Boolean = False

    'プログラムリストを構成
    Structure lstProgram
        Dim Pnum As Short
        Dim Kumisuu As Short
        Dim Syumoku As String
        Dim Kyori As String
        Dim SexN As Short
        Dim SexJ As String
        Dim ClassN As String
        Dim ClassJ As String
        Dim Yoketu As String
        Dim Time As String
        Dim blnRelay As Boolean
        ''' <summary>
        ''' Round flags derived from 予決 in Program. Kojin and Relay choose the lane count from them,
        ''' checking heat, then timed final, then final.
        ''' </summary>
        Dim blnHeat As Boolean
        Dim blnTimeFinal As Boolean
        Dim blnFinal As Boolean
        Dim Kumi As Short
        ''' <summary>
        ''' Running 1-based number of the list item, counted across all events and heats.
        ''' </summary>
        Dim PId As Short
    End Structure

    ''' <summary>
    ''' List item for lstPro. Program sets DisplayMember and ValueMember to these property names, so
    ''' the list shows DisplayString and handlers read the heat through CType(SelectedItem,
    ''' ProLst).Stlst.
    ''' </summary>
    Public Class ProLst
        Property Stlst As lstProgram
        Property DisplayString As String
    End Class

    ''' <summary>
    ''' Places the form, reads the meet settings, builds the program list, then prepares the grid
    ''' and both forms for the first heat. Program must run before any SelectedItem cast here,
    ''' because lstPro is empty until then.
    ''' </summary>
    Private Sub MainForm1_Load(sender As Object, e As EventArgs)
        Me.Text = "YouTube Live Timing 【大会運営事務局】"

        ' The form keeps its size and is moved to the bottom-right corner of the primary screen's
        ' working area.
        Dim scrX As Integer = Screen.PrimaryScreen.WorkingArea.Width - Me.Width
        Dim scrY As Integer = Screen.PrimaryScreen.WorkingArea.Height - Me.Height
        Dim myrect As Rectangle = New Rectangle(scrX, scrY, Me.Width, Me.Height)

        DesktopBounds = myrect

        ' The database path comes from the ResultDataFileName setting. A missing or unreadable
        ' file makes Open throw.
        Dim MDBpath As String = My.Settings.ResultDataFileName
        Dim OleDbcon1 As New OleDb.OleDbConnection
        OleDbcon1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MDBpath & ";Persist Security Info=False"
        OleDbcon1.Open()

        Dim OleDbcom = OleDbcon1.CreateCommand

        OleDbcom.CommandText = "SELECT * FROM 大会設定"

        Dim OleDbrd = OleDbcom.ExecuteReader()
        ' Only the first row of 大会設定 is used. The table must hold at least one row for the field
        ' reads below to succeed.
        OleDbrd.Read()
        '規定水路数の取得
        intLaneHeats = OleDbrd("使用水路予選")
        intLaneTimeFinal = OleDbrd("使用水路タイム決勝")
        intLaneFinal = OleDbrd("使用水路決勝")
        '競技会全体としての水路数を規定（＝より多い水路数に合わせる）
        intLane = Math.Max(intLaneHeats, Math.Max(intLaneTimeFinal, intLaneFinal))

        Dim compdays As String = Nothing
        '大会日数のチェック　DBの項目[始期間],[終期間]
        If Object.Equals(OleDbrd("始期間"), OleDbrd("終期間")) Then
            compdays = Convert.ToDateTime(OleDbrd("始期間")).ToString("D")
        Else
            compdays = Convert.ToDateTime(OleDbrd("始期間")).ToString("D") & "～" & Convert.ToDateTime(OleDbrd("終期間")).ToString("M")
        End If
        lblDate.Text = compdays

        lblCompName1.Text = OleDbrd("大会名１").ToString.Trim
        lblPlace.Text = OleDbrd("開催地").ToString.Trim
        ' If reading ゼロコース使用 throws, the zero course stays off.
        Try
            If OleDbrd("ゼロコース使用") = 1 Then
                blnLaneZero = True
            End If
        Catch
            blnLaneZero = False
        End Try


        OleDbrd.Close()
        OleDbcon1.Close()

        ' Fills lstPro and selects its first item. Every SelectedItem cast below depends on that
        ' selection.
        Program() 'プログラムリストの生成

        ' mf4 receives the first heat's text and fields before it is shown and before its hyouji
        ' is called.
        mf4.SendData = lstPro.Text
        mf4.SendSexN = CType(lstPro.SelectedItem, ProLst).Stlst.SexN

        mf3.Show()
        mf3.SendData1 = ""
        mf3.SendData2 = ""
        mf3.SendData3 = ""
        mf3.SendData4 = ""

        mf4.Show()
        mf4.ChkKamei = chkKamei.Checked
        mf4.SendPnum = CType(lstPro.SelectedItem, ProLst).Stlst.Pnum
        mf4.SendKumi = CType(lstPro.SelectedItem, ProLst).Stlst.Kumi
        mf4.Heat = CType(lstPro.SelectedItem, ProLst).Stlst.blnHeat
        mf4.TimeFinal = CType(lstPro.SelectedItem, ProLst).Stlst.blnTimeFinal
        mf4.blnResult = False
        mf4.Final = CType(lstPro.SelectedItem, ProLst).Stlst.blnFinal
        If Not mf4 Is Nothing Then mf4.hyouji()

        ' LaneOrder depends on the selected heat's lane count and on the rdC radio button, so it
        ' is filled only after the list has a selection.
        SetLaneOrder()
        lstPro.SelectedIndex = 0

        ' At start-up the SleepTime setting is set to numSpeed's value and saved at once.
        My.Settings.SleepTime = numSpeed.Value
        My.Settings.Save()

        ' hyouji builds the grid for the selected heat and resets index.
        hyouji()
    End Sub
    ''' <summary>
    ''' Builds one lstPro item per heat. Each program row, read in 競技番号 order, yields items for 組 1
    ''' up to its 組 count: a row with 組 = 3 gives three items, and a row with 組 = 0 gives none. The
    ''' LEFT JOIN keeps events whose class number has no クラス row, and their ClassJ becomes an empty
    ''' string.
    ''' </summary>
    Private Sub Program()
        Dim MDBpath As String = My.Settings.ResultDataFileName

        Dim prolist As Integer = 0
        Dim lastpronum As Integer = 0

        ' Indexed by 性別: 1 gives 男子, 2 gives 女子, 3 gives 混合 and 0 gives an empty string. A value
        ' above 3 throws IndexOutOfRangeException.
        Dim sex As String() = New String() {"", "男子", "女子", "混合"}

        Dim OleDbcon3 As New OleDb.OleDbConnection

        OleDbcon3.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MDBpath & ";Persist Security Info=False"
        OleDbcon3.Open()

        Dim OleDbcom As OleDbCommand = OleDbcon3.CreateCommand
        OleDbcom.CommandText = "SELECT プログラム.*, クラス.クラス名称 FROM プログラム LEFT JOIN クラス ON プログラム.クラス番号 = クラス.番号 ORDER BY プログラム.競技番号;"
        Dim OleDbrd As OleDbDataReader = OleDbcom.ExecuteReader()

        With lstPro
            .Items.Clear()
            .DisplayMember = "DisplayString"
            .ValueMember = "Stlst"
            Dim kumisu As Integer
            Dim rn As Integer      '組数ループ用

            Dim ps As ProLst
            Dim st As lstProgram


            Do While OleDbrd.Read

                If lastpronum < OleDbrd("競技番号") Then lastpronum = OleDbrd("競技番号")
                kumisu = 1
                For rn = kumisu To OleDbrd("組")
                    ps = New ProLst
                    With OleDbrd
                        ' prolist counts every item added, so PId numbers the entries 1, 2, 3 and
                        ' so on across all events.
                        prolist += 1
                        st.PId = prolist
                        st.Pnum = .Item("競技番号")
                        st.Kumisuu = .Item("組")
                        st.Kumi = rn
                        st.Syumoku = .Item("種目")
                        ' An event counts as a relay when its 種目 text contains リレー. hyouji and the
                        ' button handlers use this flag to choose Relay or Kojin.
                        st.blnRelay = .Item("種目").ToString.Contains("リレー")
                        st.Kyori = .Item("距離")
                        st.ClassN = .Item("クラス番号").ToString
                        st.ClassJ = If(Not IsDBNull(.Item("クラス名称")), .Item("クラス名称"), "")
                        st.SexN = .Item("性別")
                        st.SexJ = sex(st.SexN)
                        st.Yoketu = .Item("予決")
                        ' The heat and timed-final flags test containment, but the final flag
                        ' needs 予決 to equal 決勝 under Option Compare Text. So タイム決勝 sets only
                        ' blnTimeFinal, and a value such as Ｂ決勝 sets none of the three flags.
                        st.blnHeat = .Item("予決").ToString.Contains("予選")
                        st.blnTimeFinal = .Item("予決").ToString.Contains("タイム決勝")
                        st.blnFinal = .Item("予決").ToString = "決勝"
                        st.Time = If(Not IsDBNull(.Item("時間")), .Item("時間"), "")
                        Dim str As String
                        ' Single-heat events get no heat suffix. Otherwise the heat number is
                        ' padded to two characters, so heat 3 ends in " 3組".
                        If st.Kumisuu = 1 Then
                            str = "No." & st.Pnum.ToString & " " & st.ClassJ & st.SexJ & st.Kyori & st.Syumoku & " " & st.Yoketu
                        Else
                            str = "No." & st.Pnum.ToString & " " & st.ClassJ & st.SexJ & st.Kyori & st.Syumoku & " " & st.Yoketu & " " & rn.ToString.PadLeft(2) & "組"
                        End If
                        With ps
                            .DisplayString = str
                            ' Assigning the structure copies it, so later changes to st in this
                            ' loop do not alter items already added.
                            .Stlst = st
                        End With
                    End With
                    .Items.Add(ps)
                Next
            Loop

            ' Selecting index 0 needs at least one program row. With an empty プログラム table this
            ' assignment throws.
            .SelectedIndex = 0

        End With

        OleDbrd.Close()
        OleDbcon3.Close()
    End Sub



    ''' <summary>
    ''' Rebuilds DGV for an individual heat with the columns レーン, 氏名, 所属, 備考 and a hidden タイム, in
    ''' that order. Other methods read cells by position: 3 is 備考 and 4 is the time. One row is then
    ''' made per lane of the heat's round, and it is filled from 記録マスター only when exactly one
    ''' swimmer is entered in that lane.
    ''' </summary>
    Private Sub Kojin(ByVal lstPro As lstProgram)

        With DGV
            .Columns.Clear()
            .Font = New System.Drawing.Font(DGV.Font.Name, 12)
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(DGV.Font.Name, 12)
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .ColumnHeadersHeight = 20   'ヘッタ−の行の高さ

            .Columns.Add("レーン", "ﾚｰﾝ")
            .Columns("レーン").Width = 60
            .Columns("レーン").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns.Add("氏名", "氏名")
            .Columns("氏名").Width = 140
            If chkKamei.Checked = True Then
                .Columns.Add("所属", "所属")
                .Columns("所属").Width = 150
            Else
                .Columns.Add("所属", "所属")
                .Columns("所属").Width = 150
            End If
            .Columns.Add("備考", "備考")
            .Columns("備考").Width = 140

            .Columns.Add("タイム", "タイム")
            .Columns("タイム").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("タイム").Width = 100
            .Columns("タイム").Visible = False

            ' The height left below the 20-pixel header is shared by intLane rows using integer
            ' division. For example, a 425-pixel grid with 10 lanes gives 405 \ 10 = 40 pixels per
            ' row.
            Dim rowheight As Integer = .Height - 20     'サイズの算出
            Dim pickheight As Integer = rowheight \ intLane

            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None   '行自動幅調整をなくし明示的に指定するようにする

            Dim OleDbcon4 As New OleDb.OleDbConnection

            ' Columns added without a type default to String, so every copied value is held as
            ' text.
            Dim dt As New DataTable
            dt.Columns.Add("競技番号")
            dt.Columns.Add("組")
            dt.Columns.Add("水路")
            dt.Columns.Add("氏名")
            dt.Columns.Add("カナ")
            dt.Columns.Add("所属名称１")
            dt.Columns.Add("ゴール")
            dt.Columns.Add("エントリータイム")
            dt.Columns.Add("予選タイム")
            dt.Columns.Add("新記録印刷マーク")
            dt.Columns.Add("棄権印刷マーク")
            dt.Columns.Add("中間新記録マーク")
            dt.Columns.Add("事由入力ステータス")

            OleDbcon4.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.ResultDataFileName & ";Persist Security Info=False"
            OleDbcon4.Open()
            Dim OleDbcom2 As OleDbCommand = OleDbcon4.CreateCommand

            '記録マスター　全国クエリ用 1組(1レース)の取得 加盟団体を挿入 加盟団体.加盟団体名称
            If chkKamei.Checked = True Then
                ' With chkKamei checked, the query also inner-joins 加盟団体. A swimmer whose 加盟団体番号
                ' has no 加盟団体 row is then not returned. Both queries read only lanes below 20.
                OleDbcom2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組, 記録マスター.事由入力ステータス,記録マスター.水路, " _
                & "選手マスター.氏名, 選手マスター.カナ, " _
                & "選手マスター.所属名称１, 選手マスター.所属名称１カナ, " _
                & "記録マスター.ゴール, 記録マスター.新記録印刷マーク, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク, " _
                & "記録マスター.エントリータイム, 記録マスター.予選タイム, 加盟団体.加盟団体名称 " _
                & "FROM (プログラム INNER JOIN (選手マスター INNER JOIN 記録マスター ON 選手マスター.選手番号 = 記録マスター.選手番号) " _
                & "ON プログラム.UID = 記録マスター.UID) INNER JOIN 加盟団体 ON 選手マスター.加盟団体番号 = 加盟団体.加盟団体番号 " _
                & "WHERE(((プログラム.競技番号) = ?) And ((記録マスター.組) = ?) And ((記録マスター.水路) < 20)) " _
                & "ORDER BY 記録マスター.組 , 記録マスター.水路;"
            Else
                OleDbcom2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組,  記録マスター.事由入力ステータス , 記録マスター.水路, " _
                & "選手マスター.氏名, 選手マスター.カナ, " _
                & "選手マスター.所属名称１, 選手マスター.所属名称１カナ, " _
                & "記録マスター.ゴール, 記録マスター.新記録印刷マーク, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク, " _
                & "記録マスター.エントリータイム, 記録マスター.予選タイム " _
                & "FROM (プログラム INNER JOIN (選手マスター INNER JOIN 記録マスター ON 選手マスター.選手番号 = 記録マスター.選手番号) " _
                & "ON プログラム.UID = 記録マスター.UID) " _
                & "WHERE(((プログラム.競技番号) = ?) And ((記録マスター.組) = ?) And ((記録マスター.水路) < 20)) " _
                & "ORDER BY 記録マスター.組,  記録マスター.水路;"
            End If
            ' OLE DB parameters are positional. The first ? takes the event number and the second
            ' the heat number, so these two calls must stay in the same order as the WHERE clause.
            OleDbcom2.Parameters.AddWithValue("?", CInt(lstPro.Pnum))
            OleDbcom2.Parameters.AddWithValue("?", CInt(lstPro.Kumi))

            Dim OleDbrd = OleDbcom2.ExecuteReader
            Do While OleDbrd.Read
                Dim r As DataRow = dt.NewRow
                r("競技番号") = OleDbrd("競技番号")
                r("組") = OleDbrd("組")
                ' With the zero course in use, stored lane numbers are shifted down by one for
                ' display: stored lane 1 appears as 0 and stored lane 10 as 9.
                r("水路") = If(CheckZero(lstPro) = False, OleDbrd("水路"), OleDbrd("水路") - 1)
                r("氏名") = OleDbrd("氏名").ToString.Trim
                r("カナ") = OleDbrd("カナ")
                ' With chkKamei checked, the affiliation becomes the 加盟団体 name with its half-width
                ' spaces removed, then ・, then 所属名称１.
                r("所属名称１") = If(chkKamei.Checked = False, OleDbrd("所属名称１").ToString.Trim, OleDbrd("加盟団体名称").ToString.Replace(" ", "") & "・" & OleDbrd("所属名称１").ToString.Trim)
                r("ゴール") = OleDbrd("ゴール")
                r("エントリータイム") = OleDbrd("エントリータイム")
                r("予選タイム") = OleDbrd("予選タイム")
                r("新記録印刷マーク") = OleDbrd("新記録印刷マーク").ToString.Trim
                r("棄権印刷マーク") = OleDbrd("棄権印刷マーク").ToString.Trim
                r("中間新記録マーク") = OleDbrd("中間新記録マーク").ToString.Trim
                r("事由入力ステータス") = OleDbrd("事由入力ステータス")
                dt.Rows.Add(r)
            Loop
            OleDbrd.Close()
            OleDbcon4.Close()


            Dim dv As DataView = New DataView(dt)


            ' The lane count is chosen by round flag, checking heat first. An entry with none of
            ' the flags, such as Ｂ決勝, keeps 10 rows.
            Dim LaneEntry As Integer = 10
            If lstPro.blnHeat Then
                LaneEntry = intLaneHeats
            ElseIf lstPro.blnTimeFinal Then
                LaneEntry = intLaneTimeFinal
            ElseIf lstPro.blnFinal Then
                LaneEntry = intLaneFinal
            End If

            ' Makes one grid row per lane number. Under the zero course the filter uses i - 1, so
            ' the rows read 0 to LaneEntry - 1.
            For i = 1 To LaneEntry
                Dim row As New System.Windows.Forms.DataGridViewRow
                row.CreateCells(DGV)
                dv.RowFilter = If(CheckZero(lstPro) = False, "水路 = " & i, "水路 = " & i - 1)
                Dim strEntryTime As String = ""
                ' A row is filled only when exactly one record matches the lane. With no record,
                ' or with several, only the lane number is set and cell 3 stays Nothing, which
                ' sensyuOrder and btnN_Click treat as an empty lane.
                If dv.Count = 1 Then
                    For Each drv As DataRowView In dv
                        With row
                            .Cells(0).Value = drv("水路").ToString.Trim
                            .Cells(1).Value = drv("氏名").ToString.Trim
                            .Cells(2).Value = drv("所属名称１").ToString.Trim
                            .Cells(3).Value = drv("棄権印刷マーク").ToString.Trim
                            ' The shown time is the entry time, or the heat time when the entry
                            ' time is empty. A DBNull value also converts to an empty string here.
                            If drv("エントリータイム").ToString = "" Then
                                strEntryTime = drv("予選タイム").ToString.Trim
                            Else
                                strEntryTime = drv("エントリータイム").ToString.Trim
                            End If
                            .Cells(4).Value = strEntryTime
                            .Height = pickheight
                        End With
                    Next
                Else
                    ' i.ToString - 1 is evaluated by late binding: the string is converted back to
                    ' a number, so lane 3 shows as 2 under the zero course.
                    row.Cells(0).Value = If(CheckZero(lstPro) = False, i.ToString, i.ToString - 1)
                End If
                row.Height = pickheight
                DGV.Rows.Add(row)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds DGV for a relay heat in the same way as Kojin. The columns are レーン, チーム名, four
    ''' swimmer columns, 備考 and a hidden タイム, so cell 6 holds 備考 and cell 7 holds the time.
    ''' </summary>
    Private Sub Relay(ByVal lstPro As lstProgram)
        With DGV
            .Columns.Clear()
            .Font = New System.Drawing.Font(DGV.Font.Name, 12)
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(DGV.Font.Name, 12)
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .ColumnHeadersHeight = 20   'ヘッタ−の行の高さ

            .Columns.Add("レーン", "ﾚｰﾝ")
            .Columns("レーン").Width = 45
            .Columns("レーン").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            If chkKamei.Checked = True Then
                .Columns.Add("チーム名", "チーム名")
                .Columns("チーム名").Width = 145
            Else
                .Columns.Add("チーム名", "チーム名")
                .Columns("チーム名").Width = 145
            End If
            .Columns.Add("１泳", "１泳")
            .Columns("１泳").Width = 60
            .Columns.Add("２泳", "２泳")
            .Columns("２泳").Width = 60
            .Columns.Add("３泳", "３泳")
            .Columns("３泳").Width = 60
            .Columns.Add("４泳", "４泳")
            .Columns("４泳").Width = 60
            .Columns.Add("備考", "備考")
            .Columns("備考").Width = 65
            .Columns.Add("タイム", "タイム")
            .Columns("タイム").Width = 100
            .Columns("タイム").Visible = False

            Dim rowheight As Integer = .Height - 20     'サイズの算出
            Dim pickheight As Integer = rowheight \ intLane

            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None   '行自動幅調整をなくし明示的に指定するようにする

            Dim OleDbcon4 As New OleDb.OleDbConnection
            ' パラメーターで渡されたstProgramの情報+[lanes]の参加レーン数を埋める
            ' No., Class, Sex,, 種目, 距離, 予決, 組 + レーン数, (スタート)時間 

            Dim dt As New DataTable
            dt.Columns.Add("競技番号")
            dt.Columns.Add("組")
            dt.Columns.Add("有効")
            dt.Columns.Add("水路")
            dt.Columns.Add("チーム名")
            dt.Columns.Add("第１泳者")
            dt.Columns.Add("第２泳者")
            dt.Columns.Add("第３泳者")
            dt.Columns.Add("第４泳者")
            dt.Columns.Add("第１カナ")
            dt.Columns.Add("第２カナ")
            dt.Columns.Add("第３カナ")
            dt.Columns.Add("第４カナ")
            dt.Columns.Add("ゴール")
            dt.Columns.Add("エントリータイム")
            dt.Columns.Add("予選タイム")
            dt.Columns.Add("中間記録")
            dt.Columns.Add("新記録印刷マーク")
            dt.Columns.Add("棄権印刷マーク")
            dt.Columns.Add("中間新記録マーク")
            dt.Columns.Add("事由入力ステータス")

            OleDbcon4.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.ResultDataFileName & ";Persist Security Info=False"
            OleDbcon4.Open()
            Dim OleDbcom2 As OleDbCommand = OleDbcon4.CreateCommand

            '記録マスター　全国クエリ用 1組(1レース)の取得 加盟団体.加盟団体名称
            If chkKamei.Checked = True Then
                ' 有効 is ○ when the record has no 棄権 mark and a non-empty ゴール, and × otherwise. The
                ' ORDER BY also sorts on 有効 within each lane. Teams are joined through 記録マスター.選手番号
                ' = チーム番号. The four swimmer joins are left joins, so a missing swimmer leaves a
                ' blank name instead of dropping the team.
                OleDbcom2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組, 記録マスター.事由入力ステータス , 記録マスター.水路, " _
                & "IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') AS 有効, " _
                & "チームマスター.チーム名, チームマスター.ヨミガナ, " _
                & "選手マスター_1.氏名 AS 第１泳者, 選手マスター_2.氏名 AS 第２泳者, 選手マスター_3.氏名 AS 第３泳者, 選手マスター_4.氏名 AS 第４泳者, " _
                & "選手マスター_1.カナ AS 第１カナ, 選手マスター_2.カナ AS 第２カナ, 選手マスター_3.カナ AS 第３カナ, 選手マスター_4.カナ AS 第４カナ, " _
                & "記録マスター.ゴール, " _
                & "記録マスター.中間記録, 記録マスター.新記録印刷マーク, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク, " _
                & "記録マスター.エントリータイム, 記録マスター.予選タイム, 加盟団体.加盟団体名称 " _
                & "FROM ((プログラム INNER JOIN ((((記録マスター LEFT JOIN 選手マスター AS 選手マスター_1 ON 記録マスター.第１泳者 = 選手マスター_1.選手番号) " _
                & "LEFT JOIN 選手マスター AS 選手マスター_2 ON 記録マスター.第２泳者 = 選手マスター_2.選手番号) " _
                & "LEFT JOIN 選手マスター AS 選手マスター_3 ON 記録マスター.第３泳者 = 選手マスター_3.選手番号) " _
                & "LEFT JOIN 選手マスター AS 選手マスター_4 ON 記録マスター.第４泳者 = 選手マスター_4.選手番号) " _
                & "ON プログラム.UID = 記録マスター.UID) INNER JOIN チームマスター ON 記録マスター.選手番号 = チームマスター.チーム番号) " _
                & "INNER JOIN 加盟団体 ON チームマスター.加盟団体番号 = 加盟団体.加盟団体番号 " _
                & "WHERE(((プログラム.競技番号) = ?) And ((記録マスター.組) = ?) And ((記録マスター.水路)  < 20)) " _
                & "ORDER BY 記録マスター.組, 記録マスター.水路, IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') DESC;"
            Else
                OleDbcom2.CommandText = "SELECT プログラム.競技番号, 記録マスター.組, 記録マスター.事由入力ステータス , 記録マスター.水路, " _
                & "IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') AS 有効, " _
                & "チームマスター.チーム名, チームマスター.ヨミガナ, " _
                & "選手マスター_1.氏名 AS 第１泳者, 選手マスター_2.氏名 AS 第２泳者, 選手マスター_3.氏名 AS 第３泳者, 選手マスター_4.氏名 AS 第４泳者, " _
                & "選手マスター_1.カナ AS 第１カナ, 選手マスター_2.カナ AS 第２カナ, 選手マスター_3.カナ AS 第３カナ, 選手マスター_4.カナ AS 第４カナ, " _
                & "記録マスター.ゴール, " _
                & "記録マスター.中間記録, 記録マスター.新記録印刷マーク, 記録マスター.棄権印刷マーク, 記録マスター.中間新記録マーク, " _
                & "記録マスター.エントリータイム, 記録マスター.予選タイム " _
                & "FROM (プログラム INNER JOIN ((((記録マスター LEFT JOIN 選手マスター AS 選手マスター_1 ON 記録マスター.第１泳者 = 選手マスター_1.選手番号) " _
                & "LEFT JOIN 選手マスター AS 選手マスター_2 ON 記録マスター.第２泳者 = 選手マスター_2.選手番号) " _
                & "LEFT JOIN 選手マスター AS 選手マスター_3 ON 記録マスター.第３泳者 = 選手マスター_3.選手番号) " _
                & "LEFT JOIN 選手マスター AS 選手マスター_4 ON 記録マスター.第４泳者 = 選手マスター_4.選手番号) " _
                & "ON プログラム.UID = 記録マスター.UID) INNER JOIN チームマスター ON 記録マスター.選手番号 = チームマスター.チーム番号 " _
                & "WHERE(((プログラム.競技番号) = ?) And ((記録マスター.組) = ?) And ((記録マスター.水路)  < 20)) " _
                & "ORDER BY 記録マスター.組, 記録マスター.水路, IIf([棄権印刷マーク]='' And [ゴール]<>'' And Not IsNull([ゴール]),'○','×') DESC;"
            End If
            OleDbcom2.Parameters.AddWithValue("?", CInt(lstPro.Pnum))
            OleDbcom2.Parameters.AddWithValue("?", CInt(lstPro.Kumi))

            Dim OleDbrd = OleDbcom2.ExecuteReader
            Do While OleDbrd.Read
                Dim r As DataRow = dt.NewRow
                r("競技番号") = OleDbrd("競技番号")
                r("組") = OleDbrd("組")
                r("有効") = OleDbrd("有効")
                r("水路") = If(CheckZero(lstPro) = False, OleDbrd("水路"), OleDbrd("水路") - 1)
                ' When chkKamei is checked, the team name gets the same 加盟団体 prefix as the
                ' affiliation in Kojin.
                r("チーム名") = If(chkKamei.Checked = False, OleDbrd("チーム名").ToString.Trim, OleDbrd("加盟団体名称").ToString.Replace(" ", "") & "・" & OleDbrd("チーム名").ToString.Trim)
                ' Full-width spaces inside swimmer names are removed, so a name stored with a gap
                ' between its parts is shown without it.
                r("第１泳者") = OleDbrd("第１泳者").ToString.Replace("　", "")
                r("第２泳者") = OleDbrd("第２泳者").ToString.Replace("　", "")
                r("第３泳者") = OleDbrd("第３泳者").ToString.Replace("　", "")
                r("第４泳者") = OleDbrd("第４泳者").ToString.Replace("　", "")
                r("第１カナ") = OleDbrd("第１カナ").ToString.Trim
                r("第２カナ") = OleDbrd("第２カナ").ToString.Trim
                r("第３カナ") = OleDbrd("第３カナ").ToString.Trim
                r("第４カナ") = OleDbrd("第４カナ").ToString.Trim
                r("ゴール") = OleDbrd("ゴール")
                r("エントリータイム") = OleDbrd("エントリータイム")
                r("予選タイム") = OleDbrd("予選タイム")
                r("中間記録") = OleDbrd("中間記録")
                r("新記録印刷マーク") = OleDbrd("新記録印刷マーク").ToString.Trim
                r("棄権印刷マーク") = OleDbrd("棄権印刷マーク").ToString.Trim
                r("中間新記録マーク") = OleDbrd("中間新記録マーク").ToString.Trim
                dt.Rows.Add(r)
            Loop
            OleDbrd.Close()
            OleDbcon4.Close()


            Dim dv As DataView = New DataView(dt)


            Dim LaneEntry As Integer = 10
            If lstPro.blnHeat Then
                LaneEntry = intLaneHeats
            ElseIf lstPro.blnTimeFinal Then
                LaneEntry = intLaneTimeFinal
            ElseIf lstPro.blnFinal Then
                LaneEntry = intLaneFinal
            End If

            For i = 1 To LaneEntry
                Dim row As New System.Windows.Forms.DataGridViewRow
                row.CreateCells(DGV)
                dv.RowFilter = If(CheckZero(lstPro) = False, "水路 = " & i, "水路 = " & i - 1)
                Dim strEntryTime As String = ""
                If dv.Count = 1 Then
                    For Each drv As DataRowView In dv
                        With row
                            .Cells(0).Value = drv("水路").ToString.Trim
                            .Cells(1).Value = drv("チーム名").ToString.Trim
                            .Cells(2).Value = drv("第１泳者").ToString.Trim
                            ' Cell 3 holds the second swimmer here. Like every cell of a filled
                            ' row it is set to a string, possibly empty, so the Nothing test in
                            ' sensyuOrder still singles out empty lanes.
                            .Cells(3).Value = drv("第２泳者").ToString.Trim
                            .Cells(4).Value = drv("第３泳者").ToString.Trim
                            .Cells(5).Value = drv("第４泳者").ToString.Trim
                            .Cells(6).Value = drv("棄権印刷マーク").ToString.Trim
                            If drv("エントリータイム").ToString = "" Then
                                strEntryTime = drv("予選タイム").ToString.Trim
                            Else
                                strEntryTime = drv("エントリータイム").ToString.Trim
                            End If
                            .Cells(7).Value = strEntryTime
                            .Height = pickheight
                        End With
                    Next
                Else
                    row.Cells(0).Value = If(CheckZero(lstPro) = False, i.ToString, i.ToString - 1)
                End If
                row.Height = pickheight
                DGV.Rows.Add(row)
            Next
        End With
    End Sub

    ''' <summary>
    ''' 予選・タイム決勝・決勝の施設のある最高レーン数を返す
    ''' </summary>
    ''' <param name="StlstPro"></param>
    ''' <returns></returns>
    Private Function NoOfLane(ByVal StlstPro As lstProgram) As Integer
        Dim ret As Integer
        ' Matches 予決 exactly, ignoring case under Option Compare Text. Ｂ決勝 and any other text fall
        ' back to the finals count.
        Select Case StlstPro.Yoketu
            Case "予選"
                ret = intLaneHeats
            Case "タイム決勝"
                ret = intLaneTimeFinal
            Case "決勝"
                ret = intLaneFinal
            Case "Ｂ決勝"
                ret = intLaneFinal          '今は不定なのでそのままにしておく。
            Case Else
                ret = intLaneFinal          '今は不定なのでそのままにしておく。
        End Select
        Return ret
    End Function


    ''' <summary>
    ''' True only when the heat's round has exactly 10 lanes and the zero course is enabled. For
    ''' example, with 8-lane heats and 10-lane finals, only finals are shifted. Each call also
    ''' writes its result to mf4.ChkZero, so the last heat checked sets that property.
    ''' </summary>
    Private Function CheckZero(ByVal StlstPro As lstProgram) As Boolean
        Dim ret As Boolean = False

        If NoOfLane(StlstPro) = 10 And blnLaneZero = True Then
            ret = True
        End If
        '選手紹介用フラグ
        mf4.ChkZero = ret

        Return ret
    End Function


    Private Sub btnMakeSlide_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Refreshes everything for the selected heat: it resets index, clears mf3's four SendData
    ''' values, rebuilds the grid, marks withdrawn rows, refills LaneOrder and clears the selection.
    ''' It reads lstPro.SelectedItem, so a list item must be selected.
    ''' </summary>
    Private Sub hyouji()
        index = 0   ''選手順リセット
        mf4.SendData = lstPro.Text
        mf4.SendSexN = CType(lstPro.SelectedItem, ProLst).Stlst.SexN
        mf3.SendData1 = ""
        mf3.SendData2 = ""
        mf3.SendData3 = ""
        mf3.SendData4 = ""

        Dim current As lstProgram = (CType(lstPro.SelectedItem, ProLst)).Stlst
        If current.blnRelay Then
            Relay(current)
        Else
            Kojin(current)
        End If

        '取消者の処理
        Dim results As Integer = 0
        ' Rows whose 備考 reads 棄権 are coloured yellow, and empty lanes, having no 備考 value, are
        ' skipped. The column is found by name, so this works for both grid layouts.
        While results <= DGV.Rows.Count - 1
            If IsNothing(DGV.Rows(results).Cells("備考").Value) = False Then
                If DGV.Rows(results).Cells("備考").Value.ToString = "棄権" Then
                    DGV.Rows(results).DefaultCellStyle.BackColor = Color.Yellow
                End If
            End If
            results += 1
        End While

        ' LaneOrder is refilled after the grid, so it follows the lane count of the heat just
        ' shown.
        SetLaneOrder()
        DGV.ClearSelection()
    End Sub

    ''' <summary>
    ''' Rebuilds only the grid, with or without the 加盟団体 prefix. index and LaneOrder keep their
    ''' values, and the yellow marking done in hyouji is not repeated.
    ''' </summary>
    Private Sub chkKamei_CheckedChanged(sender As Object, e As EventArgs)
        Dim current As lstProgram = (CType(lstPro.SelectedItem, ProLst)).Stlst
        If current.blnRelay Then
            Relay(current)
        Else
            Kojin(current)
        End If
    End Sub

    ''' <summary>
    ''' This selects the grid row whose lane equals LaneOrder(s). An empty or 棄権 lane advances index
    ''' and recurses to the next position, so one press can skip several lanes. Only the round's
    ''' lanes (NoOfLane) are searched. A lane that the grid lacks leaves rownum at 999.
    ''' </summary>
    Private Sub sensyuOrder(s As Integer)
        ' 次選手表示ボタンが押されたとき
        ' レーンの最大(組内の有効な泳者数)回分、連続して実行
        ' index の選手の処理を行う

        Dim maxcnt As Integer = NoOfLane(CType(lstPro.SelectedItem, ProLst).Stlst)          ' 決勝レースの場合 一巡のケース + 棄権者を考慮してもう一巡する
        ' maxcnt is the round's lane count from NoOfLane. It bounds both the rows scanned (0 to
        ' maxcnt - 1) and the positions accepted in index.
        Dim K As Integer = 0

        blnEmptyLane = False
        blnWithdrawn = False
        ' Each call starts from the not-found state, so values left by an earlier call are never
        ' reused.
        rownum = 999

        ' A position at or past the lane count does nothing, which ends both button stepping and
        ' recursion.
        If index <= (maxcnt - 1) Then
            Try
                ' The scan keeps the last row whose レーン equals LaneOrder(s); with 8 lanes in
                ' centre order, s = 0 looks for lane 8. A row index beyond the grid, or a lane
                ' cell CInt cannot convert, throws and lands in the Catch below.
                While K < maxcnt
                    If CInt(DGV.Rows(K).Cells("レーン").Value.ToString) = LaneOrder(s) Then
                        rownum = K                  ' これから表示する選手の行数
                    End If
                    K += 1
                End While

                '途中に存在しない選手がいる時にバグが出る
                If rownum = 999 Then
                    Exit Sub
                End If

                ' 選手の照会状況は以下のプロパティを参照すればよい　すでにデータがセットされてればよい
                If IsNothing(DGV.Rows(rownum).Cells(3).Value) Then
                    blnEmptyLane = True

                    If index < maxcnt - 1 Then
                        index += 1
                        sensyuOrder(index)
                    End If

                ElseIf DGV.Rows(rownum).Cells("備考").Value.ToString = "棄権" Then
                    blnWithdrawn = True
                    If index < maxcnt - 1 Then
                        index += 1
                        sensyuOrder(index)
                    End If
                End If

            Catch
            End Try

            ' blnEmptyLane, blnWithdrawn and rownum are fields, and each call resets them. After a
            ' recursive skip they describe the innermost call. If the last row is empty or
            ' withdrawn, it is not selected. The earlier row is cleared first: with MultiSelect off the
            ' grid holds one row on Windows, but Mono's grid keeps both selected.
            If rownum = maxcnt - 1 Then
                ' 展開盤用のデータが更新されない対策　最後のデータでrownumがカウントアップされず同じ行の表示が繰り返されてしまう
                If blnEmptyLane = False Then
                    If blnWithdrawn = False Then
                        DGV.ClearSelection()
                        DGV.Rows(rownum).Selected = True
                    End If
                End If
            Else
                DGV.ClearSelection()
                DGV.Rows(rownum).Selected = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' Selects the lane at the current position and then moves index back by one, so repeated
    ''' presses walk LaneOrder towards position 0. Once index is -1 the button does nothing. Unlike
    ''' btnN_Click, it copies nothing into mf3.
    ''' </summary>
    Private Sub btnP_Click(sender As Object, e As EventArgs)
        If index >= 0 Then
            sensyuOrder(index)
            index -= 1
        End If

    End Sub


    Private Sub btnN_Click(sender As Object, e As EventArgs)
        ' 初期のセッティングは、すでに Form load の中かプログラムリストの index が変更されたときに行われることになっている
        ' 後から分かりにくいから comment を多めにいれる
        mf3.ShowPicturebox = True
        ' mf4.blnShow and blnResult are cleared and mf4.hyouji is called before each swimmer. The
        ' button text is set to the label that btnShowHide_Click turns into blnShow = True on its
        ' next press.
        btnShowHide.Text = "スタートリスト表示"
        mf4.blnShow = False
        mf4.blnResult = False
        mf4.hyouji()

        Dim blnFinal As Boolean = False
        Dim blnTimeFinal As Boolean = False
        Dim blnHeat As Boolean = False
        blnFinal = CType(lstPro.SelectedItem, ProLst).Stlst.blnFinal
        blnTimeFinal = CType(lstPro.SelectedItem, ProLst).Stlst.blnTimeFinal
        blnHeat = CType(lstPro.SelectedItem, ProLst).Stlst.blnHeat

        Dim strNext As String = ""
        ' Sets the label placed before the time in SendData4. Finals use the heat time (予選タイム),
        ' heats and timed finals use the entry time, and a heat with none of the flags gets no
        ' label.
        If blnFinal = True Then
            strNext = "予選タイム　　"
        ElseIf blnTimeFinal = True Then
            strNext = "エントリータイム　　"
        ElseIf blnHeat = True Then
            strNext = "エントリータイム　　"
        End If

        ' Presses are accepted while index is below the finals lane count. sensyuOrder applies its
        ' own limit from NoOfLane.
        If index < intLaneFinal Then
            sensyuOrder(index)       'その時の index の選手を表示
            index += 1               'もう一度ボタンが押されたときに 次の選手が表示されるように＋１

            ' Data is copied only when sensyuOrder found the lane and the row is not empty. Cells
            ' are read from SelectedCells by position, following the column orders built in Kojin
            ' and Relay. Whether a チーム名 column exists tells the two layouts apart.
            If rownum <> 999 AndAlso IsNothing(DGV.Rows(rownum).Cells(3).Value) = False Then
                Dim blnC As Boolean = DGV.Columns.Contains("チーム名")
                mf3.SendData1 = DGV.SelectedCells(1).Value.ToString
                If blnC = True Then
                    Dim r2 As String
                    ' The four relay swimmers are joined with ・, so names A, B, C and D become
                    ' A・B・C・D.
                    r2 = DGV.SelectedCells(2).Value.ToString.Trim & "・" & DGV.SelectedCells(3).Value.ToString & "・" & DGV.SelectedCells(4).Value.ToString & "・" & DGV.SelectedCells(5).Value.ToString
                    mf3.SendData2 = r2
                    mf3.SendData3 = r2
                    mf3.SendData4 = strNext & DGV.SelectedCells(7).Value.ToString.Trim
                Else
                    mf3.SendData2 = DGV.SelectedCells(2).Value.ToString
                    mf3.SendData4 = strNext & DGV.SelectedCells(4).Value.ToString
                End If

                ' For both layouts SendData3 ends up holding the lane number, because this
                ' assignment runs after the relay branch.
                mf3.SendData3 = DGV.SelectedCells(0).Value.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switching the order mode restarts at position 0 and refills LaneOrder for the selected heat.
    ''' </summary>
    Private Sub rdF_CheckedChanged(sender As Object, e As EventArgs)
        index = 0
        SetLaneOrder()
        DGV.ClearSelection()
    End Sub

    ''' <summary>
    ''' Does the same reset as rdF_CheckedChanged. SetLaneOrder reads rdC.Checked to pick the order.
    ''' </summary>
    Private Sub rdC_CheckedChanged(sender As Object, e As EventArgs)
        index = 0
        SetLaneOrder()
        DGV.ClearSelection()
    End Sub

    ''' <summary>
    ''' LaneOrder is filled for the selected round's lane count (NoOfLane). Centre mode alternates
    ''' from the outside inward and ends at the middle lane, e.g. for 8 lanes 8, 1, 7, 2, 6, 3, 5, 4.
    ''' Odd counts start from lane 1. Lane counts outside 6 to 10 leave LaneOrder unchanged.
    ''' </summary>
    Private Sub SetLaneOrder()   '6～10を想定
        Dim lanes As Integer = NoOfLane(CType(lstPro.SelectedItem, ProLst).Stlst)
        ' With rdC checked the alternating order is used. Otherwise lanes run in ascending order.
        If rdC.Checked = True Then

            Select Case lanes
                Case 6
                    LaneOrder(0) = 6
                    LaneOrder(1) = 1
                    LaneOrder(2) = 5
                    LaneOrder(3) = 2
                    LaneOrder(4) = 4
                    LaneOrder(5) = 3
                Case 7
                    LaneOrder(0) = 1
                    LaneOrder(1) = 7
                    LaneOrder(2) = 2
                    LaneOrder(3) = 6
                    LaneOrder(4) = 3
                    LaneOrder(5) = 5
                    LaneOrder(6) = 4
                Case 8
                    LaneOrder(0) = 8
                    LaneOrder(1) = 1
                    LaneOrder(2) = 7
                    LaneOrder(3) = 2
                    LaneOrder(4) = 6
                    LaneOrder(5) = 3
                    LaneOrder(6) = 5
                    LaneOrder(7) = 4
                Case 9
                    LaneOrder(0) = 1
                    LaneOrder(1) = 9
                    LaneOrder(2) = 2
                    LaneOrder(3) = 8
                    LaneOrder(4) = 3
                    LaneOrder(5) = 7
                    LaneOrder(6) = 4
                    LaneOrder(7) = 6
                    LaneOrder(8) = 5
                Case 10
                    ' Under the zero course the 10 lanes are numbered 0 to 9 to match the shifted
                    ' レーン column, so the centre order becomes 9, 0, 8, 1, 7, 2, 6, 3, 5, 4.
                    If blnLaneZero Then
                        LaneOrder(0) = 9
                        LaneOrder(1) = 0
                        LaneOrder(2) = 8
                        LaneOrder(3) = 1
                        LaneOrder(4) = 7
                        LaneOrder(5) = 2
                        LaneOrder(6) = 6
                        LaneOrder(7) = 3
                        LaneOrder(8) = 5
                        LaneOrder(9) = 4
                    Else
                        LaneOrder(0) = 10
                        LaneOrder(1) = 1
                        LaneOrder(2) = 9
                        LaneOrder(3) = 2
                        LaneOrder(4) = 8
                        LaneOrder(5) = 3
                        LaneOrder(6) = 7
                        LaneOrder(7) = 4
                        LaneOrder(8) = 6
                        LaneOrder(9) = 5
                    End If
            End Select
        Else        '順位盤展開のため
            Select Case lanes
                ' Counts 6 to 9 all fill lanes 1 to 9. Positions past the lane count are never
                ' reached, because sensyuOrder stops at the round's lane count.
                Case 6, 7, 8, 9
                    LaneOrder(0) = 1
                    LaneOrder(1) = 2
                    LaneOrder(2) = 3
                    LaneOrder(3) = 4
                    LaneOrder(4) = 5
                    LaneOrder(5) = 6
                    LaneOrder(6) = 7
                    LaneOrder(7) = 8
                    LaneOrder(8) = 9
                Case 10
                    ' Under the zero course the ascending order is 0 to 9; otherwise it is 1 to
                    ' 10.
                    If blnLaneZero Then
                        LaneOrder(0) = 0
                        LaneOrder(1) = 1
                        LaneOrder(2) = 2
                        LaneOrder(3) = 3
                        LaneOrder(4) = 4
                        LaneOrder(5) = 5
                        LaneOrder(6) = 6
                        LaneOrder(7) = 7
                        LaneOrder(8) = 8
                        LaneOrder(9) = 9
                    Else
                        LaneOrder(0) = 1
                        LaneOrder(1) = 2
                        LaneOrder(2) = 3
                        LaneOrder(3) = 4
                        LaneOrder(4) = 5
                        LaneOrder(5) = 6
                        LaneOrder(6) = 7
                        LaneOrder(7) = 8
                        LaneOrder(8) = 9
                        LaneOrder(9) = 10
                    End If
            End Select
        End If

    End Sub


    ''' <summary>
    ''' Closes both forms, opens a new SelectMDB form, then closes this one.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs)
        mf3.Close()
        mf4.Close()

        Dim frmSelect As New SelectMDB
        frmSelect.Show()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Pushes the current heat's fields to mf4, rebuilds the grid and redraws, then moves the list
    ''' selection down one item. Setting SelectedIndex raises the list's SelectedIndexChanged for
    ''' the new heat.
    ''' </summary>
    Private Sub btnNP_Click(sender As Object, e As EventArgs)
        mf3.ShowPicturebox = False
        mf4.ChkKamei = chkKamei.Checked
        mf4.SendPnum = CType(lstPro.SelectedItem, ProLst).Stlst.Pnum
        mf4.SendKumi = CType(lstPro.SelectedItem, ProLst).Stlst.Kumi
        mf4.Heat = CType(lstPro.SelectedItem, ProLst).Stlst.blnHeat
        mf4.TimeFinal = CType(lstPro.SelectedItem, ProLst).Stlst.blnTimeFinal
        mf4.Final = CType(lstPro.SelectedItem, ProLst).Stlst.blnFinal
        mf4.blnResult = False

        Dim current As lstProgram = (CType(lstPro.SelectedItem, ProLst)).Stlst
        If current.blnRelay Then
            Relay(current)
        Else
            Kojin(current)
        End If
        mf4.blnRelay = current.blnRelay
        mf4.blnShow = False
        btnShowHide.Text = "スタートリスト表示"
        If Not mf4 Is Nothing Then mf4.hyouji()
        hyouji()

        '-- プログラムリスト次の競技を選択
        Dim nextIndex As Integer = 0
        nextIndex = lstPro.SelectedIndex
        nextIndex += 1
        ' On the last heat the selection stays where it is instead of moving past the end of the
        ' list.
        If nextIndex < lstPro.Items.Count Then
            lstPro.SelectedIndex = nextIndex
            lstPro.TopIndex = nextIndex
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever the selected heat changes. mf4 is first redrawn with blnShow False while it
    ''' still holds the previous heat's values. It then receives the new heat's fields and is
    ''' redrawn again, and hyouji rebuilds the grid and LaneOrder.
    ''' </summary>
    Private Sub lstPro_SelectedIndexChanged(sender As Object, e As EventArgs)
        mf3.ShowPicturebox = False
        mf4.SendData = lstPro.Text

        btnShowHide.Text = "スタートリスト表示"
        mf4.blnShow = False
        mf4.hyouji()
        mf4.ChkKamei = chkKamei.Checked
        mf4.SendPnum = CType(lstPro.SelectedItem, ProLst).Stlst.Pnum
        mf4.SendKumi = CType(lstPro.SelectedItem, ProLst).Stlst.Kumi
        mf4.Heat = CType(lstPro.SelectedItem, ProLst).Stlst.blnHeat
        mf4.TimeFinal = CType(lstPro.SelectedItem, ProLst).Stlst.blnTimeFinal
        mf4.Final = CType(lstPro.SelectedItem, ProLst).Stlst.blnFinal

        mf4.blnResult = False

        Dim current As lstProgram = (CType(lstPro.SelectedItem, ProLst)).Stlst
        If current.blnRelay Then
            Relay(current)
        Else
            Kojin(current)
        End If
        mf4.blnRelay = current.blnRelay

        If Not mf4 Is Nothing Then mf4.hyouji()

        hyouji()

        lstPro.TopIndex = lstPro.SelectedIndex  '一番上にプログラムリストのメインビジョンに表示されているプログラムを表示
    End Sub


    ''' <summary>
    ''' Sends the clicked row's entry to mf3, then sets index so that btnN_Click continues after the
    ''' clicked lane.
    ''' </summary>
    Private Sub DGV_CellClick(sender As Object, e As DataGridViewCellEventArgs)
        mf3.ShowPicturebox = True

        '-紹介パネルに対してブランクにしてから作成
        mf4.blnShow = False
        mf4.hyouji()

        ' A click on the header (row -1) stops here, after mf4 has already been redrawn with
        ' blnShow False.
        If e.RowIndex = -1 Then
            Return
        End If
        ' Mono's grid raises CellClick on mouse-down, before the click moves the selection, so the
        ' clicked row is selected here before SelectedCells is read.
        DGV.ClearSelection()
        DGV.Rows(e.RowIndex).Selected = True

        ' Rowの表示順に表示された場合、次の番号を辿る必要がある
        If e.RowIndex = 0 Then
            index = e.RowIndex
        Else
            ' index holds the clicked row until the overlay is set; it then becomes the clicked
            ' lane's LaneOrder position and is advanced, so btnN_Click continues after that lane.
            index = e.RowIndex
        End If

        ' Only rows with data are copied. Clicking an empty lane still moves index.
        If IsNothing(DGV.Rows(index).Cells(3).Value) = False Then

            '-紹介パネル用
            Dim blnC As Boolean = DGV.Columns.Contains("チーム名")
            Dim blnFinal As Boolean = False
            Dim blnTimeFinal As Boolean = False
            Dim blnHeat As Boolean = False
            blnFinal = CType(lstPro.SelectedItem, ProLst).Stlst.blnFinal
            blnTimeFinal = CType(lstPro.SelectedItem, ProLst).Stlst.blnTimeFinal
            blnHeat = CType(lstPro.SelectedItem, ProLst).Stlst.blnHeat
            Dim strNext As String = ""
            If blnFinal = True Then
                strNext = "予選タイム　　"
            ElseIf blnTimeFinal = True Then
                strNext = "エントリータイム　　"
            ElseIf blnHeat = True Then
                strNext = "エントリータイム　　"
            End If

            mf3.SendData1 = DGV.SelectedCells(1).Value.ToString
            If blnC = True Then
                Dim r2 As String
                r2 = DGV.SelectedCells(2).Value.ToString.Trim & "・" & DGV.SelectedCells(3).Value.ToString & "・" & DGV.SelectedCells(4).Value.ToString & "・" & DGV.SelectedCells(5).Value.ToString
                mf3.SendData2 = r2
                mf3.SendData3 = r2
                mf3.SendData4 = strNext & DGV.SelectedCells(7).Value.ToString.Trim
            Else
                mf3.SendData2 = DGV.SelectedCells(2).Value.ToString
                mf3.SendData4 = strNext & DGV.SelectedCells(4).Value.ToString
            End If

            mf3.SendData3 = DGV.SelectedCells(0).Value.ToString
        End If

        ' Array.IndexOf finds the clicked lane's position in LaneOrder. With 8 lanes in centre
        ' order, lane 7 is at position 2, so index becomes 3 and the next press shows lane 2. A
        ' lane missing from LaneOrder gives -1, so index becomes 0.
        index = Array.IndexOf(LaneOrder, CInt(DGV.Rows(e.RowIndex).Cells("レーン").Value))
        index += 1

    End Sub

    ''' <summary>
    ''' Loads the current heat into mf4 with blnShow True and blnResult False, and sets the toggle
    ''' text to the label that hides it on the next press.
    ''' </summary>
    Private Sub btnStartList_Click(sender As Object, e As EventArgs)
        mf3.ShowPicturebox = False
        mf4.SendData = lstPro.Text
        mf4.Visible = True
        mf4.ChkKamei = chkKamei.Checked
        mf4.SendPnum = CType(lstPro.SelectedItem, ProLst).Stlst.Pnum
        mf4.SendKumi = CType(lstPro.SelectedItem, ProLst).Stlst.Kumi
        mf4.Heat = CType(lstPro.SelectedItem, ProLst).Stlst.blnHeat
        mf4.TimeFinal = CType(lstPro.SelectedItem, ProLst).Stlst.blnTimeFinal
        mf4.Final = CType(lstPro.SelectedItem, ProLst).Stlst.blnFinal
        mf4.blnResult = False

        Dim current As lstProgram = (CType(lstPro.SelectedItem, ProLst)).Stlst
        If current.blnRelay Then
            Relay(current)
        Else
            Kojin(current)
        End If
        mf4.blnRelay = current.blnRelay
        mf4.blnShow = True
        btnShowHide.Text = "スタートリスト非表示"
        If Not mf4 Is Nothing Then mf4.hyouji()

        hyouji()
        DGV.ClearSelection()
    End Sub

    ''' <summary>
    ''' Switches mf4 to result mode with blnShow True. No heat fields are sent, so mf4 keeps the
    ''' ones set by the last selection or button.
    ''' </summary>
    Private Sub btnResult_Click(sender As Object, e As EventArgs)
        mf4.blnShow = True
        btnShowHide.Text = "組別非表示"
        mf4.blnResult = True
        mf4.hyouji()
        hyouji()
        DGV.ClearSelection()

    End Sub

    ''' <summary>
    ''' Prepares mf4 for the event-wide result: blnShow and blnResult become True, and it receives
    ''' the event's number, sex, stroke, distance and class before hyouji and hyoujiS run.
    ''' </summary>
    Private Sub btnEventResult_Click(sender As Object, e As EventArgs)

        mf3.ShowPicturebox = False
        mf4.SendData = ""
        mf4.blnShow = True
        btnShowHide.Text = "種目別非表示"
        mf4.blnResult = True

        ' セッティング用　プロパティを直接操作しても、MAINFORM4側の表示条件が合わないと表示されない
        mf4.SendPnum = CType(lstPro.SelectedItem, ProLst).Stlst.Pnum
        mf4.SexJ = CType(lstPro.SelectedItem, ProLst).Stlst.SexJ
        mf4.Syumoku = CType(lstPro.SelectedItem, ProLst).Stlst.Syumoku
        mf4.Kyori = CType(lstPro.SelectedItem, ProLst).Stlst.Kyori
        mf4.ClassJ = CType(lstPro.SelectedItem, ProLst).Stlst.ClassJ

        hyouji()

        mf4.hyoujiS()         ' 表示条件設定後に実行する必要あり

        DGV.ClearSelection() ' 行の色を消す

    End Sub

    ''' <summary>
    ''' btnShowHide's text is the only record of the current mode. Each of the six labels maps to a
    ''' blnShow and blnResult pair and a redraw, and is swapped for its opposite; for example 組別表示
    ''' becomes 組別非表示 with blnShow True. Text set elsewhere must match these labels exactly,
    ''' ignoring case under Option Compare Text, or no case runs and only hyouji is called.
    ''' </summary>
    Private Sub btnShowHide_Click(sender As Object, e As EventArgs)
        mf3.ShowPicturebox = False
        Select Case btnShowHide.Text
            Case "スタートリスト表示"
                btnShowHide.Text = "スタートリスト非表示"
                mf4.blnShow = True
                mf4.blnResult = False
                mf4.hyouji()
            Case "スタートリスト非表示"
                btnShowHide.Text = "スタートリスト表示"
                mf4.blnShow = False
                mf4.blnResult = False
                mf4.hyouji()
            Case "組別表示"
                btnShowHide.Text = "組別非表示"
                mf4.blnShow = True
                mf4.blnResult = True
                mf4.hyouji()
            Case "組別非表示"
                btnShowHide.Text = "組別表示"
                mf4.blnShow = False
                mf4.blnResult = True
                mf4.hyouji()
            Case "種目別表示"
                btnShowHide.Text = "種目別非表示"
                mf4.blnShow = True
                mf4.blnResult = True
                mf4.hyoujiS()
            Case "種目別非表示"
                btnShowHide.Text = "種目別表示"
                mf4.blnShow = False
                mf4.blnResult = True
                mf4.hyoujiS()
        End Select

        ' hyouji rebuilds the grid and resets index after every toggle.
        hyouji()
    End Sub


    ''' <summary>
    ''' Convert.ToInt16 rounds the decimal value to the nearest integer, with halves going to the
    ''' even number, and throws OverflowException outside the Int16 range. The setting is saved at
    ''' once.
    ''' </summary>
    Private Sub numSpeed_ValueChanged(sender As Object, e As EventArgs)
        My.Settings.SleepTime = Convert.ToInt16(numSpeed.Value)
        My.Settings.Save()
    End Sub


End Class
