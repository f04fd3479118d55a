''' <summary>
''' Checks Form1 behaviour that the batch tests do not reach. Most tests open the form in this
''' process with 画面 and change its controls. They trigger clicks, drags and dialogs either through
''' PerformClick or through 発生, which calls protected event methods by reflection, while メッセージ and
''' ダイアログ answer the modal boxes that appear. One test instead launches WaterMark.exe as a separate
''' process, to see how command-line paths combine with a saved settings file. 画面 deletes
''' WaterMarkSet.xml unless told otherwise, so each form starts from default values.
''' </summary>
Public Class 画面テスト

    <Fact>
    Public Sub コマンドラインのパスは保存した設定に勝ち空のものは勝たない()
        Dim 作業 As String = 作業フォルダ()
        画像(Path.Combine(作業, "in", "a.png"), 40, 20, Color.White)
        画像(Path.Combine(作業, "mark.png"), 20, 10, Color.Blue)
        ' フォルダのない名前はプログラムの横に置かれる
        Dim 名前 As String = "テスト" & Guid.NewGuid().ToString("N") & ".xml"
        Dim ファイル As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, 名前)
        設定ファイル(ファイル, Sub(行)
                              行("ReadFolder") = Path.Combine(作業, "in")
                              行("WriteFolder") = Path.Combine(作業, "none")
                              行("MarkFile") = Path.Combine(作業, "none.png")
                              行("透かしマーク指示") = True
                              行("マーク位置ix") = Form1.方位.中央
                              行("マークサイズ率") = 50
                          End Sub)
        ' The GUID keeps this file from clashing with others in the shared program folder, and
        ' Finally removes it whether or not the asserts pass.
        Try
            起動(作業, "/s" & 名前, "/i", "/o" & Path.Combine(作業, "out"), "/m" & Path.Combine(作業, "mark.png"), "/jt")

            ' The saved WriteFolder and MarkFile point to paths that do not exist, so any output
            ' proves /o and /m replaced them, while the empty /i left the saved ReadFolder in
            ' place. The 20x10 blue mark at 50% of the 40x20 image covers the centre pixel (20,
            ' 10).
            Using b As Bitmap = 出力(作業, "a.png")
                Assert.Equal(Color.Blue.ToArgb, b.GetPixel(20, 10).ToArgb)
            End Using
            ' After the run, the file holds the command-line WriteFolder, so overriding values are
            ' written back, and ReadFolder keeps its saved value.
            Dim 保存 As DataRow = 設定を読む(ファイル)
            Assert.Equal(Path.Combine(作業, "in"), 保存("ReadFolder"))
            Assert.Equal(Path.Combine(作業, "out"), 保存("WriteFolder"))
        Finally
            File.Delete(ファイル)
        End Try
    End Sub

    ''' <summary>
    ''' Gathers fourteen control values in the same order as the arrays in the next test.
    ''' NumericUpDown values are Decimal, so CInt makes them compare equal to the Integer literals
    ''' there; a boxed Decimal 30 would not equal a boxed Integer 30.
    ''' </summary>
    Private Shared Function 設定値(f As Form1) As Object()
        Return {f.TextBoxReadfolder.Text, f.TextBoxWriteFolder.Text, f.TextBoxMarkFile.Text, CInt(f.NumericUpDown表示率.Value),
                f.ComboBox位置.SelectedIndex, f.ComboBox出力画像種別.Text, CInt(f.jpg画像品質.Value), f.CheckBox透かしマーク指示.Checked,
                f.CheckBox縮小指示.Checked, f.TextBox縮小枠.Text, CInt(f.NumericUpDownマークサイズ.Value), f.ComboBox補間方法.SelectedIndex,
                f.CheckBox拡大拒否.Checked, f.ComboBox縮小枠型.SelectedIndex}
    End Function

    <Fact>
    Public Sub 設定は閉じるときにUTF32で保存され次の起動で戻る()
        ' Every entry differs from the defaults checked below, so each value seen after reopening
        ' must have come from the saved file.
        Dim 変えた As Object() = {"/r", "/w", "/m.png", 30, 8, "gif", 55, False, False, "640", 25, 5, False, 3}
        画面(Sub(f)
               ' Because 画面 deleted WaterMarkSet.xml first, the title names the missing file.
               Assert.Equal("設定ファイル:" & 設定xml & "  が存在しません", f.Text)
               Assert.Equal({"", "", "", 100, 0, "", 100, True, True, "", 100, 0, True, 0}, 設定値(f))
               f.TextBoxReadfolder.Text = "/r"
               f.TextBoxWriteFolder.Text = "/w"
               f.TextBoxMarkFile.Text = "/m.png"
               f.NumericUpDown表示率.Value = 30
               f.ComboBox位置.SelectedIndex = 8
               f.ComboBox出力画像種別.Text = "gif"
               f.jpg画像品質.Value = 55
               f.CheckBox透かしマーク指示.Checked = False
               f.CheckBox縮小指示.Checked = False
               f.TextBox縮小枠.Text = "640"
               f.NumericUpDownマークサイズ.Value = 25
               f.ComboBox補間方法.SelectedIndex = 5
               f.CheckBox拡大拒否.Checked = False
               f.ComboBox縮小枠型.SelectedIndex = 3
           End Sub)
        ' FF FE 00 00 is the UTF-32 little-endian byte order mark, written when the first form
        ' closed.
        Assert.Equal(New Byte() {&HFF, &HFE, 0, 0}, File.ReadAllBytes(設定xml).Take(4))
        画面(Sub(f)
               ' The second form passes False so that the file just written is kept and loaded,
               ' and the plain title replaces the missing-file one.
               Assert.Equal("WaterMark", f.Text)
               Assert.Equal(変えた, 設定値(f))
           End Sub, False)
    End Sub

    <Fact>
    Public Sub 実行中に閉じると終了確認しはいで中断しいいえで続け画面は残る()
        Dim 作業 As String = 作業フォルダ()
        For i As Integer = 1 To 20
            画像(Path.Combine(作業, "in", i & ".png"), 200, 200, Color.Red)
        Next
        Dim 出力先 As String = Path.Combine(作業, "out")
        画面(Sub(f)
               f.TextBoxReadfolder.Text = Path.Combine(作業, "in")
               f.TextBoxWriteFolder.Text = 出力先
               f.CheckBox透かしマーク指示.Checked = False
               f.CheckBox縮小指示.Checked = False
               f.ComboBox出力画像種別.Text = "png"
               ' A Windows Forms Timer ticks on the UI thread, so it can close the form while the
               ' Run click is still working only if that work lets messages through. Stop makes
               ' each start close the form just once.
               Dim 閉じる As New Timer With {.Interval = 1}
               AddHandler 閉じる.Tick, Sub()
                                        閉じる.Stop()
                                        f.Close()
                                    End Sub
               ' Each answer gets its own round on the same form: first interrupting, then
               ' declining.
               For Each 答え As String In {"Yes", "No"}
                   ' Clearing out first lets each round count only its own files.
                   For Each 古い As String In Directory.GetFiles(出力先)
                       File.Delete(古い)
                   Next
                   ' Closing while a run is in progress must raise exactly this one question,
                   ' which is answered with the button named 答え.
                   Assert.Equal({"実行中です.処理を中断しますか?"}, メッセージ(Sub()
                                                                   閉じる.Start()
                                                                   f.Button実行.PerformClick()
                                                               End Sub, 答え))
                   ' Either answer leaves the form open and shown.
                   Assert.False(f.IsDisposed)
                   Assert.True(f.Visible)
                   If 答え = "Yes" Then
                       ' Yes only has to leave at least one of the 20 images unwritten, while No
                       ' lets the run finish all 20.
                       Assert.InRange(Directory.GetFiles(出力先).Length, 0, 19)
                   Else
                       Assert.Equal(20, Directory.GetFiles(出力先).Length)
                   End If
               Next
               閉じる.Dispose()
           End Sub)
    End Sub

    <Fact>
    Public Sub トレイのアイコンをクリックすると元の大きさに戻る()
        画面(Sub(f)
               ' The click reaches NotifyIcon1's protected OnMouseClick through 発生 as a single
               ' left click.
               f.WindowState = FormWindowState.Minimized
               発生(f.NotifyIcon1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
               Assert.Equal(FormWindowState.Normal, f.WindowState)
           End Sub)
    End Sub

    <Fact>
    Public Sub 参照ボタンはダイアログで選んだものを欄に入れる()
        Dim 作業 As String = 作業フォルダ()
        Dim 印 As String = Path.Combine(作業, "mark.png")
        画像(印, 20, 10, Color.Blue)
        画面(Sub(f)
               ' Both folder browse buttons are checked the same way. The field starts as 作業 and
               ' the first tree node is picked. The field must then change to the dialog's
               ' SelectedPath.
               For Each 組 In {Tuple.Create(f.ButtonReadFolder, f.TextBoxReadfolder), Tuple.Create(f.ButtonWriteFolder, f.TextBoxWriteFolder)}
                   組.Item2.Text = 作業
                   ' 木の最初のフォルダを選んで OK
                   ダイアログ(Sub() 組.Item1.PerformClick(),
                         Sub(箱)
                             Dim 木 As TreeView = 箱.Controls.OfType(Of TreeView).First
                             木.SelectedNode = 木.Nodes(0)
                             押す(箱, "OK")
                         End Sub)
                   Assert.NotEqual(作業, 組.Item2.Text)
                   Assert.Equal(f.FolderBrowserDialog1.SelectedPath, 組.Item2.Text)
               Next
               ' ファイル名の欄に打ち込んで開く
               ダイアログ(Sub() f.ButtonMarkFile.PerformClick(),
                     Sub(箱)
                         箱.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType Is GetType(ComboBox)).Last.Text = 印
                         押す(箱, "Open")
                     End Sub)
               ' The path is typed into the dialog's last ComboBox of exact type ComboBox, not a
               ' subclass, and confirmed with Open. It must reach TextBoxMarkFile unchanged.
               Assert.Equal(印, f.TextBoxMarkFile.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub ファイルのドロップで欄にパスが入りファイル以外は受け付けない()
        画面(Sub(f)
               For Each 欄 As TextBox In {f.TextBoxReadfolder, f.TextBoxWriteFolder, f.TextBoxMarkFile}
                   ' The two args start with opposite effects, None for file data and All for
                   ' text, so the asserts show that DragEnter set each one.
                   Dim ファイル As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {"/a/b", "/c"}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
                   Dim 文字 As New DragEventArgs(New DataObject(DataFormats.Text, "/a/b"), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
                   発生(欄, "OnDragEnter", ファイル)
                   発生(欄, "OnDragEnter", 文字)
                   Assert.Equal(DragDropEffects.All, ファイル.Effect)
                   Assert.Equal(DragDropEffects.None, 文字.Effect)
                   発生(欄, "OnDragDrop", ファイル)
                   ' A drop of two paths puts only the first, /a/b, in the field.
                   Assert.Equal("/a/b", 欄.Text)
               Next
           End Sub)
    End Sub

    <Fact>
    Public Sub 出力画像種別と縮小指示と透かしマーク指示で項目を出し入れする()
        画面(Sub(f)
               ' These controls are expected to show only while 縮小指示 is checked, and the next
               ' array lists those tied to 透かしマーク指示.
               Dim 縮小 As Control() = {f.TextBox縮小枠, f.Labelピクセル, f.CheckBox拡大拒否, f.ComboBox縮小枠型}
               Dim 透かし As Control() = {f.Label透かしマーク位置, f.ComboBox位置, f.Label透かし表示度, f.LabelPs, f.Label透かし表示サイズ率,
                   f.NumericUpDown表示率, f.NumericUpDownマークサイズ, f.Label7Ps, f.Label透かし画像ファイル, f.TextBoxMarkFile, f.ButtonMarkFile}
               Dim 見える = Sub(部品 As Control(), 期待 As Boolean) Assert.All(部品, Sub(c) Assert.Equal(期待, c.Visible))

               ' jpg画像品質 and its label appear only for jpg output.
               f.ComboBox出力画像種別.Text = "jpg"
               見える({f.jpg画像品質, f.Labeljpg画像品質}, True)
               f.ComboBox出力画像種別.Text = "png"
               見える({f.jpg画像品質, f.Labeljpg画像品質}, False)

               f.CheckBox縮小指示.Checked = False
               見える(縮小, False)
               見える(透かし, True)
               見える({f.ComboBox補間方法}, True)
               ' ComboBox補間方法 stays visible while either option is checked and is hidden only when
               ' both are off.
               f.CheckBox透かしマーク指示.Checked = False
               見える(透かし, False)
               見える({f.ComboBox補間方法}, False)
               f.CheckBox縮小指示.Checked = True
               見える(縮小, True)
               見える({f.ComboBox補間方法}, True)
           End Sub)
    End Sub

    <Fact>
    Public Sub フォルダを開けないときはメッセージで知らせる()
        画面(Sub(f)
               f.TextBoxReadfolder.Text = ""
               ' Clicking Label1 with an empty read folder gives one message whose text begins
               ' with a new line.
               Assert.StartsWith(vbNewLine, Assert.Single(メッセージ(Sub() 発生(f.Label1, "OnClick", EventArgs.Empty))))
           End Sub)
    End Sub

End Class
