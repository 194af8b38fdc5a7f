' Prints the blood-glucose log in DataGridView1 as one page in a maximized print preview. It also
' lets the user set two ARGB tint colours with eight trackbars and save them, together with two
' text fields, to a settings file. Button11 binds PrintDocument2 to the preview and opens it. The
' preview then raises PrintPage, which sizes every column and row from the grid's own widths and
' heights. The scroll handlers keep the PictureBox4/PictureBox5 swatches and Label35–Label42 in
' step, and Button13 saves the label texts.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared 12-point font for the title and footer; it lives with the form and, unlike fnt2, is
    ''' not disposed after each page.
    ''' </summary>
    Private fnt4 As Font = New Font("MS 明朝", 12)

    Friend WithEvents PrintDialog2 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog2 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ListBox7 As System.Windows.Forms.ListBox

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        ' Binding here makes every preview opening render its pages through
        ' PrintDocument2_PrintPage.
        PrintPreviewDialog2.Document = PrintDocument2

        ' Portrait is reset before every preview, so an earlier orientation change does not carry
        ' over.
        PrintDocument2.DefaultPageSettings.Landscape = False
        PrintDialog2.PrintToFile = False

        PrintPreviewDialog2.WindowState = FormWindowState.Maximized
        'Windows標準の印刷プレビュー画面を表示する
        PrintPreviewDialog2.PrintPreviewControl.Zoom = 1.0
        ' StandardPrintController replaces the default controller, which shows a page-progress
        ' dialog, so rendering opens no extra window.
        PrintDocument2.PrintController = New System.Drawing.Printing.StandardPrintController
        ' The preview is modal and builds its pages when shown; PrintPage runs once because
        ' HasMorePages is never set to True.
        PrintPreviewDialog2.ShowDialog()
    End Sub

    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        Dim pn As New Pen(Color.Gray)
        Dim g As Graphics
        Dim bunkatusuu As TimeSpan
        Dim yy As String
        Dim fnt2 As Font
        Dim koumoku(9) As String
        Dim retsuIchi(10) As Integer
        ' Running baseline for the rows: the title sits 70 above its start value of 150 and the
        ' headers 20 above it, and each printed row moves it down by that row's grid Height.
        Dim rowY As Integer = 150
        Dim cellText As String


        g = e.Graphics

        g.DrawString("食前血糖/食後血糖推移グラフ (" & saishoday.ToShortDateString & "～" & DateTimePicker1.Value.ToShortDateString & ")", fnt4, Brushes.Black, 200, rowY - 70)

        fnt2 = New Font("ＭＳ Ｐゴシック", 9)


        koumoku(0) = "　　日　付　　"
        koumoku(1) = "朝前"
        koumoku(2) = "朝後"
        koumoku(3) = "昼前"
        koumoku(4) = "昼後"
        koumoku(5) = "夕前"
        koumoku(6) = "夕後"
        koumoku(7) = "眠前"
        koumoku(8) = "体重"
        koumoku(9) = "メモ"
        Dim moji As Integer
        moji = e.MarginBounds.Left

        Dim x As Integer

        ' Headers start at the left margin and step by the grid's column widths, so they line up
        ' with the cells below; the grid must have at least ten columns.
        For x = 0 To 9
            g.DrawString(koumoku(x), fnt2, Brushes.Black, moji, rowY - 20)
            moji = moji + DataGridView1.Columns(x).Width
        Next

        Dim hidarimoji As Integer = 0
        Dim z As Integer
        Dim EndOfPoint As Integer
        ' Cleared once per render, so the list shows only the rows seen in the latest preview.
        ListBox7.Items.Clear()
        For z = 0 To DataGridView1.Rows.Count - 1

            ' Keeps the row's left edge for the rule under the row and for the closing border
            ' after the loop.
            hidarimoji = e.MarginBounds.Left


            Try
                ' Column 0 holds the date as digits; a "/" is inserted at 4 and then at 7
                ' (counting the first slash), turning eight digits into 4/2/2 form. A Nothing cell
                ' or a value too short for either insert throws, and the Catch sets EndOfPoint to
                ' 0 so the row is skipped.
                yy = DataGridView1.Rows(z).Cells(0).Value.ToString.Insert(4, "/")
                yy = yy.Insert(7, "/")
                ' The entry is added before the date filter, so rows skipped below still appear in
                ' ListBox7.
                ListBox7.Items.Add("1食前 ," & yy)

                Dim OldTime As DateTime
                ' The result is ignored: an unparsable string leaves OldTime at DateTime.MinValue,
                ' which gives a large positive day count, so the row still prints.
                DateTime.TryParse(yy, OldTime)

                ' Adding one day keeps rows dated on the picker's own day. For a row date D and a
                ' picker at D 10:00, the span is 1 day 10 hours, so Days = 1. For a row date D+1
                ' the span is 10 hours, so Days = 0 and the row is skipped.
                bunkatusuu = DateTimePicker1.Value.AddDays(1) - OldTime

                EndOfPoint = bunkatusuu.Days
            Catch ex As Exception
                EndOfPoint = 0
            End Try

            ' Only rows with a positive count are drawn and move rowY, so skipped rows leave no
            ' gap.
            If EndOfPoint > 0 Then
                moji = e.MarginBounds.Left

                Dim j As Integer
                ' Columns 0 to 8 share this path; column 9 is drawn after the loop and is
                ' left-aligned.
                For j = 0 To 8

                    If DataGridView1.Rows(z).Cells(j).Value Is Nothing Then
                        cellText = ""
                    Else
                        cellText = DataGridView1.Rows(z).Cells(j).Value.ToString
                    End If

                    ' Only the date column gets slashes; an empty cell is left alone because
                    ' Insert would throw on it.
                    If j = 0 And cellText <> "" Then
                        cellText = cellText.Insert(4, "/")
                        cellText = cellText.Insert(7, "/")
                    End If
                    ' Starting at left edge plus column width minus text width aligns the text to
                    ' the column's right edge. With moji 100, width 60 and text 20 wide, drawing
                    ' starts at 140.
                    g.DrawString(cellText, fnt2, Brushes.Black, moji - e.Graphics.MeasureString(cellText, fnt2).Width + DataGridView1.Columns(j).Width, rowY)
                    ' Left border of the cell, running from 5 above rowY up through the row
                    ' height.
                    g.DrawLine(pn, moji, rowY - 5, moji, rowY - DataGridView1.Rows(z).Height - 5)


                    ' The print reads the trackbars directly for each cell, so it uses their
                    ' current positions.
                    Dim cola As Integer = TrackBar1.Value
                    Dim colr As Integer = TrackBar2.Value
                    Dim colg As Integer = TrackBar3.Value
                    Dim colb As Integer = TrackBar4.Value

                    Dim colaa As Integer = TrackBar5.Value
                    Dim colrr As Integer = TrackBar6.Value
                    Dim colgg As Integer = TrackBar7.Value
                    Dim colbb As Integer = TrackBar8.Value


                    Dim SB As New SolidBrush(Color.FromArgb(cola, colr, colg, colb))
                    Dim Sbb As New SolidBrush(Color.FromArgb(colaa, colrr, colgg, colbb))

                    ' Columns 1, 3, 5 and 7 take the TrackBar1–4 colour and columns 2, 4 and 6 the
                    ' TrackBar5–8 colour; columns 0 and 8 are never filled. Each fill is drawn
                    ' after the text, so its alpha decides how much shows through.
                    If j = 1 Or j = 3 Or j = 5 Or j = 7 Then
                        e.Graphics.FillRectangle(SB, moji, rowY - DataGridView1.Rows(z).Height - 5, DataGridView1.Columns(j).Width, DataGridView1.Rows(z).Height)
                    End If
                    If j = 2 Or j = 4 Or j = 6 Then
                        e.Graphics.FillRectangle(Sbb, moji, rowY - DataGridView1.Rows(z).Height - 5, DataGridView1.Columns(j).Width, DataGridView1.Rows(z).Height)
                    End If
                    ' Both brushes are created and disposed within each cell's iteration.
                    SB.Dispose()
                    Sbb.Dispose()

                    moji = moji + DataGridView1.Columns(j).Width

                    ' Column right edges are recorded only from grid row 0, and only if that row
                    ' passes the date filter.
                    If z = 0 Then
                        retsuIchi(j) = moji
                    End If

                Next

                Dim memo2 As String

                If DataGridView1.Rows(z).Cells(9).Value Is Nothing Then
                    memo2 = ""

                Else
                    memo2 = DataGridView1.Rows(z).Cells(9).Value.ToString
                End If

                g.DrawString(memo2, fnt2, Brushes.Black, moji, rowY)
                ' Left border of the memo column, matching the other cells.
                g.DrawLine(pn, moji, rowY - 5, moji, rowY - DataGridView1.Rows(z).Height - 5)
                moji = moji + DataGridView1.Columns(9).Width

                ' Bottom rule of the row, 5 above rowY, from the table's right edge back to the
                ' left margin.
                g.DrawLine(pn, moji, rowY - 5, hidarimoji, rowY - 5)

                rowY = rowY + DataGridView1.Rows(z).Height

            End If

        Next

        ' Draws the top and right borders from the last row's edges; with fewer than two grid
        ' rows, Rows(1) throws and the Catch leaves both lines undrawn.
        Try
            Dim topY As Integer
            topY = 150 - DataGridView1.Rows(1).Height - 5

            g.DrawLine(pn, moji, topY, hidarimoji, topY)
            ' With equal row heights, the right border ends on the rule under the last printed
            ' row.
            g.DrawLine(pn, moji, topY, moji, rowY - DataGridView1.Rows(1).Height - 5)
        Catch ex As Exception
        End Try


        ' The footer uses fixed page coordinates that ignore the margins and the row count.
        g.DrawString("powered by sample-health.example", fnt4, Brushes.Black, 310, 1120)

        ' Everything fits on one page: rows that run past the bottom are not continued.
        e.HasMorePages = False
        ' pn and fnt2 are created per call and released here.
        pn.Dispose()
        fnt2.Dispose()

    End Sub

    ''' <summary>
    ''' Merely moving the pointer over the picture opens the address through the shell; each call
    ''' starts a new process.
    ''' </summary>
    Private Sub PictureBox3_MouseEnter(sender As Object, e As System.EventArgs) Handles PictureBox3.MouseEnter

        Dim ps As New Process()
        ps.StartInfo.FileName = "http://www.sample-health.example"
        ps.Start()

    End Sub

    ''' <summary>
    ''' Same action as on mouse entry.
    ''' </summary>
    Private Sub PictureBox3_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox3.Click

        Dim ps As New Process()
        ps.StartInfo.FileName = "http://www.sample-health.example"
        ps.Start()
    End Sub

    ''' <summary>
    ''' All eight scroll handlers share this body. They rebuild both swatches from the alpha, red,
    ''' green and blue values and copy every value into Label35–Label42, so any slider refreshes the
    ''' whole panel.
    ''' </summary>
    Private Sub TrackBar1_Scroll(sender As System.Object, e As System.EventArgs) Handles TrackBar1.Scroll
        PictureBox4.BackColor = Color.FromArgb(TrackBar1.Value, TrackBar2.Value, TrackBar3.Value, TrackBar4.Value)
        PictureBox5.BackColor = Color.FromArgb(TrackBar5.Value, TrackBar6.Value, TrackBar7.Value, TrackBar8.Value)

        ' Button13 saves these labels, so they must be refreshed here for the saved values to
        ' match the sliders.
        Label35.Text = TrackBar1.Value
        Label36.Text = TrackBar2.Value
        Label37.Text = TrackBar3.Value
        Label38.Text = TrackBar4.Value
        Label39.Text = TrackBar5.Value
        Label40.Text = TrackBar6.Value
        Label41.Text = TrackBar7.Value
        Label42.Text = TrackBar8.Value

    End Sub

    Private Sub TrackBar2_Scroll(sender As System.Object, e As System.EventArgs) Handles TrackBar2.Scroll
        PictureBox4.BackColor = Color.FromArgb(TrackBar1.Value, TrackBar2.Value, TrackBar3.Value, TrackBar4.Value)
        PictureBox5.BackColor = Color.FromArgb(TrackBar5.Value, TrackBar6.Value, TrackBar7.Value, TrackBar8.Value)

        Label35.Text = TrackBar1.Value
        Label36.Text = TrackBar2.Value
        Label37.Text = TrackBar3.Value
        Label38.Text = TrackBar4.Value
        Label39.Text = TrackBar5.Value
        Label40.Text = TrackBar6.Value
        Label41.Text = TrackBar7.Value
        Label42.Text = TrackBar8.Value

    End Sub

    Private Sub TrackBar3_Scroll(sender As System.Object, e As System.EventArgs) Handles TrackBar3.Scroll
        PictureBox4.BackColor = Color.FromArgb(TrackBar1.Value, TrackBar2.Value, TrackBar3.Value, TrackBar4.Value)
        PictureBox5.BackColor = Color.FromArgb(TrackBar5.Value, TrackBar6.Value, TrackBar7.Value, TrackBar8.Value)

        Label35.Text = TrackBar1.Value
        Label36.Text = TrackBar2.Value
        Label37.Text = TrackBar3.Value
        Label38.Text = TrackBar4.Value
        Label39.Text = TrackBar5.Value
        Label40.Text = TrackBar6.Value
        Label41.Text = TrackBar7.Value
        Label42.Text = TrackBar8.Value

    End Sub

    Private Sub TrackBar4_Scroll(sender As System.Object, e As System.EventArgs) Handles TrackBar4.Scroll
        PictureBox4.BackColor = Color.FromArgb(TrackBar1.Value, TrackBar2.Value, TrackBar3.Value, TrackBar4.Value)
        PictureBox5.BackColor = Color.FromArgb(TrackBar5.Value, TrackBar6.Value, TrackBar7.Value, TrackBar8.Value)

        Label35.Text = TrackBar1.Value
        Label36.Text = TrackBar2.Value
        Label37.Text = TrackBar3.Value
        Label38.Text = TrackBar4.Value
        Label39.Text = TrackBar5.Value
        Label40.Text = TrackBar6.Value
        Label41.Text = TrackBar7.Value
        Label42.Text = TrackBar8.Value

    End Sub

    Private Sub TrackBar5_Scroll(sender As System.Object, e As System.EventArgs) Handles TrackBar5.Scroll
        PictureBox4.BackColor = Color.FromArgb(TrackBar1.Value, TrackBar2.Value, TrackBar3.Value, TrackBar4.Value)
        PictureBox5.BackColor = Color.FromArgb(TrackBar5.Value, TrackBar6.Value, TrackBar7.Value, TrackBar8.Value)

        Label35.Text = TrackBar1.Value
        Label36.Text = TrackBar2.Value
        Label37.Text = TrackBar3.Value
        Label38.Text = TrackBar4.Value
        Label39.Text = TrackBar5.Value
        Label40.Text = TrackBar6.Value
        Label41.Text = TrackBar7.Value
        Label42.Text = TrackBar8.Value

    End Sub

    Private Sub TrackBar6_Scroll(sender As System.Object, e As System.EventArgs) Handles TrackBar6.Scroll
        PictureBox4.BackColor = Color.FromArgb(TrackBar1.Value, TrackBar2.Value, TrackBar3.Value, TrackBar4.Value)
        PictureBox5.BackColor = Color.FromArgb(TrackBar5.Value, TrackBar6.Value, TrackBar7.Value, TrackBar8.Value)

        Label35.Text = TrackBar1.Value
        Label36.Text = TrackBar2.Value
        Label37.Text = TrackBar3.Value
        Label38.Text = TrackBar4.Value
        Label39.Text = TrackBar5.Value
        Label40.Text = TrackBar6.Value
        Label41.Text = TrackBar7.Value
        Label42.Text = TrackBar8.Value

    End Sub

    Private Sub TrackBar7_Scroll(sender As System.Object, e As System.EventArgs) Handles TrackBar7.Scroll
        PictureBox4.BackColor = Color.FromArgb(TrackBar1.Value, TrackBar2.Value, TrackBar3.Value, TrackBar4.Value)
        PictureBox5.BackColor = Color.FromArgb(TrackBar5.Value, TrackBar6.Value, TrackBar7.Value, TrackBar8.Value)

        Label35.Text = TrackBar1.Value
        Label36.Text = TrackBar2.Value
        Label37.Text = TrackBar3.Value
        Label38.Text = TrackBar4.Value
        Label39.Text = TrackBar5.Value
        Label40.Text = TrackBar6.Value
        Label41.Text = TrackBar7.Value
        Label42.Text = TrackBar8.Value

    End Sub

    ''' <summary>
    ''' Same body as TrackBar1_Scroll.
    ''' </summary>
    Private Sub TrackBar8_Scroll(sender As System.Object, e As System.EventArgs) Handles TrackBar8.Scroll
        PictureBox4.BackColor = Color.FromArgb(TrackBar1.Value, TrackBar2.Value, TrackBar3.Value, TrackBar4.Value)
        PictureBox5.BackColor = Color.FromArgb(TrackBar5.Value, TrackBar6.Value, TrackBar7.Value, TrackBar8.Value)

        Label35.Text = TrackBar1.Value
        Label36.Text = TrackBar2.Value
        Label37.Text = TrackBar3.Value
        Label38.Text = TrackBar4.Value
        Label39.Text = TrackBar5.Value
        Label40.Text = TrackBar6.Value
        Label41.Text = TrackBar7.Value
        Label42.Text = TrackBar8.Value

    End Sub

    Private Sub Button13_Click(sender As System.Object, e As System.EventArgs) Handles Button13.Click
        ' Ten comma-separated fields: the eight label values in trackbar order, then TextBox21 and
        ' TextBox26. A comma typed into either text box adds extra fields.
        Dim settingLine As String = Label35.Text & "," & Label36.Text & "," & Label37.Text & "," & Label38.Text & "," & Label39.Text & "," & Label40.Text & "," & Label41.Text & "," & Label42.Text & "," & TextBox21.Text & "," & TextBox26.Text
        ' The relative path resolves against the working directory. Append False overwrites any
        ' earlier contents, and the text is written in Encoding.Default.
        My.Computer.FileSystem.WriteAllText("setting.doc", settingLine, False, System.Text.Encoding.Default)
        MessageBox.Show("更新しました")
    End Sub

End Class
