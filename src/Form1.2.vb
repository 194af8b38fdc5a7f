' Runs a Windows form that stores date-keyed records in a Jet data.mdb beside the program, edits
' one record at a time through text boxes, and charts per-day averages. Form1_Load finds the
' program folder, creates the database if it is absent, and loads the record for the calendar
' date. It then calls MDB_READ and MDB_SHOW, and applies colours and chart settings read from
' setting.doc. The search, save and delete buttons and the calendar pass the date ID and the
' record values to the MDB_ routines through shared fields such as ID, bm to bw and Memo. MDB_READ
' fills bheikin, indexed by days back from DateTimePicker1, and the Paint handler plots columns 8
' and 9 of it, so a read must come before a repaint for the chart to show current data.
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Because this field is named Path, code in this class must write System.IO.Path in full to
    ''' reach the framework class, as MDB_SHOW does.
    ''' </summary>
    Dim Path As String      ' MDBパス名
    ''' <summary>
    ''' Per-day chart data. The row is the number of days back from DateTimePicker1 (0 to 1000).
    ''' Columns 0 to 7 hold the parsed fields of that day's record, and 8 and 9 hold the two
    ''' averages the Paint handler plots. MDB_READ reallocates it, resetting every cell to 0.
    ''' </summary>
    Dim bheikin(,) As Integer
    ''' <summary>
    ''' Set by the Paint handler to the date of the last day label it drew.
    ''' </summary>
    Dim saishoday As Date

    ''' <summary>
    ''' Running sums over the records MDB_READ accepts, taken from fields 1, 3, 5, 7, 2, 4, 6 and 8
    ''' in declaration order.
    ''' </summary>
    Dim bmt As Integer
    Dim blt As Integer
    Dim bdt As Integer
    Dim bst As Integer
    Dim amt As Integer
    Dim alt As Integer
    Dim adt As Integer
    Dim bwt As Integer

    ''' <summary>
    ''' Counts of accepted records whose matching field parsed as an integer. MDB_READ raises them
    ''' by subtracting the TryParse result, which converts to -1 for True.
    ''' </summary>
    Dim bmn As Integer
    Dim bln As Integer
    Dim bdn As Integer
    Dim bsn As Integer
    Dim amn As Integer
    Dim aln As Integer
    Dim adn As Integer
    Dim bwn As Integer

    ''' <summary>
    ''' Running averages (sum divided by count, rounded by CInt), recomputed after each accepted
    ''' record.
    ''' </summary>
    Dim bma As Integer
    Dim bla As Integer
    Dim bda As Integer
    Dim bsa As Integer
    Dim ama As Integer
    Dim ala As Integer
    Dim ada As Integer
    Dim bwa As Integer

    ''' <summary>
    ''' Receive the TryParse output for fields 1 to 9 of the current record; a failed parse leaves
    ''' 0, so nothing is added to the sums.
    ''' </summary>
    Dim w1 As Integer
    Dim w2 As Integer
    Dim w3 As Integer
    Dim w4 As Integer
    Dim w5 As Integer
    Dim w6 As Integer
    Dim w7 As Integer
    Dim w8 As Integer
    Dim w9 As Integer

    ''' <summary>
    ''' Hold each TryParse result converted to Integer: -1 on success, 0 on failure.
    ''' </summary>
    Dim w11 As Integer
    Dim w22 As Integer
    Dim w33 As Integer
    Dim w44 As Integer
    Dim w55 As Integer
    Dim w66 As Integer
    Dim w77 As Integer
    Dim w88 As Integer
    Dim w99 As Integer

    Dim pngray As Pen = New Pen(Color.Gray)
    ''' <summary>
    ''' The Paint handler sets a dotted style on this pen before drawing the vertical day lines.
    ''' </summary>
    Dim tensen As Pen = New Pen(Color.Gray)

    ''' <summary>
    ''' The last line read from setting.doc, split on commas: fields 0 to 7 are alpha, red, green
    ''' and blue for two colours, 8 is the point radius and 9 is the line width.
    ''' </summary>
    Dim settingFields() As String

    ''' <summary>
    ''' TextBox3 holds the date ID of the current record, TextBox15 the number of days MDB_READ and
    ''' the chart cover, and TextBox17 to TextBox20 the chart's left x, top y, right x and bottom y.
    ''' </summary>
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents MonthCalendar1 As MonthCalendar
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents ListBox2 As ListBox
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents TextBox26 As TextBox
    Friend WithEvents ListBox4 As ListBox
    Friend WithEvents ListBox5 As ListBox
    Friend WithEvents ListBox6 As ListBox
    Friend WithEvents ListBox3 As ListBox

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormBorderStyle = FormBorderStyle.FixedSingle
        Dim saikin As Date = Date.Now         '*** アクセスファイル作成にかかった時間***
        Dim irai As Date = New Date(2013, 3, 3)
        Dim ddd As Integer
        Dim span As TimeSpan = irai - saikin
        ddd = Convert.ToDouble(span.Days)

        '** 最新バージョン情報 **
        Dim client As WebClient = New WebClient
        Dim ContentsBytes As Byte() = Nothing
        Dim url As String = "http://updates.example/index.html"

        Try
            ' Any download failure lands in the catch below and shows the fallback text.
            ContentsBytes = client.DownloadData(url)

            Dim str As String
            str = System.Text.Encoding.Default.GetString(ContentsBytes)

            Dim newsStart As Integer = str.IndexOf("//**")
            Dim newsEnd As Integer = str.IndexOf("//--")

            ' Takes the text between the markers, skipping the four-character start marker plus
            ' one more character. A missing marker can make Substring throw, which also shows the
            ' fallback text.
            TextBox5.Text = str.Substring(newsStart + 5, newsEnd - newsStart - 5)
        Catch ex As Exception
            TextBox5.Text = "更新情報を取得できません。"
        End Try

        Dim strTmp As String
        Dim fi As FileInfo
        ' The database and its display path are taken from the folder of the running executable,
        ' not from the current directory.
        strTmp = System.Reflection.Assembly.GetExecutingAssembly.Location
        fi = New FileInfo(strTmp)
        Path = fi.DirectoryName
        TextBox1.Text = Path
        Dim Database As String
        TextBox2.Text = "data.mdb"
        Dim databaseExists As Boolean
        Dim selectfile As Integer
        ' The buttons rebuild this same path from TextBox1 and TextBox2, so editing those boxes
        ' points them at another file.
        Database = fi.DirectoryName + "\" + "data.mdb"
        databaseExists = My.Computer.FileSystem.FileExists(Database)

        If Not databaseExists Then
            Dim created As Boolean      ' ACCESS 作ります
            created = MDB_CRTDATABASE(Database)
            If created = True Then      ''' 作れなかった時の処理
                MsgBox("data.mdbを作成しました")
            Else
                MsgBox("data.mdb作成に失敗！")
            End If
        End If

        '  AccessのIDがDateなので、Date部をIDに採用する方針


        Dim mdd As String = MonthCalendar1.SelectionStart.ToShortDateString()        '   ★  TextBox3は隠してるだけで、　ID を入れる
        ' With a short date such as 2013/03/03 this gives 20130303. MDB_READ later inserts slashes
        ' after the fourth and sixth characters, so IDs are expected as eight digits in
        ' year-month-day order.
        TextBox3.Text = (mdd.Replace("/", ""))       '     MonthCalendarは非表示、  DateTimePicker1を見せるように　　
        TextBox6.Text = Date.Parse(mdd).ToLongDateString
        ID = TextBox3.Text
        ' MDB_SELECT leaves the record values in the shared fields bm to bw and Memo, which the
        ' next lines copy into the boxes.
        selectfile = MDB_SELECT(Database)

        TextBox7.Text = bm
        TextBox8.Text = bl
        TextBox9.Text = bd
        TextBox10.Text = bs
        TextBox11.Text = am
        TextBox12.Text = al
        TextBox13.Text = ad
        TextBox14.Text = bw
        TextBox4.Text = Memo


        Dim readfiles As Integer
        Dim showfiles As Integer
        ' Checked again because the create step above may have failed.
        If My.Computer.FileSystem.FileExists(Database) = True Then
            readfiles = MDB_READ(Database)
            showfiles = MDB_SHOW(Database)
        End If

        ' FromArgb takes alpha, red, green, blue in that order; a TrackBar value outside 0 to 255
        ' would make it throw.
        PictureBox4.BackColor = Color.FromArgb(TrackBar1.Value, TrackBar2.Value, TrackBar3.Value, TrackBar4.Value)    '   数値読んで色変換し、BackColorに渡す
        PictureBox5.BackColor = Color.FromArgb(TrackBar5.Value, TrackBar6.Value, TrackBar7.Value, TrackBar8.Value)
        Label35.Text = TrackBar1.Value
        Label36.Text = TrackBar2.Value
        Label37.Text = TrackBar3.Value
        Label38.Text = TrackBar4.Value
        Label39.Text = TrackBar5.Value
        Label40.Text = TrackBar6.Value
        Label41.Text = TrackBar7.Value
        Label42.Text = TrackBar8.Value

        Dim settingExists As Boolean
        ' A relative name, so this resolves against the current working directory rather than the
        ' program folder. An empty file is created so the reader below can open it. With an empty
        ' file the loop does not run, and the designer values stay.
        settingExists = My.Computer.FileSystem.FileExists("setting.doc")
        If Not settingExists Then
            Dim settingf As String
            Dim sw As StreamWriter
            settingf = "setting.doc"
            sw = New StreamWriter(settingf, False, Encoding.Default)
            sw.Close()
        End If


        '** setting.doc に保存してある各数値を読み、Labelに書き、変数を作り、TrackBar数値にする **
        Try
            Dim rs As StreamReader = New StreamReader("setting.doc", System.Text.Encoding.Default)

            ' Each line overwrites the previous settings, so the last line wins. A line with fewer
            ' than ten fields, a non-number or an out-of-range value throws, and the empty catch
            ' ends the reading while keeping whatever was already applied.
            Do While rs.EndOfStream <> True
                Dim str As String = rs.ReadLine
                settingFields = str.Split(",")

                Label35.Text = settingFields(0)
                Label36.Text = settingFields(1)
                Label37.Text = settingFields(2)
                Label38.Text = settingFields(3)
                Label39.Text = settingFields(4)
                Label40.Text = settingFields(5)
                Label41.Text = settingFields(6)
                Label42.Text = settingFields(7)
                TextBox21.Text = settingFields(8)
                TextBox26.Text = settingFields(9)

                ' Label35 was just set from field 0, so this parses the same text as
                ' settingFields(0).
                Dim alpha1 As Integer = Integer.Parse(Label35.Text)
                Dim red1 As Integer = Integer.Parse(settingFields(1))
                Dim green1 As Integer = Integer.Parse(settingFields(2))
                Dim blue1 As Integer = Integer.Parse(settingFields(3))
                Dim alpha2 As Integer = Integer.Parse(settingFields(4))
                Dim red2 As Integer = Integer.Parse(settingFields(5))
                Dim green2 As Integer = Integer.Parse(settingFields(6))
                Dim blue2 As Integer = Integer.Parse(settingFields(7))



                ' The TrackBars are set before the colours are rebuilt because FromArgb below
                ' reads their new values.
                TrackBar1.Value = alpha1
                TrackBar2.Value = red1
                TrackBar3.Value = green1
                TrackBar4.Value = blue1
                TrackBar5.Value = alpha2
                TrackBar6.Value = red2
                TrackBar7.Value = green2
                TrackBar8.Value = blue2
                PictureBox4.BackColor = Color.FromArgb(TrackBar1.Value, TrackBar2.Value, TrackBar3.Value, TrackBar4.Value)
                PictureBox5.BackColor = Color.FromArgb(TrackBar5.Value, TrackBar6.Value, TrackBar7.Value, TrackBar8.Value)

            Loop
            rs.Close()
        Catch ex As Exception
        End Try


    End Sub


    ''' <summary>
    ''' Looks up the record for the ID in TextBox3 and shows its values, or whatever MDB_SELECT
    ''' leaves in the shared fields when nothing matches.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Database As String
        Database = TextBox1.Text & "\" & TextBox2.Text
        Dim selectfile As Boolean

        ID = TextBox3.Text
        selectfile = MDB_SELECT(Database)    '   ★変数 bm,bl,bd,bs,am,al,ad,bw,memo に読込完了
        If selectfile = True Then
            MsgBox("検索該当しました")
        Else
            MsgBox("該当ありません")
        End If

        TextBox7.Text = bm
        TextBox8.Text = bl
        TextBox9.Text = bd
        TextBox10.Text = bs
        TextBox11.Text = am
        TextBox12.Text = al
        TextBox13.Text = ad
        TextBox14.Text = bw
        TextBox4.Text = Memo


    End Sub


    ''' <summary>
    ''' Copies the boxes into the shared fields, then adds or updates the record, then rereads
    ''' everything so the list, grid and chart show the change.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim Database As String
        Dim insupdate As Integer
        Database = TextBox1.Text & "\" & TextBox2.Text

        bm = TextBox7.Text
        bl = TextBox8.Text
        bd = TextBox9.Text
        bs = TextBox10.Text
        am = TextBox11.Text
        al = TextBox12.Text
        ad = TextBox13.Text
        bw = TextBox14.Text
        ID = TextBox3.Text
        Memo = TextBox4.Text

        ' 1 means a new record was added, 2 means an existing one was updated, and anything else
        ' means failure.
        insupdate = MDB_INSERTUPDATE(Database)
        If insupdate = 1 Then      ''' 1=登録完了-追加　2=登録値更新
            MsgBox("追加しました")
        ElseIf insupdate = 2 Then
            MsgBox("更新しました")
        Else
            MsgBox("追加更新失敗！")      ''' 登録変更失敗
        End If

        ' bheikin must be rebuilt before Me.Refresh triggers the Paint handler.
        insupdate = MDB_READ(Database)
        insupdate = MDB_SHOW(Database)
        Me.Refresh()
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim Database As String
        Dim deletefile As Integer
        Database = TextBox1.Text & "\" & TextBox2.Text
        ID = TextBox3.Text

        ' 1 means the record was deleted, 2 means no record matched, and anything else means
        ' failure.
        deletefile = MDB_DELETE(Database)
        If deletefile = 1 Then
            MsgBox("削除しました")
        ElseIf deletefile = 2 Then
            MsgBox("該当ありません")
        Else
            MsgBox("削除失敗！")
        End If

        Dim i As Integer
        i = MDB_READ(Database)
        i = MDB_SHOW(Database)
        ' The boxes are refilled from the shared fields without a new MDB_SELECT, so they show
        ' whatever those fields hold after MDB_DELETE.
        TextBox4.Text = Memo
        TextBox7.Text = bm
        TextBox8.Text = bl
        TextBox9.Text = bd
        TextBox10.Text = bs
        TextBox11.Text = am
        TextBox12.Text = al
        TextBox13.Text = ad
        TextBox14.Text = bw
        Me.Refresh()
    End Sub

    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click

    End Sub

    ''' <summary>
    ''' Same steps as in Form1_Load: builds the ID from the new date and loads that record into the
    ''' boxes.
    ''' </summary>
    Private Sub MonthCalendar1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        Dim mdd As String = MonthCalendar1.SelectionStart.ToShortDateString()        '   ★  TextBox3は隠してるだけで、　ID を入れる
        TextBox3.Text = (mdd.Replace("/", ""))       '     MonthCalendarは非表示、  DateTimePicker1を見せるように　　
        TextBox6.Text = Date.Parse(mdd).ToLongDateString


        Dim Database As String   ' MDBパス名
        Dim selectfile As Integer

        Database = TextBox1.Text & "\" & TextBox2.Text
        ID = TextBox3.Text
        selectfile = MDB_SELECT(Database)    '   ★変数 bm,bl,bd,bs,am,al,ad,bw,memo に読込完了

        TextBox7.Text = bm
        TextBox8.Text = bl
        TextBox9.Text = bd
        TextBox10.Text = bs
        TextBox11.Text = am
        TextBox12.Text = al
        TextBox13.Text = ad
        TextBox14.Text = bw
        TextBox4.Text = Memo
    End Sub

    ''' <summary>
    ''' Scans every row of dataTable. It keeps running totals, counts and averages for rows on or
    ''' before the picked day, fills bheikin for the chart and logs rows to the list boxes. Returns
    ''' 0 if the connection cannot open, otherwise 2.
    ''' </summary>
    Function MDB_READ(ByVal PistrMakPath As String) As Integer

        ' Reallocated before the connection attempt, so even a failed open leaves the chart an
        ' all-zero array.
        ReDim bheikin(1000, 20)
        Dim result As Integer = 0

        Dim cn As New OleDb.OleDbConnection

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PistrMakPath & ";Jet OLEDB:Engine Type=5;"
        Dim cmd As New OleDb.OleDbCommand
        cmd.Connection = cn
        cmd.CommandText = "Select * from dataTable"
        Try
            cn.Open()   ' DATABASEを開く
        Catch ex As Exception
            Return result
        End Try

        Dim odr As OleDb.OleDbDataReader = cmd.ExecuteReader()
        Dim valChar(2000000, 15) As String
        Dim start_ As Integer = Val(TextBox15.Text)
        ' maisu shifts each record's date back by TextBox15 days; the result is only shown in
        ' ListBox2.
        Dim maisu As Integer = start_ * (-1)
        Dim dayFields(1000, 20) As String
        Dim parsed As Boolean
        Dim pickedDayTaken As Integer = 0

        ' Reset on each call so the totals cover only this scan.
        w11 = 0
        w22 = 0
        w33 = 0
        w44 = 0
        w55 = 0
        w66 = 0
        w77 = 0
        w88 = 0
        w99 = 0

        bmt = 0
        blt = 0
        bdt = 0
        bst = 0
        amt = 0
        alt = 0
        adt = 0
        bwt = 0

        bmn = 0
        bln = 0
        bdn = 0
        bsn = 0
        amn = 0
        aln = 0
        adn = 0
        bwn = 0

        ' The query has no ORDER BY, so the provider's row order decides which record on the
        ' picked day is accepted.
        While (odr.Read())   'データを繰り返し読み込む()
            ' For example, "20130303" becomes "2013/03/03", which TryParse can read.
            Dim dateText As String = odr(0).ToString.Insert(4, "/")
            dateText = dateText.Insert(7, "/")
            Dim recordDate As Date
            ' If the parse fails, recordDate stays Date.MinValue and daysBack is very large. The row
            ' still adds to the totals, but the daysBack <= 1000 check keeps it out of the chart
            ' arrays.
            parsed = Date.TryParse(dateText, recordDate)
            Dim day As Date = recordDate.AddDays(If(parsed, maisu, 0)).ToString
            ' ts.Days drops the partial day, and the picker value carries a time of day. A record
            ' two calendar days back from a picked time of 14:00 gives 2 days 14 hours, so daysBack
            ' is 2.
            Dim ts As TimeSpan = DateTimePicker1.Value - recordDate
            Dim daysBack As Integer = ts.Days

            ' daysBack is the number of whole days from DateTimePicker1 back to the record. 0 is the
            ' picked day, positive is earlier, and negative (later records) is left out.
            ' pickedDayTaken lets only the first record on the picked day through.
            If daysBack > 0 Or (daysBack = 0 And pickedDayTaken = 0) Then

                If daysBack = 0 Then
                    pickedDayTaken = 1
                End If

                ' A Boolean True converts to -1 and False to 0. For example, "120" sets w1 to 120
                ' and w11 to -1.
                w11 = Integer.TryParse(odr(1), w1)
                w22 = Integer.TryParse(odr(2), w2)
                w33 = Integer.TryParse(odr(3), w3)
                w44 = Integer.TryParse(odr(4), w4)
                w55 = Integer.TryParse(odr(5), w5)
                w66 = Integer.TryParse(odr(6), w6)
                w77 = Integer.TryParse(odr(7), w7)
                w88 = Integer.TryParse(odr(8), w8)
                w99 = Integer.TryParse(odr(9), w9)

                ' The odd fields 1, 3, 5 and 7 and the even fields 2, 4 and 6 are summed
                ' separately; field 8 has its own sum.
                bmt += w1
                blt += w3
                bdt += w5
                bst += w7
                amt += w2
                alt += w4
                adt += w6
                bwt += w8

                ' Subtracting -1 adds one for each field that parsed.
                bmn -= w11
                bln -= w33
                bdn -= w55
                bsn -= w77
                amn -= w22
                aln -= w44
                adn -= w66
                bwn -= w88

                Try
                    ' For example, two records with 120 and 140 give 260/2 = 130; 261/2 = 130.5
                    ' also gives 130, because CInt rounds halves to even. A zero count makes the
                    ' Double quotient NaN or Infinity, CInt throws, and the averages after it keep
                    ' their previous values for this row.
                    bma = CInt(bmt / bmn)
                    bla = CInt(blt / bln)
                    bda = CInt(bdt / bdn)
                    bsa = CInt(bst / bsn)
                    ama = CInt(amt / amn)
                    ala = CInt(alt / aln)
                    ada = CInt(adt / adn)
                    bwa = CInt(bwt / bwn)

                Catch ex As Exception
                End Try

                ' Each line shows sum, count and average after one accepted record.
                ListBox5.Items.Add(bmt & "," & bmn & "," & bma)
                ListBox6.Items.Add(blt & "," & bln & "," & bla)

                ' bheikin and dayFields hold day offsets 0 to 1000 only. The chart reads
                ' bheikin(i, ...) for i up to TextBox15, so that value must stay at or below 1000.
                If daysBack <= 1000 Then
                    ' Several accepted records on one earlier day overwrite each other here, so
                    ' the last one wins in bheikin, while the totals include all of them.
                    For n As Integer = 0 To odr.FieldCount - 1
                        If n >= 0 Then
                            dayFields(daysBack, n) = odr(n)
                        End If
                    Next n
                    ' Field 0 is the eight-digit ID, which still fits an Integer; a field that
                    ' fails to parse stores 0.
                    For k As Integer = 0 To 7
                        Integer.TryParse(dayFields(daysBack, k), bheikin(daysBack, k))
                    Next k

                    ' For example, fields of 100, 120, 110 and 130 give 460/4 = 115. Empty fields
                    ' count as 0, but the divisor stays 4.
                    bheikin(daysBack, 8) = CInt((bheikin(daysBack, 1) + bheikin(daysBack, 3) + bheikin(daysBack, 5) + bheikin(daysBack, 7)) / 4)  '   食前の平均 確認
                    bheikin(daysBack, 9) = CInt((bheikin(daysBack, 2) + bheikin(daysBack, 4) + bheikin(daysBack, 6)) / 3)  '   食後の平均 確認
                    ListBox3.Items.Add("食前 ," & bheikin(daysBack, 8) & "-" & daysBack)
                    ListBox3.Items.Add("食後 ," & bheikin(daysBack, 9) & "-" & daysBack)
                End If
            End If

            ' Logged for every row, whether or not it was accepted above.
            ListBox2.Items.Add(odr(0))
            ListBox2.Items.Add(dateText)
            ListBox2.Items.Add(recordDate)
            ListBox2.Items.Add(day)
            ListBox2.Items.Add(daysBack)  '   基本データ
            For i As Integer = 0 To odr.FieldCount - 1
                ' For example, "20130303" becomes "130303", which converts implicitly to index
                ' 130303, within valChar's 2000000 bound. An ID that does not convert to a number
                ' throws here.
                Dim strId As String = odr(0).ToString.Remove(0, 2)
                If i > 0 Then                   ''' フィールドが0ならif文中止
                    valChar(strId, i) = odr(i)
                    ListBox1.Items.Add(strId & "," & valChar(strId, i))   ''' Listboxはただの確認用
                End If
            Next i
        End While
        odr.Close()
        cn.Close()
        ' Set only after every row has been read.
        result = 2

        ListBox4.Items.Add("1食前 ," & bma)   ''' Listboxはただの確認用
        ListBox4.Items.Add("1食前 ," & bmt)   ''' Listboxはただの確認用
        ListBox4.Items.Add("3食前 ," & bmn)   ''' Listboxはただの確認用

        Return result
    End Function

    ''' <summary>
    ''' MDB_READ returns only 0 or 2, so this shows either the second message or the failure
    ''' message.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click   '   本文終了まで読み込みButton
        Dim readfiles As Integer
        Dim Database As String
        Database = TextBox1.Text & "\" & TextBox2.Text
        readfiles = MDB_READ(Database)

        If readfiles = 1 Then      ''' 1=登録完了-追加　2=登録値更新
            MsgBox("追加しました")
        ElseIf readfiles = 2 Then
            MsgBox("更新しました")
        Else
            MsgBox("追加更新失敗！")      ''' 登録変更失敗
        End If

        Dim showfiles As Integer
        showfiles = MDB_SHOW(Database)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click   '   Data view Button
        Dim showfiles As Integer
        Dim Database As String
        Database = TextBox1.Text & "\" & TextBox2.Text
        showfiles = MDB_SHOW(Database)
        If showfiles = 1 Then      ''' 1=登録完了-追加　2=登録値更新
            MsgBox("追加しました")
        ElseIf showfiles = 2 Then
            MsgBox("更新しました")
        Else
            MsgBox("追加更新失敗！")      ''' 登録変更失敗
        End If
    End Sub

    ''' <summary>
    ''' Binds the whole table to DataGridView1. Fill opens and closes the connection itself, and
    ''' Using disposes the connection, command and adapter afterwards. Returns 0 if Fill fails,
    ''' otherwise 2.
    ''' </summary>
    Function MDB_SHOW(ByVal PistrMakPath As String) As Integer

        Using cn As New OleDbConnection, cmd As New OleDbCommand, dp As New OleDbDataAdapter
            Dim ds As New DataSet
            Dim datafilename As String
            Dim tblName As String
            datafilename = System.IO.Path.Combine(Application.StartupPath, "data.mdb")

            tblName = "dataTable"
            cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PistrMakPath & ";Jet OLEDB:Engine Type=5;"
            cmd.Connection = cn
            cmd.CommandText = "SELECT * from " & tblName
            dp.SelectCommand = cmd
            Try
                dp.Fill(ds, tblName)
            Catch ex As Exception
                Return 0
            End Try
            ' Setting DataMember picks the filled table out of the DataSet.
            DataGridView1.DataSource = ds
            DataGridView1.DataMember = tblName
            With DataGridView1
                ' Descending on the ID column puts the latest date first, as long as IDs are
                ' eight-digit year-month-day strings.
                DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
                Dim c As Integer = .ColumnCount
                For i As Integer = 1 To c - 1
                    .Columns(i).Width = 30
                Next i
                .Columns(0).Width = 80
                ' The table needs at least ten columns; with fewer, Columns(9) throws, and nothing
                ' here catches it.
                .Columns(9).Width = 300
            End With
            MDB_SHOW = 2
        End Using
    End Function

    ''' <summary>
    ''' Handles both the form's and PictureBox1's Paint events, drawing onto whichever surface is
    ''' repainting. It plots bheikin as left by the last MDB_READ.
    ''' </summary>
    Public Sub formView_Paint2(sender As Object, e As PaintEventArgs) Handles Me.Paint, PictureBox1.Paint
        ' The chart waits until each of its boxes holds a number, as while one is retyped.
        If Not (IsNumeric(TextBox15.Text) And IsNumeric(TextBox17.Text) And IsNumeric(TextBox18.Text) And IsNumeric(TextBox19.Text) And
                IsNumeric(TextBox20.Text) And IsNumeric(TextBox21.Text) And IsNumeric(TextBox26.Text)) Then Exit Sub
        Dim pnblack As Pen
        pnblack = New Pen(Color.Black)
        tensen.DashStyle = Drawing2D.DashStyle.Dot
        Dim pnred As Pen
        Dim pnblue As Pen
        ' TextBox26 (line width) and TextBox21 (point radius) come from setting.doc fields 9 and
        ' 8.
        Dim lineWidth As Integer = CInt(TextBox26.Text)  '    太さ指定文字列を数値に変換
        pnred = New Pen(Color.Red, lineWidth)    '   数値を引数に
        pnblue = New Pen(Color.Blue, lineWidth)    '   数値を引数に

        Dim gr As Graphics = e.Graphics
        Dim fnt As Font = New Font("MS 明朝", 8)
        gr.DrawString("■", fnt, Brushes.Blue, 700, 50)
        gr.DrawString("食前血糖", fnt, Brushes.Black, 720, 50)      '   食前
        gr.DrawString("■", fnt, Brushes.Red, 700, 65)
        gr.DrawString("食後血糖", fnt, Brushes.Black, 720, 65)      '   食後


        Dim oldx1, oldy1 As Integer
        Dim oldx2, oldy2 As Integer
        oldx1 = 0
        oldy1 = 0
        Dim agef As Integer = CInt(TextBox17.Text)  ' データグラフsetting

        Dim aget As Integer = CInt(TextBox18.Text)
        Dim ageb As Integer = CInt(TextBox19.Text)
        Dim aget2 As Integer = CInt(TextBox20.Text)
        ' The number of days drawn. It is also a divisor below, so 0 makes CInt throw on NaN; it
        ' must be at least 1.
        Dim start_ As Integer = CInt(TextBox15.Text)        ' データグラフsetting
        Dim saisho As Date = DateTimePicker1.Value        ' 各指定
        Dim pointRadius As Integer = CInt(TextBox21.Text)        '

        Dim i As Integer
        For i = 0 To start_
            ' Remove(0, 8) keeps the text from the ninth character, which is the day in a
            ' yyyy/MM/dd short date. "05" becomes "5"; "10", "20" and "30" are skipped by the
            ' check, so their zeros stay.
            Dim day As String = saisho.ToShortDateString.Remove(0, 8)
            If Integer.Parse(day) < 10 Then
                day = day.Replace("0", "")
            End If
            saisho = saisho.AddDays(-1)
            ' Day 0 (the picked day) lands at the right edge and day start_ at the left. For
            ' example, with agef 60, ageb 660, start_ 30 and i 10: 600*20/30+60 = 460.
            Dim x As Integer = CInt(((ageb - agef) * (start_ - i)) / start_ + agef)
            gr.DrawString(day, fnt, Brushes.Black, x - e.Graphics.MeasureString(day, fnt).Width / 2, aget2 + 10)    ''' xは文字幅の100/2 引いて中央にする。ｙは直接数値いれてみる
            gr.DrawLine(tensen, x, aget, x, aget2)
            ' saisho has already moved back a day, so adding one gives the date just labelled.
            saishoday = saisho.AddDays(1)
            ' 0 means no accepted record that day; such days get no point, and the line joins the
            ' neighbouring plotted points across the gap.
            If bheikin(i, 8) > 0 Then
                Dim newx As Integer = CInt(((ageb - agef) * (start_ - i)) / start_ + agef)
                ' Values from 0 to 600 map from bottom to top. For example, with aget 50, aget2
                ' 350 and a value of 150: 300*450/600+50 = 275. Values above 600 land above the
                ' plot.
                Dim newy As Integer = CInt((aget2 - aget) * (600 - bheikin(i, 8)) / 600 + aget)
                e.Graphics.FillEllipse(Brushes.Blue, newx - pointRadius, newy - pointRadius, pointRadius * 2, pointRadius * 2)  '   ★１０点と線
                ' The old coordinates start at 0, so the first point gets no line; a point with x
                ' or y of 0 would also be treated as having no predecessor.
                If ((oldx1 * oldy1) > 0) Then
                    gr.DrawLine(pnblue, newx, newy, oldx1, oldy1)
                End If
                oldx1 = newx
                oldy1 = newy
            End If

        Next i
        ' A second pass draws column 9 in red, with its own previous-point tracking.
        For a = 0 To start_
            If bheikin(a, 9) > 0 Then
                Dim newx2 As Integer = CInt(((ageb - agef) * (start_ - a)) / start_ + agef)
                Dim newy2 As Integer = CInt((aget2 - aget) * (600 - bheikin(a, 9)) / 600 + aget)
                e.Graphics.FillEllipse(Brushes.Red, newx2 - pointRadius, newy2 - pointRadius, pointRadius * 2, pointRadius * 2)  '   ★１０点と線
                If ((oldx2 * oldy2) > 0) Then
                    gr.DrawLine(pnred, newx2, newy2, oldx2, oldy2)
                End If
                oldx2 = newx2
                oldy2 = newy2
            End If
        Next a

        Dim fontsize As Integer
        fontsize = 20
        Dim valueText As String

        Dim pnred2 As Pen
        pnred2 = New Pen(Color.Red, 2)
        Dim pnorange As Pen
        pnorange = New Pen(Color.Orange, 2)
        Dim pnskyblue As Pen
        pnskyblue = New Pen(Color.SkyBlue, 2)
        Dim pnblue2 As Pen
        pnblue2 = New Pen(Color.Blue)

        gr.DrawLine(pnblack, agef, aget, agef, aget2)
        gr.DrawLine(pnblack, agef, aget2, ageb, aget2)   ''' ｘ軸

        ' Draws 13 dotted gridlines, at 0 to 600 in steps of 50. Each label is right-aligned 5
        ' pixels left of the axis and raised 6 pixels to sit on its line.
        For c = 0 To 600 Step 50
            valueText = c.ToString
            Dim cc As Integer = CInt((aget2 - aget) * (600 - c) / 600 + aget)
            pngray.DashStyle = Drawing2D.DashStyle.Dot
            gr.DrawLine(pngray, agef, cc, ageb, cc)
            gr.DrawString(valueText, fnt, Brushes.Black, agef - 5 - e.Graphics.MeasureString(valueText, fnt).Width, (aget2 - aget) * (600 - c) / 600 + aget - 6)
        Next
    End Sub

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub

End Class
