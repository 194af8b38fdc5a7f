' Runs Form1 as the program does, in the exe's folder, and answers its message boxes and dialogs
' as a user does.
Public Module Ui
    Public ReadOnly Folder As String = IO.Path.GetDirectoryName(GetType(Form1).Assembly.Location)
    Public ReadOnly Today As String = Date.Today.ToString("yyyyMMdd")
    Public Messages As List(Of String)
    Public Preview As Bitmap

    ' Opens the form; fresh removes the database and the settings of earlier runs first.
    Public Function Start(Optional ByVal fresh As Boolean = True) As Form1
        Environment.CurrentDirectory = Folder
        If fresh Then
            IO.File.Delete("data.mdb")
            IO.File.Delete("setting.doc")
        End If
        Dim form As New Form1
        Messages = Answer(Sub() form.Show())
        Return form
    End Function

    ' Does act; each message box that it opens is closed and its text returned, a dialog is
    ' answered with OK, and a print preview's first page, where it shows one, is kept in Preview
    ' and the preview closed.
    Public Function Answer(ByVal act As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If text IsNot Nothing Then
                        texts.Add(CStr(text.GetValue(f)))
                        f.Close()
                    ElseIf TypeOf f Is PrintPreviewDialog Then
                        Dim pages As Printing.PreviewPageInfo() = Field(CType(f, PrintPreviewDialog).PrintPreviewControl, "page_infos")
                        If pages IsNot Nothing Then
                            If pages.Length > 0 Then Preview = New Bitmap(pages(0).Image)
                            f.Close()
                        End If
                    ElseIf f.AcceptButton IsNot Nothing Then
                        f.AcceptButton.PerformClick()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            act()
        Finally
            timer.Stop()
        End Try
        Return texts
    End Function

    ' Clicks a button on its own page, as a user must.
    Public Function Click(ByVal button As Button) As List(Of String)
        CType(button.Parent.Parent, TabControl).SelectedTab = CType(button.Parent, TabPage)
        Return Answer(AddressOf button.PerformClick)
    End Function

    ' Types a day's readings into the boxes, in the order 朝食前 昼食前 夕食前 就寝前 朝食後 昼食後 夕食後 体重.
    Public Sub Type(ByVal form As Form1, ByVal ParamArray readings As String())
        Dim boxes As TextBox() = {form.TextBox7, form.TextBox8, form.TextBox9, form.TextBox10, form.TextBox11, form.TextBox12, form.TextBox13, form.TextBox14}
        For i As Integer = 0 To boxes.Length - 1
            boxes(i).Text = If(i < readings.Length, readings(i), "")
        Next
    End Sub

    ' Picks a day on the calendar and saves the readings for it.
    Public Function Save(ByVal form As Form1, ByVal day As Date, ByVal ParamArray readings As String()) As List(Of String)
        form.MonthCalendar1.SetDate(day)
        Type(form, readings)
        Return Click(form.Button3)
    End Function

    Public Function Bars(ByVal form As Form1) As TrackBar()
        Return {form.TrackBar1, form.TrackBar2, form.TrackBar3, form.TrackBar4, form.TrackBar5, form.TrackBar6, form.TrackBar7, form.TrackBar8}
    End Function

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ' Raises an event of a control, as the pointer or a drag does.
    Public Sub Raise(ByVal control As Control, ByVal handler As String)
        control.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ' What a picture box shows.
    Public Function Drawn(ByVal box As PictureBox) As Bitmap
        Dim image As New Bitmap(box.Width, box.Height)
        box.DrawToBitmap(image, New Rectangle(Point.Empty, box.Size))
        Return image
    End Function

    ' The page that act prints: the newest PDF in ~/PDF, at 100 pixels an inch, a pixel a page unit.
    Public Function Printed(ByVal act As Action) As Bitmap
        Dim pdf As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        IO.Directory.CreateDirectory(pdf)
        Dim before As String() = IO.Directory.GetFiles(pdf)
        Answer(act)
        Dim png As String = IO.Path.Combine(Folder, "page")
        For wait As Integer = 1 To 300
            Threading.Thread.Sleep(100)
            For Each made As String In IO.Directory.GetFiles(pdf).Except(before)
                Dim render As Process = Process.Start("pdftoppm", "-r 100 -png -singlefile """ & made & """ " & png)
                render.WaitForExit()
                If render.ExitCode = 0 Then Return New Bitmap(png & ".png")
            Next
        Next
        Throw New TimeoutException("no PDF printed into " & pdf)
    End Function

    ' The page that act shows in a print preview, which sends nothing to the printer.
    Public Function Previewed(ByVal act As Action) As Bitmap
        Dim sent As String = Jobs()
        Preview = Nothing
        Answer(act)
        Assert.Equal(sent, Jobs())
        Return Preview
    End Function

    ' The print jobs sent so far, as the printer lists them.
    Public Function Jobs() As String
        Dim lpstat As Process = Process.Start(New ProcessStartInfo("lpstat", "-W all -o") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Return lpstat.StandardOutput.ReadToEnd()
    End Function

    ' The files named data.mdb that the program holds open.
    Public Function DatabaseHandles() As String
        Dim find As Process = Process.Start(New ProcessStartInfo("find", "/proc/" & Process.GetCurrentProcess().Id & "/fd -lname *data.mdb") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Return find.StandardOutput.ReadToEnd()
    End Function

    Public Function IsBlue(ByVal c As Color) As Boolean
        Return c.B > 200 AndAlso c.R < 60 AndAlso c.G < 60
    End Function

    Public Function IsRed(ByVal c As Color) As Boolean
        Return c.R > 200 AndAlso c.B < 60 AndAlso c.G < 60
    End Function
End Module
