' Draws blood glucose charts on the form and on a printed page, and handles the buttons that pick
' the data folder, load the database file and print or preview. The screen chart and the printed
' page both read form-level totals and counts per time slot (bmt/bmn through adt/adn) and
' recompute the averages (bma through ada) from them. The printed page also plots the per-day
' values held in bheikin. All positions on the screen and the page come from numeric text boxes.
' The time-slot bars are drawn only when the file named by TextBox1 and TextBox2 exists. Axes,
' grid and scale labels are drawn either way.
Imports System.Data.OleDb
Imports System.Text.Encoding
Imports System.String

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '計測データ表示
    Public Sub formView_Paint3(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles Me.Paint, PictureBox2.Paint
        ' The chart waits until each layout box holds a number, as while one is retyped.
        If Not (IsNumeric(TextBox17.Text) And IsNumeric(TextBox18.Text) And IsNumeric(TextBox19.Text) And IsNumeric(TextBox20.Text)) Then Exit Sub
        'フォントを作成する
        Dim fnt6 As New System.Drawing.Font("MS 明朝", 8)

        ' The handler serves both Me.Paint and PictureBox2.Paint, so it draws with whatever
        ' surface raised the event.
        Dim g As System.Drawing.Graphics = e.Graphics
        Dim Radius_circle As Integer = 20 '円の半径
        ' Half the bar width: 20 / 2 = 10, used to shift each bar so that it ends at its slot's X
        ' position instead of being centred on it.
        Dim r As Integer = Radius_circle / 2
        ' With a 20-pixel pen, a vertical line becomes a solid bar 20 pixels wide. Blue marks the
        ' before-meal and bedtime slots, red the after-meal slots.
        Dim penCircle_blue As New Pen(Color.Blue, Radius_circle)
        Dim penCircle_red As New Pen(Color.Red, Radius_circle)
        Dim penLine As New Pen(Color.Black, 1)
        Dim StringVal$
        Dim Coord_Y_Grid As Integer

        ' The layout comes from text boxes by implicit conversion.
        Dim startpoint As Integer = TextBox17.Text
        ' Screen Y grows downward, so Coord_Y_Start is the top of the plot (value 600) and
        ' Coord_Y_Day_End is the baseline (value 0).
        Dim Coord_Y_Start As Integer = TextBox18.Text
        Dim Coord_X_Day_End As Integer = TextBox19.Text
        Dim Coord_Y_Day_End As Integer = TextBox20.Text

        '計測データ移動平均値取得
        Try
            ' Each average is a total divided by its count. If any division throws, the rest of
            ' the block is skipped. Fields assigned before the failure keep their new values, and
            ' later fields keep whatever they held before.
            bma = (bmt / bmn)
            bla = (blt / bln)
            bda = (bdt / bdn)
            bsa = (bst / bsn)
            ama = (amt / amn)
            ala = (alt / aln)
            ada = (adt / adn)
        Catch ex As Exception

        End Try

        ' The plot width is cut into eighths, and the seven slots sit at 1/8 to 7/8 of it, leaving
        ' an empty eighth at each end. For example, startpoint 50 and end 850 give steps of 100,
        ' so the slots fall at 150, 250 and so on up to 750 on screen.
        Dim bmx As Integer = ((Coord_X_Day_End - startpoint) / 8)                       '朝食前のX軸座標
        ' Maps a value in the range 0 to 600 onto the Y span, inverted so that higher values sit
        ' higher. With top 100, baseline 700 and an average of 150, the result is 600 * 450 / 600
        ' + 100 = 550. Assigning the Double result to Integer rounds it to the nearest whole
        ' number, with ties going to even.
        Dim bm_y_Coordinates As Integer = (Coord_Y_Day_End - Coord_Y_Start) * (600 - bma) / 600 + Coord_Y_Start
        Dim amx As Integer = ((Coord_X_Day_End - startpoint) / 8 * 2)   '朝食後のX軸座標
        Dim am_y_Coordinates As Integer = (Coord_Y_Day_End - Coord_Y_Start) * (600 - ama) / 600 + Coord_Y_Start
        Dim blx As Integer = ((Coord_X_Day_End - startpoint) / 8 * 3)                      '昼食前のX軸座標
        Dim bl_y_Coordinates As Integer = (Coord_Y_Day_End - Coord_Y_Start) * (600 - bla) / 600 + Coord_Y_Start
        Dim alx As Integer = ((Coord_X_Day_End - startpoint) / 8 * 4)     '昼食後のX軸座標
        Dim al_y_Coordinates As Integer = (Coord_Y_Day_End - Coord_Y_Start) * (600 - ala) / 600 + Coord_Y_Start
        Dim bdx As Integer = ((Coord_X_Day_End - startpoint) / 8 * 5)                     '夕食前のX軸座標
        Dim bd_y_coodinates As Integer = (Coord_Y_Day_End - Coord_Y_Start) * (600 - bda) / 600 + Coord_Y_Start
        Dim adx As Integer = ((Coord_X_Day_End - startpoint) / 8 * 6)     '夕食後のX軸座標
        Dim ad_y_coodinates As Integer = (Coord_Y_Day_End - Coord_Y_Start) * (600 - ada) / 600 + Coord_Y_Start
        Dim bsx As Integer = ((Coord_X_Day_End - startpoint) / 8 * 7)                       '眠前のX軸座標
        Dim bs_y_Coordinates As Integer = (Coord_Y_Day_End - Coord_Y_Start) * (600 - bsa) / 600 + Coord_Y_Start
        ' Shows the computed pixel Y of the first slot's bar top in TextBox28.
        TextBox28.Text = bm_y_Coordinates

        ' This is the same folder-plus-file path that Button8 loads. Its existence decides whether
        ' any bars are drawn.
        Dim fnm As String = TextBox1.Text & "\" & TextBox2.Text
        If My.Computer.FileSystem.FileExists(fnm) = True Then

            '計測データ縦線必要データ計算

            '朝食前
            g.DrawLine(penCircle_blue, bmx + startpoint - r, bm_y_Coordinates, bmx + startpoint - r, Coord_Y_Day_End)
            ' The average text ends at the slot's X, so its right edge meets the bar's right edge.
            ' It is placed 20 pixels above the bar top.
            g.DrawString(bma, fnt6, Brushes.Black, bmx + startpoint - e.Graphics.MeasureString(bma, fnt6).Width, bm_y_Coordinates - 20)
            ' The slot name is shifted left by three quarters of its width, so it sits roughly
            ' under the bar, 10 pixels below the baseline.
            g.DrawString("朝食前", fnt6, Brushes.Black, bmx + startpoint - e.Graphics.MeasureString("朝食前", fnt6).Width * 3 / 4, Coord_Y_Day_End + 10)
            ' The count for the slot goes on a second row, 25 pixels below the baseline, shifted
            ' left by one and a half times its own width.
            g.DrawString(bmn, fnt6, Brushes.Black, bmx + startpoint - e.Graphics.MeasureString(bmn, fnt6).Width * 1.5, Coord_Y_Day_End + 25)

            '朝食後
            g.DrawLine(penCircle_red, amx + startpoint - r, am_y_Coordinates, amx + startpoint - r, Coord_Y_Day_End)
            g.DrawString(ama, fnt6, Brushes.Black, amx + startpoint - e.Graphics.MeasureString(ama, fnt6).Width, am_y_Coordinates - 20)
            g.DrawString("朝食後", fnt6, Brushes.Black, amx + startpoint - e.Graphics.MeasureString("朝食後", fnt6).Width * 3 / 4, Coord_Y_Day_End + 10)
            g.DrawString(amn, fnt6, Brushes.Black, amx + startpoint - e.Graphics.MeasureString(amn, fnt6).Width * 1.5, Coord_Y_Day_End + 25)

            '昼食前
            g.DrawLine(penCircle_blue, (blx + startpoint) - r, (bl_y_Coordinates), (blx + startpoint) - r, Coord_Y_Day_End)
            g.DrawString(bla, fnt6, Brushes.Black, blx + startpoint - e.Graphics.MeasureString(bla, fnt6).Width, bl_y_Coordinates - 20)
            g.DrawString("昼食前", fnt6, Brushes.Black, ((blx + startpoint) - e.Graphics.MeasureString("昼食前", fnt6).Width * 3 / 4), Coord_Y_Day_End + 10)
            g.DrawString(bln, fnt6, Brushes.Black, blx + startpoint - e.Graphics.MeasureString(bln, fnt6).Width * 1.5, Coord_Y_Day_End + 25)

            '昼食後
            g.DrawLine(penCircle_red, (alx + startpoint) - r, (al_y_Coordinates), (alx + startpoint) - r, Coord_Y_Day_End)
            g.DrawString(ala, fnt6, Brushes.Black, alx + startpoint - e.Graphics.MeasureString(ala, fnt6).Width, al_y_Coordinates - 20)
            g.DrawString("昼食後", fnt6, Brushes.Black, (alx + startpoint) - e.Graphics.MeasureString("昼食後", fnt6).Width * 3 / 4, Coord_Y_Day_End + 10)
            g.DrawString(aln, fnt6, Brushes.Black, alx + startpoint - e.Graphics.MeasureString(aln, fnt6).Width * 1.5, Coord_Y_Day_End + 25)

            '夕食前
            g.DrawLine(penCircle_blue, (bdx + startpoint) - r, (bd_y_coodinates), (bdx + startpoint) - r, Coord_Y_Day_End)
            g.DrawString(bda, fnt6, Brushes.Black, bdx + startpoint - e.Graphics.MeasureString(bda, fnt6).Width, bd_y_coodinates - 20)
            g.DrawString("夕食前", fnt6, Brushes.Black, ((bdx + startpoint) - e.Graphics.MeasureString("夕食前", fnt6).Width * 3 / 4), Coord_Y_Day_End + 10)
            g.DrawString(bdn, fnt6, Brushes.Black, bdx + startpoint - e.Graphics.MeasureString(bdn, fnt6).Width * 1.5, Coord_Y_Day_End + 25)

            '夕食後
            g.DrawLine(penCircle_red, (adx + startpoint) - r, (ad_y_coodinates), (adx + startpoint) - r, Coord_Y_Day_End)
            g.DrawString(ada, fnt6, Brushes.Black, adx + startpoint - e.Graphics.MeasureString(ada, fnt6).Width, ad_y_coodinates - 20)
            g.DrawString("夕食後", fnt6, Brushes.Black, (adx + startpoint) - e.Graphics.MeasureString("夕食後", fnt6).Width * 3 / 4, Coord_Y_Day_End + 10)
            g.DrawString(adn, fnt6, Brushes.Black, adx + startpoint - e.Graphics.MeasureString(adn, fnt6).Width * 1.5, Coord_Y_Day_End + 25)

            '就寝前   
            g.DrawLine(penCircle_blue, bsx + startpoint - r, bs_y_Coordinates, bsx + startpoint - r, Coord_Y_Day_End)
            g.DrawString(bsa, fnt6, Brushes.Black, bsx + startpoint - e.Graphics.MeasureString(bsa, fnt6).Width, bs_y_Coordinates - 20)
            g.DrawString("就寝前", fnt6, Brushes.Black, bsx + startpoint - e.Graphics.MeasureString("就寝前", fnt6).Width * 3 / 4, Coord_Y_Day_End + 10)
            g.DrawString(bsn, fnt6, Brushes.Black, bsx + startpoint - e.Graphics.MeasureString(bsn, fnt6).Width * 1.5, Coord_Y_Day_End + 25)

        End If

        ' The Y axis and the baseline are drawn after the bars, so they stay visible over the bar
        ' ends.
        g.DrawLine(penLine, startpoint, Coord_Y_Start, startpoint, Coord_Y_Day_End)
        g.DrawLine(penLine, startpoint, Coord_Y_Day_End, Coord_X_Day_End, Coord_Y_Day_End)

        ' Scale labels run from 0 to 600 in steps of 50, giving 13 labels. Each is right-aligned 5
        ' pixels left of the axis and raised 6 pixels to centre it on its grid line, using the
        ' same mapping as the bars.
        For i As Integer = 0 To 600 Step 50
            StringVal = i.ToString()
            g.DrawString(StringVal$, fnt6, Brushes.Black, startpoint - 5 - e.Graphics.MeasureString(StringVal$, fnt6).Width, (Coord_Y_Day_End - Coord_Y_Start) * (600 - i) / 600 + Coord_Y_Start - 6)

        Next

        ' The caption for the count row sits in the label column, on the same row as the counts.
        g.DrawString("計測回数", fnt6, Brushes.Black, startpoint - 5 - e.Graphics.MeasureString("計測回数", fnt6).Width, Coord_Y_Day_End + 25)


        For i = 0 To 600 Step 50

            StringVal = i.ToString()
            ' The dotted style is set on the form-level pen pngray on every pass. The grid is
            ' drawn after the bars, so the dotted lines cross over them.
            pngray.DashStyle = Drawing2D.DashStyle.Dot
            ' The Y for each grid line comes from the same 0 to 600 mapping, so grid lines match
            ' the scale labels exactly.
            Coord_Y_Grid = (Coord_Y_Day_End - Coord_Y_Start) * (600 - i) / 600 + Coord_Y_Start
            g.DrawLine(pngray, startpoint, Coord_Y_Grid, Coord_X_Day_End, Coord_Y_Grid)
            g.DrawString(StringVal$, fnt6, Brushes.Black, startpoint - 5 - e.Graphics.MeasureString(StringVal$, fnt6).Width, (Coord_Y_Day_End - Coord_Y_Start) * (600 - i) / 600 + Coord_Y_Start - 6)
        Next
        ' The font and pens created in this call are released once drawing ends, because a new set
        ' is made on every paint.
        fnt6.Dispose()
        penCircle_blue.Dispose()
        penCircle_red.Dispose()
        penLine.Dispose()

    End Sub

    Private Sub TabPage6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage6.Click

    End Sub

    ''' <summary>
    ''' Lets the user pick a folder and stores it in TextBox1, which forms the first half of the
    ''' database path.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        'フォルダ選択ダイアログの表示
        FolderBrowserDialog1.Description = "サーバーのMY POCKET用フォルダを選択してください"
        Dim btn As DialogResult = FolderBrowserDialog1.ShowDialog()

        '「OK」ボタン以外が押された時の処理
        If btn <> DialogResult.OK Then
            ' On Cancel or when the dialog is closed, TextBox1 keeps its previous folder.
            Exit Sub
        End If

        TextBox1.Text = FolderBrowserDialog1.SelectedPath

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        Dim mdbname As String
        ' The path is built by joining the folder and the file name with a backslash. No check is
        ' made that either part is empty.
        mdbname = TextBox1.Text & "\" & TextBox2.Text
        ' MDB_READ is called before MDB_SHOW, with the same path.
        MDB_READ(mdbname)
        MDB_SHOW(mdbname)
        ' Refresh raises PictureBox1's Paint so the chart is redrawn after the read.
        PictureBox1.Refresh()

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        ' The dialog is bound to PrintDocument1, so choosing OK prints through
        ' PrintDocument1_PrintPage.
        PrintDialog1.Document = PrintDocument1
        PrintDocument1.DefaultPageSettings.Landscape = False
        PrintDialog1.PrintToFile = False
        ' StandardPrintController sends the job without the default printing progress dialog.
        PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            PrintDocument1.Print()

        End If

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' This Static value is kept across calls but is not read in this handler.
        Static counter As Integer = 2
        ' The page waits until each of its boxes holds a number.
        If Not (IsNumeric(TextBox15.Text) And IsNumeric(TextBox21.Text) And IsNumeric(TextBox22.Text) And IsNumeric(TextBox23.Text) And IsNumeric(TextBox24.Text) And IsNumeric(TextBox25.Text) And
                IsNumeric(TextBox26.Text) And IsNumeric(TextBox27.Text) And IsNumeric(TextBox29.Text) And IsNumeric(TextBox30.Text) And IsNumeric(TextBox31.Text)) Then Exit Sub
        ' If any layout box is not numeric, the handler exits before drawing anything.
        ' HasMorePages then stays at its default of False, so the job ends with a blank page.
        Dim penAxis As New Pen(Color.Black)
        Dim penGray As New Pen(Color.Gray)
        penGray.DashStyle = Drawing2D.DashStyle.Dot

        ' Line thickness for both trend series comes from TextBox26.
        Dim Penwidth As Integer = TextBox26.Text     '線の太さ
        ' The width comes from TextBox26 through implicit conversion and is used for both trend
        ' line pens.
        Dim Penred As New Pen(Color.Red, Penwidth)
        Dim Penblue As New Pen(Color.Blue, Penwidth)

        'フォントを作成する
        Dim fnt5 As New System.Drawing.Font("MS 明朝", 8)

        Dim g As System.Drawing.Graphics = e.Graphics

        '食前食後判定描画
        g.DrawString("■", fnt5, Brushes.Blue, 550, 170)
        ' This is the legend. A blue square marks before-meal readings and a red square marks
        ' after-meal readings, matching the two trend series drawn below.
        g.DrawString("食前血糖", fnt5, Brushes.Black, 590 - 20, 170)
        g.DrawString("■", fnt5, Brushes.Red, 550, 185)
        g.DrawString("食後血糖", fnt5, Brushes.Black, 590 - 20, 185)

        Dim StringVal$
        Dim StringVal2$
        Dim Coord_Y_Axis_End As Integer
        Dim bd_y_Coordinates As Integer

        '移動平均用変数
        Dim pointx1 As Integer = 0
        Dim pointy1 As Integer = 0
        Dim pointx2 As Integer = 0
        Dim pointy2 As Integer = 0

        '日　グラフ

        Dim StringDay As String
        Dim Coord_X_during As Integer '移動平均線用X軸座標
        Dim Coord_Y_During As Integer '移動平均線用Y軸座標
        ' The day chart's left edge (TextBox31) is where the value axis is drawn. TextBox29 is its
        ' right edge. TextBox30 is its top and TextBox27 its baseline.
        Dim Coord_X_Day_Axis_End As Integer = TextBox31.Text
        Dim Coord_Y_Day_Axis_End As Integer = TextBox30.Text
        Dim Coord_X_Day_Axis_Zero As Integer = TextBox29.Text
        Dim Coord_Y_Axis_Zero As Integer = TextBox27.Text '0点割り合わせ（座標Y軸左上点）高

        Dim changday As Integer
        ' The number of day intervals on the X axis. The loops below draw one more point than
        ' this, from A = 0 to A = Day_Split_Number.
        Dim Day_Split_Number As Integer = TextBox15.Text  '日のグラフ分割数　
        ' Columns start at the picked date and step back one day each.
        Dim gdate As DateTime = DateTimePicker1.Value

        '時間帯別平均描画用
        Dim r2 As Integer = TextBox21.Text

        ' The title spans from saishoday to the picked date, using the form-level font fnt4.
        g.DrawString("食前血糖/食後血糖推移グラフ (" & saishoday.ToShortDateString & "～" & DateTimePicker1.Value.ToShortDateString & ")", fnt4, Brushes.Black, Coord_X_Day_Axis_End + 140, Coord_Y_Day_Axis_End - 30)

        For A As Integer = 0 To Day_Split_Number

            ' This keeps the text from the ninth character onward. In a yyyy/MM/dd short date that
            ' is the day number.
            StringDay = gdate.ToShortDateString.Remove(0, 8)
            changday = Integer.Parse(StringDay)

            ' For days 1 to 9 the zero is removed, so "05" becomes "5". Those are the only cases
            ' where a zero appears.
            If Int32.Parse(StringDay) < 10 Then
                StringDay = StringDay.Replace("0", "")
            End If

            ' Each column is one day earlier than the one before.
            gdate = gdate.AddDays(-1)

            ' A = 0 lands on the right edge, and A = Day_Split_Number lands on the left axis. With
            ' a left edge of 100, a right edge of 700, 30 intervals and A = 10, X = 600 * 20 / 30
            ' + 100 = 500. A dotted vertical line and the day label are drawn at every column.
            Coord_X_during = ((Coord_X_Day_Axis_Zero - Coord_X_Day_Axis_End) * (Day_Split_Number - A) / Day_Split_Number) + Coord_X_Day_Axis_End

            g.DrawString(StringDay, fnt5, Brushes.Black, Coord_X_during - (e.Graphics.MeasureString(StringDay, fnt5).Width / 2), Coord_Y_Axis_Zero + 10)
            g.DrawLine(penGray, Coord_X_during, Coord_Y_Day_Axis_End, Coord_X_during, Coord_Y_Axis_Zero)

            '移動平均グラフ描画
            If bheikin(A, 8) > 0 Then

                ' The blue series uses column 8 of bheikin for day A. Days with a value of 0 or
                ' less are skipped, so the line joins straight across them to the last plotted
                ' day.
                Coord_X_during = ((Coord_X_Day_Axis_Zero - Coord_X_Day_Axis_End) * (Day_Split_Number - A) / Day_Split_Number) + Coord_X_Day_Axis_End
                ' This uses the same 0 to 600 inverted mapping as the scale, over the day chart's
                ' height.
                Coord_Y_During = (Coord_Y_Axis_Zero - Coord_Y_Day_Axis_End) * (600 - bheikin(A, 8)) / 600 + Coord_Y_Day_Axis_End
                ' The dot's radius comes from TextBox21, so each dot is 2 * r2 pixels across.
                e.Graphics.FillEllipse(Brushes.Blue, Coord_X_during - r2, Coord_Y_During - r2, r2 * 2, r2 * 2)

                ' The previous point starts at (0, 0), and the zero product marks that no earlier
                ' point exists yet. This prevents a line being drawn to the page corner.
                If pointx1 * pointy1 > 0 Then
                    g.DrawLine(Penblue, Coord_X_during, Coord_Y_During, pointx1, pointy1)

                End If
                ' Remembers this point so the next plotted day can connect back to it.
                pointx1 = Coord_X_during
                pointy1 = Coord_Y_During

            End If
        Next

        For A As Integer = 0 To Day_Split_Number

            ' The red series repeats the same steps using column 9 and its own previous-point
            ' pair, so the two lines never join each other.
            If bheikin(A, 9) > 0 Then

                Coord_X_during = ((Coord_X_Day_Axis_Zero - Coord_X_Day_Axis_End) * (Day_Split_Number - A) / Day_Split_Number) + Coord_X_Day_Axis_End

                Coord_Y_During = (Coord_Y_Axis_Zero - Coord_Y_Day_Axis_End) * (600 - bheikin(A, 9)) / 600 + Coord_Y_Day_Axis_End

                e.Graphics.FillEllipse(Brushes.Red, Coord_X_during - r2, Coord_Y_During - r2, r2 * 2, r2 * 2)

                If pointx2 * pointy2 > 0 Then
                    g.DrawLine(Penred, Coord_X_during, Coord_Y_During, pointx2, pointy2)
                End If

                pointx2 = Coord_X_during
                pointy2 = Coord_Y_During

            End If
        Next

        '時間　グラフ
        Dim Axis_X_Time As Integer = 20 '時間グラフ縦軸

        Dim penBlack As New Pen(Color.Black)
        Dim pen_red As New Pen(Color.Red, 2)
        Dim pen_while As New Pen(Color.Orange, 2)
        Dim pen_blue As New Pen(Color.SkyBlue, 2)
        Dim pen_dot As New Pen(Color.Gray)
        pen_dot.DashStyle = Drawing2D.DashStyle.DashDot
        Dim pen_blue_color As New Pen(Color.Blue)

        ' This variable is later reused to hold the Y of each grid line on the time-slot chart.
        Coord_Y_Axis_End = -10

        '外部軸
        For i As Integer = 0 To 600 Step 50
            ' The day chart's scale labels, 0 to 600 in steps of 50, are placed left of its value
            ' axis.
            StringVal = i.ToString()
            g.DrawString(StringVal$, fnt5, Brushes.Black, Coord_X_Day_Axis_End - 5 - e.Graphics.MeasureString(StringVal$, fnt5).Width, (Coord_Y_Axis_Zero - Coord_Y_Day_Axis_End) * (600 - i) / 600 + Coord_Y_Day_Axis_End - 6)

        Next

        '時間　外部軸ライン
        g.DrawLine(penAxis, Coord_X_Day_Axis_End, Coord_Y_Day_Axis_End, Coord_X_Day_Axis_End, Coord_Y_Axis_Zero)
        '縦軸ライン
        g.DrawLine(penAxis, Coord_X_Day_Axis_End, Coord_Y_Axis_Zero, Coord_X_Day_Axis_Zero, Coord_Y_Axis_Zero)

        For i As Integer = 0 To 600 Step 50

            StringVal = i.ToString()
            pen_dot.DashStyle = Drawing2D.DashStyle.Dot
            ' Grid lines across the day chart use the same Y mapping as the plotted dots, so each
            ' dot lines up with its scale value.
            bd_y_Coordinates = (Coord_Y_Axis_Zero - Coord_Y_Day_Axis_End) * (600 - i) / 600 + Coord_Y_Day_Axis_End
            g.DrawLine(pen_dot, Coord_X_Day_Axis_End, bd_y_Coordinates, Coord_X_Day_Axis_Zero, bd_y_Coordinates)
            g.DrawString(StringVal$, fnt5, Brushes.Black, Coord_X_Day_Axis_End - 5 - e.Graphics.MeasureString(StringVal$, fnt5).Width, (Coord_Y_Axis_Zero - Coord_Y_Day_Axis_End) * (600 - i) / 600 + Coord_Y_Day_Axis_End - 6)

        Next

        '時間平均
        Dim circle_time As Integer = 20
        ' As on screen, the 20-pixel pens draw solid bars, and the 10-pixel offset makes each bar
        ' end at its slot's X.
        Dim pen_time As Integer = circle_time / 2
        Dim penCircle20blue As New Pen(Color.Blue, circle_time)
        Dim penCircle20red As New Pen(Color.Red, circle_time)

        '日 縦軸
        Dim penLineTime As New Pen(Color.Black, 1)
        ' The time-slot chart takes its own box from TextBox25 (left), TextBox24 (top), TextBox23
        ' (right) and TextBox22 (baseline), separate from the day chart's box.
        Dim Coord_X_Start As Integer = TextBox25.Text
        Dim Coord_Y_Start As Integer = TextBox24.Text
        Dim Cood_X_End As Integer = TextBox23.Text

        Dim Cood_Y_End As Integer = TextBox22.Text


        ' The title uses the same date range as the day chart.
        g.DrawString("時間帯別平均値グラフ (" & saishoday.ToShortDateString & "～" & DateTimePicker1.Value.ToShortDateString & ")", fnt4, Brushes.Black, Coord_X_Start + 150, Coord_Y_Start - 30)

        ' The averages are recomputed here from the same totals and counts, so the page does not
        ' rely on the screen having been painted first.
        Try
            bma = (bmt / bmn)
            bla = (blt / bln)
            bda = (bdt / bdn)
            bsa = (bst / bsn)
            ama = (amt / amn)
            ala = (alt / aln)
            ada = (adt / adn)
        Catch ex As Exception

        End Try

        ' The slots use the same eighths layout as on screen, measured across the printed chart's
        ' width.
        Dim bmx As Integer = ((Cood_X_End - Coord_X_Start) / 8)                       '朝食前のX軸座標
        Dim bm_Cood_Y_coodinates As Integer = (Cood_Y_End - Coord_Y_Start) * (600 - bma) / 600 + Coord_Y_Start
        Dim amx As Integer = ((Cood_X_End - Coord_X_Start) / 8 * 2)       '朝食後のX軸座標
        Dim am_Cood_Y_coodinates As Integer = (Cood_Y_End - Coord_Y_Start) * (600 - ama) / 600 + Coord_Y_Start
        Dim blx As Integer = ((Cood_X_End - Coord_X_Start) / 8 * 3)     '昼食前のX軸座標
        Dim bl_Cood_Y_coodinates As Integer = (Cood_Y_End - Coord_Y_Start) * (600 - bla) / 600 + Coord_Y_Start
        Dim alx As Integer = ((Cood_X_End - Coord_X_Start) / 8 * 4)     '昼食後のX軸座標
        Dim al_Cood_Y_coodinates As Integer = (Cood_Y_End - Coord_Y_Start) * (600 - ala) / 600 + Coord_Y_Start
        Dim bdx As Integer = ((Cood_X_End - Coord_X_Start) / 8 * 5)                     '夕食前のX軸座標
        Dim bd_Cood_Y_coodinates As Integer = (Cood_Y_End - Coord_Y_Start) * (600 - bda) / 600 + Coord_Y_Start
        Dim adx As Integer = ((Cood_X_End - Coord_X_Start) / 8 * 6)     '夕食後のX軸座標
        Dim ad_Cood_Y_coodinates As Integer = (Cood_Y_End - Coord_Y_Start) * (600 - ada) / 600 + Coord_Y_Start
        Dim bsx As Integer = ((Cood_X_End - Coord_X_Start) / 8 * 7)                       '眠前のX軸座標
        Dim bs_Cood_Y_coodinates As Integer = (Cood_Y_End - Coord_Y_Start) * (600 - bsa) / 600 + Coord_Y_Start
        ' This writes the printed chart's first bar top into TextBox28, replacing what the screen
        ' paint last put there.
        TextBox28.Text = bm_Cood_Y_coodinates

        Dim fnm As String = TextBox1.Text & "\" & TextBox2.Text

        ' The bars, slot names and counts are printed only if the database file at the chosen path
        ' exists.
        If My.Computer.FileSystem.FileExists(fnm) = True Then

            '計測データ縦線必要データ計算

            '朝食前
            g.DrawLine(penCircle20blue, bmx + Coord_X_Start - pen_time, bm_Cood_Y_coodinates, bmx + Coord_X_Start - pen_time, Cood_Y_End)
            g.DrawString(bma, fnt5, Brushes.Black, bmx + Coord_X_Start - e.Graphics.MeasureString(bma, fnt5).Width, bm_Cood_Y_coodinates - 20)
            g.DrawString("朝食前", fnt5, Brushes.Black, bmx + Coord_X_Start - e.Graphics.MeasureString("朝食前", fnt5).Width * 3 / 4, Cood_Y_End + 10)

            '朝食後
            g.DrawLine(penCircle20red, amx + Coord_X_Start - pen_time, am_Cood_Y_coodinates, amx + Coord_X_Start - pen_time, Cood_Y_End)
            g.DrawString(ama, fnt5, Brushes.Black, amx + Coord_X_Start - e.Graphics.MeasureString(ama, fnt5).Width, am_Cood_Y_coodinates - 20)
            g.DrawString("朝食後", fnt5, Brushes.Black, amx + Coord_X_Start - e.Graphics.MeasureString("朝食後", fnt5).Width * 3 / 4, Cood_Y_End + 10)

            '昼食前
            g.DrawLine(penCircle20blue, (blx + Coord_X_Start) - pen_time, (bl_Cood_Y_coodinates), (blx + Coord_X_Start) - pen_time, Cood_Y_End)
            g.DrawString(bla, fnt5, Brushes.Black, blx + Coord_X_Start - e.Graphics.MeasureString(bla, fnt5).Width, bl_Cood_Y_coodinates - 20)
            g.DrawString("昼食前", fnt5, Brushes.Black, ((blx + Coord_X_Start) - e.Graphics.MeasureString("昼食前", fnt5).Width * 3 / 4), Cood_Y_End + 10)

            '昼食後
            g.DrawLine(penCircle20red, (alx + Coord_X_Start) - pen_time, (al_Cood_Y_coodinates), (alx + Coord_X_Start) - pen_time, Cood_Y_End)
            g.DrawString(ala, fnt5, Brushes.Black, alx + Coord_X_Start - e.Graphics.MeasureString(ala, fnt5).Width, al_Cood_Y_coodinates - 20)
            g.DrawString("昼食後", fnt5, Brushes.Black, (alx + Coord_X_Start) - e.Graphics.MeasureString("昼食後", fnt5).Width * 3 / 4, Cood_Y_End + 10)

            '夕食前
            g.DrawLine(penCircle20blue, (bdx + Coord_X_Start) - pen_time, (bd_Cood_Y_coodinates), (bdx + Coord_X_Start) - pen_time, Cood_Y_End)
            g.DrawString(bda, fnt5, Brushes.Black, bdx + Coord_X_Start - e.Graphics.MeasureString(bda, fnt5).Width, bd_Cood_Y_coodinates - 20)
            g.DrawString("夕食前", fnt5, Brushes.Black, ((bdx + Coord_X_Start) - e.Graphics.MeasureString("夕食前", fnt5).Width * 3 / 4), Cood_Y_End + 10)

            '夕食後
            g.DrawLine(penCircle20red, (adx + Coord_X_Start) - pen_time, (ad_Cood_Y_coodinates), (adx + Coord_X_Start) - pen_time, Cood_Y_End)
            g.DrawString(ada, fnt5, Brushes.Black, adx + Coord_X_Start - e.Graphics.MeasureString(ada, fnt5).Width, ad_Cood_Y_coodinates - 20)
            g.DrawString("夕食後", fnt5, Brushes.Black, (adx + Coord_X_Start) - e.Graphics.MeasureString("夕食後", fnt5).Width * 3 / 4, Cood_Y_End + 10)

            '就寝前   
            g.DrawLine(penCircle20blue, bsx + Coord_X_Start - pen_time, bs_Cood_Y_coodinates, bsx + Coord_X_Start - pen_time, Cood_Y_End)
            g.DrawString(bsa, fnt5, Brushes.Black, bsx + Coord_X_Start - e.Graphics.MeasureString(bsa, fnt5).Width, bs_Cood_Y_coodinates - 20)
            g.DrawString("就寝前", fnt5, Brushes.Black, bsx + Coord_X_Start - e.Graphics.MeasureString("就寝前", fnt5).Width * 3 / 4, Cood_Y_End + 10)
            ' Here all seven counts are drawn together after the bars, on the row 25 pixels below
            ' the baseline, using the same offsets as on screen.
            g.DrawString(bmn, fnt5, Brushes.Black, bmx + Coord_X_Start - e.Graphics.MeasureString(bmn, fnt5).Width * 1.5, Cood_Y_End + 25)
            g.DrawString(amn, fnt5, Brushes.Black, amx + Coord_X_Start - e.Graphics.MeasureString(amn, fnt5).Width * 1.5, Cood_Y_End + 25)
            g.DrawString(bln, fnt5, Brushes.Black, blx + Coord_X_Start - e.Graphics.MeasureString(bln, fnt5).Width * 1.5, Cood_Y_End + 25)
            g.DrawString(aln, fnt5, Brushes.Black, alx + Coord_X_Start - e.Graphics.MeasureString(aln, fnt5).Width * 1.5, Cood_Y_End + 25)
            g.DrawString(bdn, fnt5, Brushes.Black, bdx + Coord_X_Start - e.Graphics.MeasureString(bdn, fnt5).Width * 1.5, Cood_Y_End + 25)
            g.DrawString(adn, fnt5, Brushes.Black, adx + Coord_X_Start - e.Graphics.MeasureString(adn, fnt5).Width * 1.5, Cood_Y_End + 25)
            g.DrawString(bsn, fnt5, Brushes.Black, bsx + Coord_X_Start - e.Graphics.MeasureString(bsn, fnt5).Width * 1.5, Cood_Y_End + 25)

        End If

        '縦軸

        g.DrawLine(penLineTime, Coord_X_Start, Coord_Y_Start, Coord_X_Start, Cood_Y_End)
        ' The axes are drawn after the bars, as on screen, so they stay visible over the bar ends.
        g.DrawLine(penLineTime, Coord_X_Start, Cood_Y_End, Cood_X_End, Cood_Y_End)

        For i As Integer = 0 To 600 Step 50
            StringVal2$ = i.ToString()
            g.DrawString(StringVal2$, fnt5, Brushes.Black, Coord_X_Start - 5 - e.Graphics.MeasureString(StringVal2$, fnt5).Width, (Cood_Y_End - Coord_Y_Start) * (600 - i) / 600 + Coord_Y_Start - 6)

        Next

        For i = 0 To 600 Step 50

            StringVal = i.ToString()
            pen_dot.DashStyle = Drawing2D.DashStyle.Dot
            ' Each grid line's Y is computed from this chart's own top and baseline, not from the
            ' day chart's.
            Coord_Y_Axis_End = (Cood_Y_End - Coord_Y_Start) * (600 - i) / 600 + Coord_Y_Start
            g.DrawLine(pen_dot, Coord_X_Start, Coord_Y_Axis_End, Cood_X_End, Coord_Y_Axis_End)
            g.DrawString(StringVal$, fnt5, Brushes.Black, Coord_X_Start - 5 - e.Graphics.MeasureString(StringVal$, fnt5).Width, (Cood_Y_End - Coord_Y_Start) * (600 - i) / 600 + Coord_Y_Start - 6)

        Next

        g.DrawString("計測回数", fnt5, Brushes.Black, Coord_X_Start - 5 - e.Graphics.MeasureString("計測回数", fnt5).Width, Cood_Y_End + 25)

        ' A fixed footer is drawn at a set page position, independent of the layout boxes.
        g.DrawString("powered by health-records.example", fnt4, Brushes.Black, 310, 1120)
        ' Everything fits on one page, so printing stops after this call.
        e.HasMorePages = False

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' The preview renders through the same PrintPage handler as Button9, showing exactly what
        ' would be printed.
        PrintPreviewDialog1.Document = PrintDocument1
        PrintDocument1.DefaultPageSettings.Landscape = False
        PrintDialog1.PrintToFile = False
        PrintPreviewDialog1.WindowState = FormWindowState.Maximized
        ' A zoom of 1 shows the page at 100 percent in a maximised window.
        PrintPreviewDialog1.PrintPreviewControl.Zoom = 1
        PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' This repeats Button9's setup for PrintDocument2, a separate printable document.
        PrintDialog2.Document = PrintDocument2
        PrintDocument2.DefaultPageSettings.Landscape = False
        PrintDialog2.PrintToFile = False
        PrintDocument2.PrintController = New System.Drawing.Printing.StandardPrintController
        If PrintDialog2.ShowDialog = DialogResult.OK Then
            PrintDocument2.Print()

        End If
    End Sub
End Class
