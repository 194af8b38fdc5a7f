<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TrackBar2 = New System.Windows.Forms.TrackBar()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TrackBar3 = New System.Windows.Forms.TrackBar()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TrackBar4 = New System.Windows.Forms.TrackBar()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.TrackBar5 = New System.Windows.Forms.TrackBar()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TrackBar6 = New System.Windows.Forms.TrackBar()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TrackBar7 = New System.Windows.Forms.TrackBar()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TrackBar8 = New System.Windows.Forms.TrackBar()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.ListBox4 = New System.Windows.Forms.ListBox()
        Me.ListBox5 = New System.Windows.Forms.ListBox()
        Me.ListBox6 = New System.Windows.Forms.ListBox()
        Me.ListBox7 = New System.Windows.Forms.ListBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog2 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog2 = New System.Windows.Forms.PrintPreviewDialog()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.MonthCalendar1)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.TextBox6)
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.TextBox7)
        Me.TabPage1.Controls.Add(Me.Label22)
        Me.TabPage1.Controls.Add(Me.TextBox8)
        Me.TabPage1.Controls.Add(Me.Label30)
        Me.TabPage1.Controls.Add(Me.TextBox9)
        Me.TabPage1.Controls.Add(Me.Label33)
        Me.TabPage1.Controls.Add(Me.TextBox10)
        Me.TabPage1.Controls.Add(Me.Label43)
        Me.TabPage1.Controls.Add(Me.TextBox11)
        Me.TabPage1.Controls.Add(Me.Label44)
        Me.TabPage1.Controls.Add(Me.TextBox12)
        Me.TabPage1.Controls.Add(Me.Label45)
        Me.TabPage1.Controls.Add(Me.TextBox13)
        Me.TabPage1.Controls.Add(Me.Label46)
        Me.TabPage1.Controls.Add(Me.TextBox14)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.TextBox4)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.Label50)
        Me.TabPage1.Controls.Add(Me.TextBox5)
        Me.TabPage1.Controls.Add(Me.Button5)
        Me.TabPage1.Controls.Add(Me.Button6)
        Me.TabPage1.Controls.Add(Me.Button12)
        Me.TabPage1.Controls.Add(Me.Button11)
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Controls.Add(Me.Label51)
        Me.TabPage1.Controls.Add(Me.PictureBox3)
        Me.TabPage1.Controls.Add(Me.PictureBox6)
        Me.TabPage1.Controls.Add(Me.PictureBox7)
        Me.TabPage1.Text = "記録"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.DateTimePicker1)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.TextBox15)
        Me.TabPage2.Controls.Add(Me.Button8)
        Me.TabPage2.Controls.Add(Me.Button9)
        Me.TabPage2.Controls.Add(Me.Button10)
        Me.TabPage2.Controls.Add(Me.PictureBox1)
        Me.TabPage2.Text = "推移グラフ"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.PictureBox2)
        Me.TabPage3.Text = "時間帯別グラフ"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label3)
        Me.TabPage4.Controls.Add(Me.Label4)
        Me.TabPage4.Controls.Add(Me.TrackBar1)
        Me.TabPage4.Controls.Add(Me.Label35)
        Me.TabPage4.Controls.Add(Me.TrackBar2)
        Me.TabPage4.Controls.Add(Me.Label36)
        Me.TabPage4.Controls.Add(Me.TrackBar3)
        Me.TabPage4.Controls.Add(Me.Label37)
        Me.TabPage4.Controls.Add(Me.TrackBar4)
        Me.TabPage4.Controls.Add(Me.Label38)
        Me.TabPage4.Controls.Add(Me.PictureBox4)
        Me.TabPage4.Controls.Add(Me.TrackBar5)
        Me.TabPage4.Controls.Add(Me.Label39)
        Me.TabPage4.Controls.Add(Me.TrackBar6)
        Me.TabPage4.Controls.Add(Me.Label40)
        Me.TabPage4.Controls.Add(Me.TrackBar7)
        Me.TabPage4.Controls.Add(Me.Label41)
        Me.TabPage4.Controls.Add(Me.TrackBar8)
        Me.TabPage4.Controls.Add(Me.Label42)
        Me.TabPage4.Controls.Add(Me.PictureBox5)
        Me.TabPage4.Controls.Add(Me.Label7)
        Me.TabPage4.Controls.Add(Me.TextBox21)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.TextBox26)
        Me.TabPage4.Controls.Add(Me.Button13)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Controls.Add(Me.TextBox17)
        Me.TabPage4.Controls.Add(Me.TextBox18)
        Me.TabPage4.Controls.Add(Me.TextBox19)
        Me.TabPage4.Controls.Add(Me.TextBox20)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.TextBox31)
        Me.TabPage4.Controls.Add(Me.TextBox30)
        Me.TabPage4.Controls.Add(Me.TextBox29)
        Me.TabPage4.Controls.Add(Me.TextBox27)
        Me.TabPage4.Controls.Add(Me.Label11)
        Me.TabPage4.Controls.Add(Me.TextBox25)
        Me.TabPage4.Controls.Add(Me.TextBox24)
        Me.TabPage4.Controls.Add(Me.TextBox23)
        Me.TabPage4.Controls.Add(Me.TextBox22)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.TextBox28)
        Me.TabPage4.Text = "設定"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Label13)
        Me.TabPage6.Controls.Add(Me.TextBox1)
        Me.TabPage6.Controls.Add(Me.Button7)
        Me.TabPage6.Controls.Add(Me.Label15)
        Me.TabPage6.Controls.Add(Me.TextBox2)
        Me.TabPage6.Controls.Add(Me.Button1)
        Me.TabPage6.Text = "データベース"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.ListBox1)
        Me.TabPage5.Controls.Add(Me.ListBox2)
        Me.TabPage5.Controls.Add(Me.ListBox3)
        Me.TabPage5.Controls.Add(Me.ListBox4)
        Me.TabPage5.Controls.Add(Me.ListBox5)
        Me.TabPage5.Controls.Add(Me.ListBox6)
        Me.TabPage5.Controls.Add(Me.ListBox7)
        Me.TabPage5.Text = "確認用"
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Location = New System.Drawing.Point(10, 10)
        Me.MonthCalendar1.Font = New System.Drawing.Font("DejaVu Sans", 11.0!)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(260, 13)
        Me.Label5.AutoSize = True
        Me.Label5.Text = "日付"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(330, 10)
        Me.TextBox6.Size = New System.Drawing.Size(200, 20)
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(540, 10)
        Me.TextBox3.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(260, 53)
        Me.Label6.AutoSize = True
        Me.Label6.Text = "朝食前"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(330, 50)
        Me.TextBox7.Size = New System.Drawing.Size(60, 20)
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(260, 83)
        Me.Label22.AutoSize = True
        Me.Label22.Text = "昼食前"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(330, 80)
        Me.TextBox8.Size = New System.Drawing.Size(60, 20)
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(260, 113)
        Me.Label30.AutoSize = True
        Me.Label30.Text = "夕食前"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(330, 110)
        Me.TextBox9.Size = New System.Drawing.Size(60, 20)
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(260, 143)
        Me.Label33.AutoSize = True
        Me.Label33.Text = "就寝前"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(330, 140)
        Me.TextBox10.Size = New System.Drawing.Size(60, 20)
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(420, 53)
        Me.Label43.AutoSize = True
        Me.Label43.Text = "朝食後"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(490, 50)
        Me.TextBox11.Size = New System.Drawing.Size(60, 20)
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(420, 83)
        Me.Label44.AutoSize = True
        Me.Label44.Text = "昼食後"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(490, 80)
        Me.TextBox12.Size = New System.Drawing.Size(60, 20)
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(420, 113)
        Me.Label45.AutoSize = True
        Me.Label45.Text = "夕食後"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(490, 110)
        Me.TextBox13.Size = New System.Drawing.Size(60, 20)
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(420, 143)
        Me.Label46.AutoSize = True
        Me.Label46.Text = "体重"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(490, 140)
        Me.TextBox14.Size = New System.Drawing.Size(60, 20)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(260, 173)
        Me.Label14.AutoSize = True
        Me.Label14.Text = "メモ"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(330, 170)
        Me.TextBox4.Size = New System.Drawing.Size(300, 20)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(330, 200)
        Me.Button2.Text = "検索"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(415, 200)
        Me.Button3.Text = "保存"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(500, 200)
        Me.Button4.Text = "削除"
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(650, 183)
        Me.Label50.AutoSize = True
        Me.Label50.Text = "更新情報"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(650, 200)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Size = New System.Drawing.Size(220, 60)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(10, 240)
        Me.Button5.Size = New System.Drawing.Size(100, 23)
        Me.Button5.Text = "全データ読込"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(120, 240)
        Me.Button6.Size = New System.Drawing.Size(100, 23)
        Me.Button6.Text = "一覧表示"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(230, 240)
        Me.Button12.Size = New System.Drawing.Size(100, 23)
        Me.Button12.Text = "表の印刷"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(340, 240)
        Me.Button11.Size = New System.Drawing.Size(130, 23)
        Me.Button11.Text = "表の印刷プレビュー"
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(10, 270)
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Size = New System.Drawing.Size(860, 320)
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(650, 13)
        Me.Label51.AutoSize = True
        Me.Label51.Text = "ホームページ"
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(650, 30)
        Me.PictureBox3.BackColor = System.Drawing.Color.SteelBlue
        Me.PictureBox3.Size = New System.Drawing.Size(120, 40)
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(650, 80)
        Me.PictureBox6.Size = New System.Drawing.Size(100, 40)
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(770, 80)
        Me.PictureBox7.Size = New System.Drawing.Size(100, 40)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 11)
        Me.Label1.AutoSize = True
        Me.Label1.Text = "最終日"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(60, 8)
        Me.DateTimePicker1.CalendarFont = New System.Drawing.Font("DejaVu Sans", 11.0!)
        Me.DateTimePicker1.Size = New System.Drawing.Size(150, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(230, 11)
        Me.Label2.AutoSize = True
        Me.Label2.Text = "日数"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(270, 8)
        Me.TextBox15.Size = New System.Drawing.Size(40, 20)
        Me.TextBox15.Text = "30"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(330, 7)
        Me.Button8.Text = "再描画"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(415, 7)
        Me.Button9.Text = "印刷"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(500, 7)
        Me.Button10.Size = New System.Drawing.Size(110, 23)
        Me.Button10.Text = "印刷プレビュー"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 40)
        Me.PictureBox1.Size = New System.Drawing.Size(800, 480)
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(0, 10)
        Me.PictureBox2.Size = New System.Drawing.Size(800, 510)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 10)
        Me.Label3.AutoSize = True
        Me.Label3.Text = "食前の色 (不透明度・赤・緑・青)"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 160)
        Me.Label4.AutoSize = True
        Me.Label4.Text = "食後の色 (不透明度・赤・緑・青)"
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(10, 30)
        Me.TrackBar1.Maximum = 255
        Me.TrackBar1.Size = New System.Drawing.Size(100, 45)
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(45, 80)
        Me.Label35.AutoSize = True
        Me.Label35.Text = "0"
        '
        'TrackBar2
        '
        Me.TrackBar2.Location = New System.Drawing.Point(120, 30)
        Me.TrackBar2.Maximum = 255
        Me.TrackBar2.Size = New System.Drawing.Size(100, 45)
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(155, 80)
        Me.Label36.AutoSize = True
        Me.Label36.Text = "0"
        '
        'TrackBar3
        '
        Me.TrackBar3.Location = New System.Drawing.Point(230, 30)
        Me.TrackBar3.Maximum = 255
        Me.TrackBar3.Size = New System.Drawing.Size(100, 45)
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(265, 80)
        Me.Label37.AutoSize = True
        Me.Label37.Text = "0"
        '
        'TrackBar4
        '
        Me.TrackBar4.Location = New System.Drawing.Point(340, 30)
        Me.TrackBar4.Maximum = 255
        Me.TrackBar4.Size = New System.Drawing.Size(100, 45)
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(375, 80)
        Me.Label38.AutoSize = True
        Me.Label38.Text = "0"
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(460, 30)
        Me.PictureBox4.Size = New System.Drawing.Size(80, 60)
        '
        'TrackBar5
        '
        Me.TrackBar5.Location = New System.Drawing.Point(10, 180)
        Me.TrackBar5.Maximum = 255
        Me.TrackBar5.Size = New System.Drawing.Size(100, 45)
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(45, 230)
        Me.Label39.AutoSize = True
        Me.Label39.Text = "0"
        '
        'TrackBar6
        '
        Me.TrackBar6.Location = New System.Drawing.Point(120, 180)
        Me.TrackBar6.Maximum = 255
        Me.TrackBar6.Size = New System.Drawing.Size(100, 45)
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(155, 230)
        Me.Label40.AutoSize = True
        Me.Label40.Text = "0"
        '
        'TrackBar7
        '
        Me.TrackBar7.Location = New System.Drawing.Point(230, 180)
        Me.TrackBar7.Maximum = 255
        Me.TrackBar7.Size = New System.Drawing.Size(100, 45)
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(265, 230)
        Me.Label41.AutoSize = True
        Me.Label41.Text = "0"
        '
        'TrackBar8
        '
        Me.TrackBar8.Location = New System.Drawing.Point(340, 180)
        Me.TrackBar8.Maximum = 255
        Me.TrackBar8.Size = New System.Drawing.Size(100, 45)
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(375, 230)
        Me.Label42.AutoSize = True
        Me.Label42.Text = "0"
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(460, 180)
        Me.PictureBox5.Size = New System.Drawing.Size(80, 60)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 313)
        Me.Label7.AutoSize = True
        Me.Label7.Text = "点の半径"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(80, 310)
        Me.TextBox21.Size = New System.Drawing.Size(40, 20)
        Me.TextBox21.Text = "3"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(140, 313)
        Me.Label8.AutoSize = True
        Me.Label8.Text = "線の太さ"
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(210, 310)
        Me.TextBox26.Size = New System.Drawing.Size(40, 20)
        Me.TextBox26.Text = "2"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(270, 309)
        Me.Button13.Text = "設定保存"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 350)
        Me.Label9.AutoSize = True
        Me.Label9.Text = "グラフの位置 (左・上・右・下)"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(10, 368)
        Me.TextBox17.Size = New System.Drawing.Size(50, 20)
        Me.TextBox17.Text = "50"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(70, 368)
        Me.TextBox18.Size = New System.Drawing.Size(50, 20)
        Me.TextBox18.Text = "50"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(130, 368)
        Me.TextBox19.Size = New System.Drawing.Size(50, 20)
        Me.TextBox19.Text = "650"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(190, 368)
        Me.TextBox20.Size = New System.Drawing.Size(50, 20)
        Me.TextBox20.Text = "450"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 400)
        Me.Label10.AutoSize = True
        Me.Label10.Text = "推移グラフの印刷位置 (左・上・右・下)"
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(10, 418)
        Me.TextBox31.Size = New System.Drawing.Size(50, 20)
        Me.TextBox31.Text = "100"
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(70, 418)
        Me.TextBox30.Size = New System.Drawing.Size(50, 20)
        Me.TextBox30.Text = "250"
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(130, 418)
        Me.TextBox29.Size = New System.Drawing.Size(50, 20)
        Me.TextBox29.Text = "700"
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(190, 418)
        Me.TextBox27.Size = New System.Drawing.Size(50, 20)
        Me.TextBox27.Text = "550"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 450)
        Me.Label11.AutoSize = True
        Me.Label11.Text = "時間帯別グラフの印刷位置 (左・上・右・下)"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(10, 468)
        Me.TextBox25.Size = New System.Drawing.Size(50, 20)
        Me.TextBox25.Text = "100"
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(70, 468)
        Me.TextBox24.Size = New System.Drawing.Size(50, 20)
        Me.TextBox24.Text = "650"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(130, 468)
        Me.TextBox23.Size = New System.Drawing.Size(50, 20)
        Me.TextBox23.Text = "700"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(190, 468)
        Me.TextBox22.Size = New System.Drawing.Size(50, 20)
        Me.TextBox22.Text = "950"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 500)
        Me.Label12.AutoSize = True
        Me.Label12.Text = "朝食前の棒の上端"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(10, 518)
        Me.TextBox28.Size = New System.Drawing.Size(50, 20)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 13)
        Me.Label13.AutoSize = True
        Me.Label13.Text = "フォルダ"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(80, 10)
        Me.TextBox1.Size = New System.Drawing.Size(500, 20)
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(590, 9)
        Me.Button7.Text = "参照..."
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 43)
        Me.Label15.AutoSize = True
        Me.Label15.Text = "ファイル名"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(80, 40)
        Me.TextBox2.Size = New System.Drawing.Size(200, 20)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(290, 39)
        Me.Button1.Text = "作成"
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(10, 10)
        Me.ListBox1.Size = New System.Drawing.Size(110, 500)
        '
        'ListBox2
        '
        Me.ListBox2.Location = New System.Drawing.Point(130, 10)
        Me.ListBox2.Size = New System.Drawing.Size(110, 500)
        '
        'ListBox3
        '
        Me.ListBox3.Location = New System.Drawing.Point(250, 10)
        Me.ListBox3.Size = New System.Drawing.Size(110, 500)
        '
        'ListBox4
        '
        Me.ListBox4.Location = New System.Drawing.Point(370, 10)
        Me.ListBox4.Size = New System.Drawing.Size(110, 500)
        '
        'ListBox5
        '
        Me.ListBox5.Location = New System.Drawing.Point(490, 10)
        Me.ListBox5.Size = New System.Drawing.Size(110, 500)
        '
        'ListBox6
        '
        Me.ListBox6.Location = New System.Drawing.Point(610, 10)
        Me.ListBox6.Size = New System.Drawing.Size(110, 500)
        '
        'ListBox7
        '
        Me.ListBox7.Location = New System.Drawing.Point(730, 10)
        Me.ListBox7.Size = New System.Drawing.Size(110, 500)
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(900, 640)
        Me.Controls.Add(Me.TabControl1)
        Me.Text = "血糖管理帳"

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
End Class
