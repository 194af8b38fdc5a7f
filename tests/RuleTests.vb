' The rules that the jobs rest on.
Public Class RuleTests

    <Fact>
    Public Sub ASecondSaveOfADayUpdatesIt()
        Using form As Form1 = Start()
            Assert.Equal({"追加しました"}, Save(form, Date.Today, "100"))
            ' A second save of the same day must change its row rather than add one; cell 1 holds
            ' 朝食前.
            Assert.Equal({"更新しました"}, Save(form, Date.Today, "120"))
            Assert.Equal(1, form.DataGridView1.Rows.Count)
            Assert.Equal("120", form.DataGridView1.Rows(0).Cells(1).Value)
        End Using
    End Sub

    <Fact>
    Public Sub ASaveFailsForAReadingLongerThanItsColumnADayWithNothingInItOrARowThatTheDatabaseRefuses()
        Using form As Form1 = Start()
            ' Eleven characters are over the reading column's size, so the stub's Field setter
            ' throws before anything is written.
            Assert.Equal({"追加更新失敗！"}, Save(form, Date.Today, "12345678901"))
            Assert.Equal({"追加更新失敗！"}, Save(form, Date.Today))
            Using db As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & IO.Path.Combine(Folder, "data.mdb"))
                db.Open()
                ' A trigger written straight into the file aborts every insert into dataTable, so
                ' SQLite itself refuses the third save.
                Using rule As New Mono.Data.Sqlite.SqliteCommand("CREATE TRIGGER rule BEFORE INSERT ON dataTable BEGIN SELECT RAISE(ABORT, 'refused'); END", db)
                    rule.ExecuteNonQuery()
                End Using
            End Using
            Assert.Equal({"追加更新失敗！"}, Save(form, Date.Today, "100"))
            ' None of the three failed saves leaves a row.
            Assert.Equal(0, form.DataGridView1.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SearchOrDeleteOfADayWithNoEntrySaysSo()
        Using form As Form1 = Start()
            ' The fresh database has no entry for today.
            Assert.Equal({"該当ありません"}, Click(form.Button2))
            Assert.Equal({"該当ありません"}, Click(form.Button4))
        End Using
    End Sub

    <Fact>
    Public Sub ADatabaseNeedsAFolderANameAndNoFileOfThatNameAndFailsInAMissingFolder()
        Using form As Form1 = Start()
            Dim made As String = form.TextBox1.Text
            form.TextBox1.Text = ""
            Assert.Equal({"MDB作成ディレクトリを入力してください"}, Click(form.Button1))
            form.TextBox1.Text = made
            form.TextBox2.Text = ""
            Assert.Equal({"MDB作成ファイル名を入力してください"}, Click(form.Button1))
            For Each name As String In {"data.mdb", "data"}
                form.TextBox2.Text = name
                ' A name without .mdb counts as the same file, so "data" is reported as existing
                ' too.
                Assert.Equal({"すでに存在しています"}, Click(form.Button1))
            Next
            form.TextBox1.Text = IO.Path.Combine(made, "missing")
            ' Catalog.Create cannot make a file in a folder that doesn't exist, so creation fails.
            Assert.Equal({"作成に失敗！"}, Click(form.Button1))
        End Using
    End Sub

    <Fact>
    Public Sub AveragesLeaveOutReadingsThatAreNoNumbersAndDaysAfterThePickedOneSavedFirst()
        Using form As Form1 = Start()
            Save(form, Date.Today, "400", "100", "100", "100", "100", "100", "100")
            Save(form, Date.Today.AddDays(-2), "100", "100", "100", "100", "100", "100", "100")
            Save(form, Date.Today.AddDays(-1), "高め", "100", "100", "100", "100", "100", "100")
            ' With yesterday picked, today's 400 falls after it and 高め is no number, so 朝食前
            ' averages only the 100 of two days back: 100 over 1.
            form.DateTimePicker1.Value = Date.Now.AddDays(-1)
            Click(form.Button8)
            Drawn(form.PictureBox2)
            Assert.Equal({100, 1}, {Field(form, "bma"), Field(form, "bmn")})
            ' A day's own average takes such a reading as 0: (0 + 100 + 100 + 100) / 4.
            Assert.Equal(75, Field(form, "bheikin")(0, 8))
        End Using
    End Sub
End Class
