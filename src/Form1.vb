' Keeps one day's record in form-level strings: a numeric key in ID plus nine text values that map
' onto the columns of a single Jet table named dataTable. Button1_Click checks a directory and
' file name and calls MDB_CRTDATABASE to build a new database file containing that table.
' MDB_SELECT loads the row for ID into the strings, MDB_INSERTUPDATE writes the strings back as a
' new or changed row, and MDB_DELETE removes the row and blanks the strings. Each record method
' opens its own connection from its path argument and closes it before returning, so ID must hold
' a numeric string before any of them runs.
Imports ADODB
Imports ADOX
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TrackBar5 As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar6 As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar7 As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar8 As System.Windows.Forms.TrackBar
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TrackBar4 As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar3 As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Key value for the 日付 column. Each record method passes it through CLng when building its
    ''' SQL, so text that is not a number raises inside the Try and the method returns its failure
    ''' value.
    ''' </summary>
    Dim ID As String
    ''' <summary>
    ''' Each of these nine strings is bound to one column: bm to 朝食前, bl to 昼食前, bd to 夕食前, bs to
    ''' 就寝前, am to 朝食後, al to 昼食後, ad to 夕食後, bw to 体重, and Memo to メモ.
    ''' </summary>
    Dim bm As String
    Dim bl As String
    Dim bd As String
    Dim bs As String
    Dim am As String
    Dim al As String
    Dim ad As String
    Dim bw As String
    Dim Memo As String

    ' 機能：新しいデータベースを作成する
    ' 引数：入)作成するデータベースの格納パス
    '　　　出)なし
    ' 戻値：成否
    Function MDB_CRTDATABASE(ByVal PistrMakPath As String) As Boolean
        ' 戻り値
        MDB_CRTDATABASE = False

        Dim cat As ADOX.Catalog     '操作

        Dim pstrCnn As String       'データベース･ファイルに接続
        Dim strTableName As String  'テーブル名格納

        ' Engine Type=5 makes the Jet 4.0 provider create a Jet 4.0 format file. The path is used
        ' exactly as given, so no extension is added here.
        pstrCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PistrMakPath & ";Jet OLEDB:Engine Type=5;"

        ' Any exception from Create or Append is swallowed, and the function returns False. A file
        ' written by Create before a later step fails stays on disk.
        Try

            'Catalogコレクションオブジェクトをインスタンス化
            cat = New ADOX.CatalogClass

            'データベース･ファイル構造を作成(手順①)
            cat.Create(pstrCnn)

            'テーブル名
            strTableName = "dataTable"

            'テーブル･オブジェクトをインスタンス化
            Dim tbl As ADOX.Table
            ' The layout is 日付 as an integer, eight fixed 10-character wide-text columns and a
            ' 50-character メモ. The record methods write their values as strings, so longer text
            ' will not fit.
            tbl = New ADOX.TableClass
            With tbl
                'テーブル名
                .Name = strTableName
                'フィールド(日付)
                .Columns.Append("日付", ADOX.DataTypeEnum.adInteger, 0)
                'フィールド(朝食前)
                .Columns.Append("朝食前", ADOX.DataTypeEnum.adWChar, 10)

                'フィールド(朝食後)
                .Columns.Append("朝食後", ADOX.DataTypeEnum.adWChar, 10)

                'フィールド(昼食前)
                .Columns.Append("昼食前", ADOX.DataTypeEnum.adWChar, 10)

                'フィールド(昼食後)
                .Columns.Append("昼食後", ADOX.DataTypeEnum.adWChar, 10)

                'フィールド(夕食前)
                .Columns.Append("夕食前", ADOX.DataTypeEnum.adWChar, 10)

                'フィールド(夕食後)
                .Columns.Append("夕食後", ADOX.DataTypeEnum.adWChar, 10)

                'フィールド(就寝前)
                .Columns.Append("就寝前", ADOX.DataTypeEnum.adWChar, 10)

                'フィールド(体重)
                .Columns.Append("体重", ADOX.DataTypeEnum.adWChar, 10)

                'フィールド(メモ)
                .Columns.Append("メモ", ADOX.DataTypeEnum.adWChar, 50)
                '主キーの生成
                .Columns("日付").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                ' The primary key keeps 日付 unique, so a query on one 日付 value returns at most one
                ' row in the other methods.
                .Keys.Append("PrimaryKey", ADOX.KeyTypeEnum.adKeyPrimary, "日付")

            End With

            '新しいテーブルの作成　(手順②)
            cat.Tables.Append(tbl)

            '正常終了
            MDB_CRTDATABASE = True

        Catch ex As Exception

            'ここでは標準のエラー処理は実施しない
            ' 　例:ログ出力など

            '以降のコードでは、例外をシンプルにスルーする
        End Try

        '後処理
        cat = Nothing

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim FilePath As String
        ' The path is built before the emptiness checks, but it is used only after both text boxes
        ' have passed them.
        FilePath = TextBox1.Text & "\" & TextBox2.Text

        If TextBox1.Text = "" Then
            MsgBox("MDB作成ディレクトリを入力してください")
            Exit Sub
        End If

        If TextBox2.Text = "" Then
            MsgBox("MDB作成ファイル名を入力してください")
            Exit Sub
        End If

        ' Both the exact name and the name with .mdb appended are checked. For example, entering
        ' diary is refused when either diary or diary.mdb already exists in the directory.
        If Dir(FilePath, FileAttribute.Normal) <> "" Or Dir(FilePath & ".mdb", FileAttribute.Normal) <> "" Then
            MsgBox("すでに存在しています")
            Exit Sub
        End If

        ' The path is passed unchanged, so the new file gets whatever extension, if any, was typed
        ' in TextBox2.
        If MDB_CRTDATABASE(FilePath) Then
            MsgBox("作成しました")
        Else
            MsgBox("作成に失敗！")
        End If

    End Sub

    ' 機能：更新追加(日付)
    ' 引数：入)DBファイルまでのパス
    '　　　出)なし
    ' 戻値：0.失敗,1.追加完了,2.更新完了
    Function MDB_INSERTUPDATE(ByVal PistrMakPath As String) As Integer
        ' 戻り値
        MDB_INSERTUPDATE = 0
        Dim cnn As ADODB.Connection
        Dim rst As ADODB.Recordset
        cnn = New ADODB.Connection
        rst = New ADODB.Recordset
        Const strTableName As String = "dataTable"         'テーブル名格納
        Dim strSQL As String              'SQL文格納
        Dim pstrCnn As String       'データベース･ファイルに接続
        pstrCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PistrMakPath & ";Jet OLEDB:Engine Type=5;"

        Try
            'コネクションオープン
            cnn.Open(pstrCnn)

            '該当のデータを検索
            strSQL = "Select * from " & strTableName & " where " & "日付" & " = " & CLng(ID)
            ' A keyset cursor with optimistic locking gives an updatable recordset. Because of the
            ' primary key it holds zero or one row.
            rst.Open(strSQL, cnn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            Dim hasValues As Integer
            hasValues = 0
            ' hasValues is 1 only when at least one of the nine values is non-empty.
            If bm = "" And bl = "" And bd = "" And bs = "" And am = "" And al = "" And ad = "" And bw = "" And Memo = "" Then
                hasValues = 0
            Else
                hasValues = 1

            End If

            '該当者なし
            If rst.EOF And hasValues = 1 Then
                '新規データ追加
                rst.AddNew()
                'フィールド値の指定
                rst.Fields("日付").Value = ID
                ' A new row is added only when no row matches ID and at least one value is
                ' non-empty, so a fully blank day creates no row.
                rst.Fields("朝食前").Value = bm
                rst.Fields("昼食前").Value = bl
                rst.Fields("夕食前").Value = bd
                rst.Fields("就寝前").Value = bs
                rst.Fields("朝食後").Value = am
                rst.Fields("昼食後").Value = al
                rst.Fields("夕食後").Value = ad
                rst.Fields("体重").Value = bw
                rst.Fields("メモ").Value = Memo

                ' The return value 1 marks an insert. The row is written only by the Update call
                ' after the If block.
                MDB_INSERTUPDATE = 1
            Else
                '該当データあり
                '値の書き換え
                'フィールド値の指定
                rst.Fields("日付").Value = ID
                ' For a matching row every column is overwritten, including with empty strings, so
                ' blanking a value in memory clears it in the file. 日付 is rewritten with the same
                ' key.
                rst.Fields("朝食前").Value = bm
                rst.Fields("昼食前").Value = bl
                rst.Fields("夕食前").Value = bd
                rst.Fields("就寝前").Value = bs
                rst.Fields("朝食後").Value = am
                rst.Fields("昼食後").Value = al
                rst.Fields("夕食後").Value = ad
                rst.Fields("体重").Value = bw
                rst.Fields("メモ").Value = Memo
                MDB_INSERTUPDATE = 2
            End If
            ' Update commits either the AddNew row or the edited fields. If it throws, the Catch
            ' resets the return value to 0 even though 1 or 2 was already set.
            rst.Update()
            rst.Close()

        Catch ex As Exception
            '例外が発生した時の処理
            MDB_INSERTUPDATE = 0
        End Try

        '後処理
        If rst.State = ADODB.ObjectStateEnum.adStateOpen Then rst.Close()
        ' This cleanup runs after success and after a caught exception alike, because the Catch
        ' does not leave the function.
        If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then cnn.Close()
        cnn = Nothing
        rst = Nothing

    End Function

    ' 機能：テーブル項目のデータをテキストボックスへ表示
    ' 引数：入)DBファイルまでのパス
    '　　　出)なし
    ' 戻値：成否
    Function MDB_SELECT(ByVal PistrMakPath As String) As Boolean      '成功
        ' 戻り値
        MDB_SELECT = False
        Dim cnn As ADODB.Connection
        Dim rst As ADODB.Recordset
        cnn = New ADODB.Connection
        rst = New ADODB.Recordset
        Const strTableName As String = "dataTable"         'テーブル名格納
        Dim strSQL As String              'SQL文格納
        Dim pstrCnn As String       'データベース･ファイルに接続
        pstrCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PistrMakPath & ";Jet OLEDB:Engine Type=5;"

        Try
            'コネクションオープン
            cnn.Open(pstrCnn)

            '該当のデータを検索
            strSQL = "Select * from " & strTableName & " where " & "日付" & " = " & CLng(ID)
            ' The query is the same as in MDB_INSERTUPDATE, so both methods locate the same single
            ' row for a given ID.
            rst.Open(strSQL, cnn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)


            '該当のデータが無かったとき
            If rst.EOF Then
                '該当のデータが無かった
                bm = ""
                ' When no row exists, the nine values are blanked and the function keeps False. A
                ' caller therefore sees False both for a missing day and for an error.
                bl = ""
                bd = ""
                bs = ""
                am = ""
                al = ""
                ad = ""
                bw = ""
                Memo = ""

            Else
                ' ID is reread from the row and each column is converted with CStr. True is set
                ' only after all ten reads succeed, so a failing conversion leaves False and may
                ' leave some values already replaced.
                ID = CStr(rst.Fields("日付").Value)
                bm = CStr(rst.Fields("朝食前").Value)
                bl = CStr(rst.Fields("昼食前").Value)
                bd = CStr(rst.Fields("夕食前").Value)
                bs = CStr(rst.Fields("就寝前").Value)
                am = CStr(rst.Fields("朝食後").Value)
                al = CStr(rst.Fields("昼食後").Value)
                ad = CStr(rst.Fields("夕食後").Value)
                bw = CStr(rst.Fields("体重").Value)
                Memo = CStr(rst.Fields("メモ").Value)
                '正常終了
                MDB_SELECT = True
            End If

            rst.Update()
            rst.Close()

        Catch ex As Exception
            '例外が発生した時の処理

        End Try

        '後処理
        If rst.State = ADODB.ObjectStateEnum.adStateOpen Then rst.Close()
        ' Closing here covers the exception path, where the Close inside the Try was skipped.
        If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then cnn.Close()
        cnn = Nothing
        rst = Nothing
    End Function

    ' 機能：テーブル項目のデータをテキストボックスのデータで削除
    ' 引数：入)DBファイルまでのパス
    '　　　出)なし
    ' 戻値：0.失敗,1.削除完了,2.該当なし
    Function MDB_DELETE(ByVal PistrMakPath As String) As Integer      '成功
        ' 戻り値
        MDB_DELETE = 0
        Dim cnn As ADODB.Connection
        Dim rst As ADODB.Recordset
        cnn = New ADODB.Connection
        rst = New ADODB.Recordset

        Const strTableName As String = "dataTable"         'テーブル名格納
        Dim strSQL As String              'SQL文格納
        Dim pstrCnn As String       'データベース･ファイルに接続
        pstrCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PistrMakPath & ";Jet OLEDB:Engine Type=5;"

        Try
            'コネクションオープン
            cnn.Open(pstrCnn)

            '該当のデータを検索
            strSQL = "Select * from " & strTableName & " where " & "日付" & " = " & CLng(ID)
            ' The lookup matches the other record methods, so the row deleted is the one
            ' MDB_SELECT would load for the same ID.
            rst.Open(strSQL, cnn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            'レコードがなければ2を返す
            If rst.EOF Then
                ' When there is no matching row, the result is 2 and the nine values are left as
                ' they were.
                MDB_DELETE = 2
            Else
                ' The values are cleared before Delete runs. If Delete or Update then throws, the
                ' values are already blank while the function returns 0.
                bm = ""
                bl = ""
                bd = ""
                bs = ""
                am = ""
                al = ""
                ad = ""
                bw = ""
                Memo = ""
                'レコード削除
                rst.Delete(ADODB.AffectEnum.adAffectCurrent)
                ' The return value 1 marks a deletion, which the Update call that follows commits.
                MDB_DELETE = 1
            End If

            rst.Update()
            rst.Close()

        Catch ex As Exception
            '例外が発生した時の処理
            MDB_DELETE = 0
        End Try

        '後処理
        If rst.State = ADODB.ObjectStateEnum.adStateOpen Then rst.Close()
        ' Both objects are closed only if still open, so a failure at any step leaves neither the
        ' recordset nor the connection open.
        If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then cnn.Close()
        cnn = Nothing
        rst = Nothing
    End Function

End Class
