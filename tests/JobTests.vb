' One test for each job of the program, through Form1 as the program joins it.
Public Class JobTests

    <Fact>
    Public Sub StartMakesTheDatabaseAndShowsTheSavedDayInBoxesGridAndCharts()
        ' Start leaves fresh at True, so it deletes data.mdb and setting.doc first; making the
        ' database is then the only message Answer collects while the form shows.
        Using form As Form1 = Start()
            Assert.Equal({"data.mdbを作成しました"}, Messages)
            Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "data.mdb")))
            Save(form, Date.Today, "90", "90", "90", "90", "120", "120", "120")
        End Using
        ' fresh:=False keeps the file saved above, so no creation message appears and today's
        ' entry comes back into the boxes and the grid.
        Using form As Form1 = Start(fresh:=False)
            Assert.Empty(Messages)
            Assert.Equal(Today, form.TextBox3.Text)
            Assert.Equal(Date.Today.ToLongDateString(), form.TextBox6.Text)
            Assert.Equal("90", form.TextBox7.Text)
            Assert.Equal("120", form.TextBox11.Text)
            Assert.Equal(Today, form.DataGridView1.Rows(0).Cells(0).Value.ToString())
            ' 90 before meals and 120 after: dots at 390 and 370, and bars up to them.
            Dim trend As Bitmap = Drawn(form.PictureBox1)
            ' The asserted points fit y = 450 − 2v / 3 for a reading v, so 90 gives 390 and 120
            ' gives 370. The x value 650 is the trend chart's right end, where the picked day
            ' goes.
            Assert.True(IsBlue(trend.GetPixel(650, 390)))
            Assert.True(IsRed(trend.GetPixel(650, 370)))
            Dim slots As Bitmap = Drawn(form.PictureBox2)
            ' Each pixel is ten below its bar's top (390 and 370), so it lies inside the bar; 115
            ' and 190 are the 朝食前 and 朝食後 columns.
            Assert.True(IsBlue(slots.GetPixel(115, 400)))
            Assert.True(IsRed(slots.GetPixel(190, 380)))
        End Using
    End Sub

    <Fact>
    Public Sub StartShowsTheUpdateNews()
        ' Port 18080 reaches NewsServer as args(0). The thread is a background one so its endless
        ' accept loop cannot hold the test run open, and the sleep lets the listener start before
        ' the form asks.
        Dim server As New Threading.Thread(Sub() news.NewsServer.Main({"18080"})) With {.IsBackground = True}
        server.Start()
        Threading.Thread.Sleep(1000)
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:18080")
        Dim page As String() = IO.File.ReadAllLines(IO.Path.Combine(Folder, "index.html"))
        Using form As Form1 = Start()
            Assert.Equal(page(Array.IndexOf(page, "//**") + 1), form.TextBox5.Text.Trim())
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutTheNewsServerSaysSo()
        ' DefaultWebProxy is process-wide, so each news test sets its own; nothing listens on
        ' loopback port 1, so the fetch must fail.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:1")
        Using form As Form1 = Start()
            Assert.Equal("更新情報を取得できません。", form.TextBox5.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CreateMakesADatabaseThatTakesDays()
        Dim made As String = IO.Path.Combine(Folder, "made")
        IO.Directory.CreateDirectory(made)
        ' File.Delete raises no error for a missing file, so this only clears a new.mdb left by an
        ' earlier run, which Button1 would otherwise report as existing.
        IO.File.Delete(IO.Path.Combine(made, "new.mdb"))
        Using form As Form1 = Start()
            form.TextBox1.Text = made
            form.TextBox2.Text = "new.mdb"
            Assert.Equal({"作成しました"}, Click(form.Button1))
            Assert.Equal({"追加しました"}, Save(form, Date.Today, "100"))
            Assert.Equal(1, form.DataGridView1.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ChooseTheFolder()
        Using form As Form1 = Start()
            form.FolderBrowserDialog1.SelectedPath = IO.Path.GetTempPath().TrimEnd("/"c)
            Click(form.Button7)
            Assert.Equal(IO.Path.GetTempPath().TrimEnd("/"c), form.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PickADayShowsItsEntryOrEmptyBoxes()
        Dim day As Date = Date.Today.AddDays(-3)
        Using form As Form1 = Start()
            form.MonthCalendar1.SetDate(day)
            Type(form, "100", "", "", "", "200")
            form.TextBox4.Text = "外食"
            Click(form.Button3)
            ' Today has no entry in the fresh database, so every box, the note in TextBox4 too,
            ' must be emptied rather than keep the earlier day's text.
            form.MonthCalendar1.SetDate(Date.Today)
            Assert.Equal("", form.TextBox7.Text)
            Assert.Equal("", form.TextBox4.Text)
            form.MonthCalendar1.SetDate(day)
            Assert.Equal(day.ToString("yyyyMMdd"), form.TextBox3.Text)
            Assert.Equal(day.ToLongDateString(), form.TextBox6.Text)
            Assert.Equal("100", form.TextBox7.Text)
            Assert.Equal("200", form.TextBox11.Text)
            Assert.Equal("外食", form.TextBox4.Text)
            ' DatabaseHandles lists this process's descriptors that link to data.mdb. An empty
            ' result means loading the day left no connection or statement open.
            Assert.Equal("", DatabaseHandles())
        End Using
    End Sub

    <Fact>
    Public Sub SearchFindsTheDay()
        Using form As Form1 = Start()
            Save(form, Date.Today, "100")
            Type(form)
            Assert.Equal({"検索該当しました"}, Click(form.Button2))
            Assert.Equal("100", form.TextBox7.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAddsTheDayToTheGrid()
        Using form As Form1 = Start()
            Assert.Equal({"追加しました"}, Save(form, Date.Today, "100", "110", "120", "130", "140", "150", "160", "60.5"))
            Dim row As DataGridViewRow = form.DataGridView1.Rows(0)
            ' The grid pairs each meal's before and after readings. Typed as 100 110 120 130 140
            ' 150 160 60.5, the row reads 100 140, 110 150, 120 160, then 就寝前 130 and the weight.
            Assert.Equal({Today, "100", "140", "110", "150", "120", "160", "130", "60.5"}, Enumerable.Range(0, 9).Select(Function(i) row.Cells(i).Value.ToString()))
            Assert.Equal("", DatabaseHandles())
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheDay()
        Using form As Form1 = Start()
            Save(form, Date.Today, "100")
            Assert.Equal({"削除しました"}, Click(form.Button4))
            Assert.Equal("", form.TextBox7.Text)
            Assert.Equal(0, form.DataGridView1.Rows.Count)
            Assert.Equal("", DatabaseHandles())
            ' A name typed for a database not yet made.
            form.TextBox2.Text = "new.mdb"
            ' The stub's Connect sets FailIfMissing, so a database file that doesn't exist fails
            ' to open instead of being made empty, and the delete reports failure.
            Assert.Equal({"削除失敗！"}, Click(form.Button4))
        End Using
    End Sub

    <Fact>
    Public Sub ReadAndShowListNewestFirst()
        ' other writes to the data.mdb that form has already loaded, so form sees those rows only
        ' through Button5 and Button6.
        Using form As Form1 = Start(), other As Form1 = Start(fresh:=False)
            ' A key saved under a month/day/year date, which is no date here.
            other.TextBox3.Text = "12152026"
            Type(other, "100")
            Click(other.Button3)
            Save(other, Date.Today.AddDays(-2), "100")
            Save(other, Date.Today.AddDays(-1), "200")
            Assert.Equal({"更新しました"}, Click(form.Button5))
            ' bheikin is read by reflection, and its first index counts days back from the picked
            ' day, today here. Yesterday's single 200 over four before-meal slots gives 200 / 4 =
            ' 50.
            Assert.Equal(50, Field(form, "bheikin")(1, 8))
            Assert.Equal({"更新しました"}, Click(form.Button6))
            Assert.Equal({Date.Today.AddDays(-1).ToString("yyyyMMdd"), Date.Today.AddDays(-2).ToString("yyyyMMdd"), "12152026"},
                         form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub TrendChartDrawsEachDaysAveragesUpToThePickedDay()
        Using form As Form1 = Start()
            ' Before meals 100, 120, none, 140: (100 + 120 + 0 + 140) / 4 = 90; after 150, none, 180: 110.
            Save(form, Date.Today, "100", "120", "", "140", "150", "", "180")
            Dim chart As Bitmap = Drawn(form.PictureBox1)
            Assert.True(IsBlue(chart.GetPixel(650, 390)))
            Assert.True(IsRed(chart.GetPixel(650, 377)))
            ' Ten days up to tomorrow: today is one day back from the right end, at 590.
            form.TextBox15.Text = "10"
            form.DateTimePicker1.Value = Date.Now.AddDays(1)
            ' The page is shown and painted first: the button itself must repaint the chart.
            form.TabControl1.SelectedTab = form.TabPage2
            ' DoEvents lets the selected page show and paint before the handler is added, so the
            ' one Paint counted comes from Button8 alone.
            Application.DoEvents()
            Dim paints As Integer = 0
            AddHandler form.PictureBox1.Paint, Sub() paints += 1
            Click(form.Button8)
            Assert.Equal(1, paints)
            chart = Drawn(form.PictureBox1)
            Assert.True(IsBlue(chart.GetPixel(590, 390)))
            ' Tomorrow, at the right end, has no entry, so no dot is drawn there; days are 650 −
            ' 590 = 60 pixels apart.
            Assert.False(IsBlue(chart.GetPixel(650, 390)))
            ' A layout box cleared to type a new value.
            form.TextBox17.Text = ""
            Click(form.Button8)
            ' There is no assertion here. The test needs only that Button8, and drawing both
            ' charts with TextBox17 empty, raise no exception, since DrawToBitmap runs each box's
            ' painting.
            Drawn(form.PictureBox1)
            Drawn(form.PictureBox2)
        End Using
    End Sub

    <Fact>
    Public Sub TimeOfDayChartDrawsEachSlotsAverageAndCount()
        Using form As Form1 = Start()
            Save(form, Date.Today.AddDays(-1), "100", "100", "100", "100", "200", "100", "100")
            Save(form, Date.Today, "200", "100", "100", "100", "", "100", "100")
            ' 朝食前 averages 150 over 2: its bar reaches 350; 朝食後 200 over 1 reaches 317.
            Dim chart As Bitmap = Drawn(form.PictureBox2)
            ' These pixels sit five below and five above each bar's top: 355 is inside the 朝食前 bar
            ' and 345 above it, and likewise 322 and 312 for 朝食後.
            Assert.True(IsBlue(chart.GetPixel(115, 355)))
            Assert.False(IsBlue(chart.GetPixel(115, 345)))
            Assert.True(IsRed(chart.GetPixel(190, 322)))
            Assert.False(IsRed(chart.GetPixel(190, 312)))
            ' Empty readings stay out of the slot averages. 朝食前 is (100 + 200) / 2 = 150 over 2
            ' days, and 朝食後 is only yesterday's 200 over 1.
            Assert.Equal({150, 2, 200, 1}, {Field(form, "bma"), Field(form, "bmn"), Field(form, "ama"), Field(form, "amn")})
        End Using
    End Sub

    ' Before meals 290 and after 440 on the charts' page: dots at 405 and 330 on the right end of
    ' the trend chart, bars from 805 and 730 down to 950 on the time-of-day chart.
    Private Sub AssertChartsPage(ByVal page As Bitmap)
        ' 827 is an A4 width in hundredths of an inch, the page unit, so scale turns page units
        ' into pixels of whatever size the page image has.
        Dim scale As Double = page.Width / 827
        Dim at As Func(Of Integer, Integer, Color) = Function(x, y) page.GetPixel(CInt(x * scale), CInt(y * scale))
        ' On the page a reading moves a point half a pixel: 440 − 290 = 150 parts the dots by 405
        ' − 330 = 75.
        Assert.True(IsBlue(at(700, 405)))
        Assert.True(IsRed(at(700, 330)))
        Assert.True(IsBlue(at(165, 880)))
        Assert.False(IsBlue(at(165, 795)))
        Assert.True(IsRed(at(240, 880)))
        Assert.False(IsRed(at(240, 720)))
    End Sub

    <Fact>
    Public Sub PrintThenPreviewTheCharts()
        Using form As Form1 = Start()
            Save(form, Date.Today, "290", "290", "290", "290", "440", "440", "440")
            AssertChartsPage(Printed(Sub() Click(form.Button9)))
            AssertChartsPage(Previewed(Sub() Click(form.Button10)))
        End Using
    End Sub

    ' Days two and one back are listed, not today, after the picker's date: their before-meal
    ' columns in the first colour, after-meal ones in the second.
    Private Sub AssertTablePage(ByVal form As Form1, ByVal page As Bitmap)
        Dim scale As Double = page.Width / 827
        Dim height As Integer = form.DataGridView1.Rows(0).Height
        For row As Integer = 0 To 2
            ' The first listed row ends at y = 145 on the page, so this y is the middle of rows 0,
            ' 1 and 2 in turn.
            Dim y As Integer = CInt((145 - height \ 2 + row * height) * scale)
            Assert.Equal(row < 2, page.GetPixel(CInt(195 * scale), y).ToArgb() = Color.FromArgb(0, 200, 0).ToArgb())
            Assert.Equal(row < 2, page.GetPixel(CInt(225 * scale), y).ToArgb() = Color.FromArgb(200, 0, 200).ToArgb())
        Next
    End Sub

    Private Function TableForm() As Form1
        Dim form As Form1 = Start()
        For back As Integer = 0 To 2
            Save(form, Date.Today.AddDays(-back), "100", "", "", "", "200")
        Next
        form.DateTimePicker1.Value = Date.Now.AddDays(-1)
        ' As the swatch test shows, bars 1 to 4 give alpha, red, green and blue of the first
        ' colour and bars 5 to 8 of the second, so (255, 0, 200, 0) is the green and (255, 200, 0,
        ' 200) the magenta checked on the page.
        Dim values As Integer() = {255, 0, 200, 0, 255, 200, 0, 200}
        For i As Integer = 0 To 7
            Bars(form)(i).Value = values(i)
        Next
        Return form
    End Function

    <Fact>
    Public Sub PreviewThenPrintTheTable()
        Using form As Form1 = TableForm()
            AssertTablePage(form, Previewed(Sub() Click(form.Button11)))
            AssertTablePage(form, Printed(Sub() Click(form.Button12)))
            ' Sorted oldest first, today's row comes last and is left out: the top border still
            ' runs from the left margin to the last column's edge at 720.
            form.DataGridView1.Sort(form.DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            Dim page As Bitmap = Previewed(Sub() Click(form.Button11))
            Dim scale As Double = page.Width / 827
            Dim top As Integer = 145 - form.DataGridView1.Rows(1).Height
            ' The pixel at the border line or one above or below must be dark in red, so the line
            ' reaches x 700.
            Assert.True(Enumerable.Range(-1, 3).Any(Function(d) page.GetPixel(CInt(700 * scale), CInt(top * scale) + d).R < 200))
        End Using
    End Sub

    <Fact>
    Public Sub ColourBarsRecolourTheSwatches()
        Using form As Form1 = Start()
            form.TrackBar1.Value = 255
            form.TrackBar3.Value = 128
            ' Setting Value does not raise Scroll; OnScroll does, as a drag would.
            Raise(form.TrackBar3, "OnScroll")
            Assert.Equal(Color.FromArgb(255, 0, 128, 0), form.PictureBox4.BackColor)
            Assert.Equal("128", form.Label37.Text)
            form.TrackBar5.Value = 255
            form.TrackBar6.Value = 64
            Raise(form.TrackBar6, "OnScroll")
            Assert.Equal(Color.FromArgb(255, 64, 0, 0), form.PictureBox5.BackColor)
            Assert.Equal("64", form.Label40.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SavedSettingsAreBackAfterARestart()
        Using form As Form1 = Start()
            form.TrackBar1.Value = 255
            form.TrackBar2.Value = 10
            form.TrackBar8.Value = 20
            Raise(form.TrackBar8, "OnScroll")
            form.TextBox21.Text = "5"
            form.TextBox26.Text = "4"
            ' Button13 stores the settings in setting.doc, which Start deletes only when fresh.
            Assert.Equal({"更新しました"}, Click(form.Button13))
        End Using
        Using form As Form1 = Start(fresh:=False)
            Assert.Equal({255, 10, 0, 0, 0, 0, 0, 20}, Bars(form).Select(Function(b) b.Value))
            Assert.Equal(Color.FromArgb(255, 10, 0, 0), form.PictureBox4.BackColor)
            Assert.Equal("5", form.TextBox21.Text)
            Assert.Equal("4", form.TextBox26.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PassingOverOrClickingTheLogoOpensTheWebsite()
        Dim browser As String = IO.Path.Combine(Folder, "browser")
        Dim opened As String = IO.Path.Combine(Folder, "opened")
        IO.Directory.CreateDirectory(IO.Path.Combine(browser, "http:"))
        Dim program As String = IO.Path.Combine(browser, "http:", "www.sample-health.example")
        IO.File.WriteAllText(program, "#!/bin/sh" & vbLf & "echo ""$0"" > " & opened & vbLf)
        Process.Start("chmod", "+x " & program).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", browser & ":" & Environment.GetEnvironmentVariable("PATH"))
        Using form As Form1 = Start()
            For Each handler As String In {"OnMouseEnter", "OnClick"}
                ' The file is deleted before each event so the second check cannot pass on the
                ' first one's file.
                IO.File.Delete(opened)
                Raise(form.PictureBox3, handler)
                For wait As Integer = 1 To 50
                    If IO.File.Exists(opened) Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Assert.EndsWith("www.sample-health.example", IO.File.ReadAllText(opened).Trim())
            Next
        End Using
    End Sub
End Class
