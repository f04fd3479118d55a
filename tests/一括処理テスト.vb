''' <summary>
''' Runs WaterMark.exe in batch mode through 一括実行 and checks what lands in the work folder's out
''' directory. Each test writes its inputs with 画像 into a fresh 作業フォルダ and sets only the settings
''' columns it cares about on the row 設定ファイル starts. It then opens the outputs with 出力 to check
''' names, sizes, formats and pixels. One test instead drives Form1 in this process through 画面 and
''' メッセージ to see the checks made before a run. Another reads the error file that the run leaves
''' under the Desktop folder of 作業.
''' </summary>
Public Class 一括処理テスト

    ''' <summary>白地でない画素を囲む矩形。</summary>
    Private Shared Function 印の範囲(b As Bitmap) As Rectangle
        ' Bounds start inverted: left and top at the far edge, right and bottom at -1. The first
        ' non-white pixel therefore sets all four. A fully white 200x100 bitmap would end as
        ' FromLTRB(200, 100, 0, 0).
        Dim 左 As Integer = b.Width, 上 As Integer = b.Height, 右 As Integer = -1, 下 As Integer = -1
        For y As Integer = 0 To b.Height - 1
            For x As Integer = 0 To b.Width - 1
                ' The ARGB comparison is exact, so any pixel blended even slightly away from
                ' white, such as a mark edge, widens the rectangle.
                If b.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then
                    左 = Math.Min(左, x) : 上 = Math.Min(上, y) : 右 = Math.Max(右, x) : 下 = Math.Max(下, y)
                End If
            Next
        Next
        ' Right and bottom are exclusive in FromLTRB, hence the +1: marked columns 80 through 119
        ' give X 80 and Width 40.
        Return Rectangle.FromLTRB(左, 上, 右 + 1, 下 + 1)
    End Function

    <Fact>
    Public Sub フォルダ構成を写し画像だけを種別の名前で保存しGIFにも透かしを入れる()
        Dim 作業 As String = 作業フォルダ()
        Dim 入力 As String = Path.Combine(作業, "in")
        画像(Path.Combine(入力, "a.jfif"), 40, 20, Color.White, ImageFormat.Jpeg)
        画像(Path.Combine(入力, "d.png"), 40, 20, Color.White)
        画像(Path.Combine(入力, "sub", "deep", "b.tiff"), 40, 20, Color.White, ImageFormat.Tiff)
        画像(Path.Combine(入力, "sub", "e.gif"), 40, 20, Color.White, ImageFormat.Gif)
        ' This file is not an image, and the expected file list below leaves it out.
        File.WriteAllText(Path.Combine(入力, "c.txt"), "画像ではない")
        ' 細い画像は見本でも縮小でも 1 画素の高さに丸められる。
        画像(Path.Combine(入力, "line.png"), 600, 2, Color.White)
        画像(Path.Combine(作業, "mark.png"), 20, 10, Color.Blue)

        一括実行(作業, Sub(行)
                        行("画像種別") = "jpg"
                        行("透かしマーク指示") = True
                        行("マーク位置ix") = Form1.方位.中央
                        行("マークサイズ率") = 50
                        行("縮小指示") = True
                        行("縮小枠") = 40
                    End Sub)

        Dim 出力先 As String = Path.Combine(作業, "out")
        ' Substring drops the out folder and its separator to get paths relative to out. Sorting
        ' makes the comparison independent of the order GetFiles returns them in. The expected
        ' list keeps a.jfif under its own name, while d.png, the .tiff and the .gif come back as
        ' .jpg, with sub and sub/deep recreated.
        Dim 保存 = Directory.GetFiles(出力先, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(出力先.Length + 1)).OrderBy(Function(f) f)
        Assert.Equal({"a.jfif", "d.jpg", "line.jpg", Path.Combine("sub", "deep", "b.jpg"), Path.Combine("sub", "e.jpg")}, 保存)
        Using b As Bitmap = 出力(作業, "line.jpg")
            ' Width 40 is 縮小枠 applied to the 600-pixel long side, and 2 x 40 / 600 is about 0.13.
            Assert.Equal(New Size(40, 1), b.Size)
        End Using
        Using b As Bitmap = 出力(作業, Path.Combine("sub", "e.jpg"))
            ' Pixel (20, 10) is the middle of the 40x20 output, where the blue mark sits at 中央.
            ' Testing blue minus red in 200..255 rather than exact blue allows for JPEG loss and
            ' still proves that the GIF input got the mark.
            Assert.InRange(b.GetPixel(20, 10).B - b.GetPixel(20, 10).R, 200, 255)
        End Using
    End Sub

    <Theory>
    <InlineData(Form1.方位.右下, 160, 80)>
    <InlineData(Form1.方位.上, 80, 0)>
    <InlineData(Form1.方位.中央, 80, 40)>
    Public Sub 透かしは位置と表示率とサイズ率のとおりに描かれる(位置 As Form1.方位, x As Integer, y As Integer)
        Dim 作業 As String = 作業フォルダ()
        画像(Path.Combine(作業, "in", "a.png"), 200, 100, Color.White)
        画像(Path.Combine(作業, "mark.png"), 20, 10, Color.Black)

        一括実行(作業, Sub(行)
                        行("透かしマーク指示") = True
                        行("マーク位置ix") = 位置
                        行("表示率") = 50
                        行("マークサイズ率") = 20
                        行("補間方法ix") = Form1.補間.NearestNeighbor
                    End Sub)

        Using b As Bitmap = 出力(作業, "a.png")
            ' With マークサイズ率 20, the 20x10 mark is drawn 40 wide on the 200-wide image and keeps its
            ' 2:1 shape, so it is 40x20. The positions in the data follow from that. 右下 gives
            ' 200-40 and 100-20, that is (160, 80). 上 centres horizontally at (200-40)/2 = 80 with
            ' y 0. 中央 also centres vertically at (100-20)/2 = 40.
            Assert.Equal(New Rectangle(x, y, 40, 20), 印の範囲(b))
            ' Black drawn at 表示率 50 over white lands near 255/2 = 127.5 in red, so 126..129
            ' accepts either rounding plus a little slack. The sampled pixel is the middle of the
            ' mark.
            Assert.InRange(b.GetPixel(x + 20, y + 10).R, 126, 129)
        End Using
    End Sub

    <Theory>
    <InlineData(Form1.枠型.正方形内, 200, True, 150, 200)>
    <InlineData(Form1.枠型.横幅指定, 600, False, 600, 800)>
    <InlineData(Form1.枠型.横幅指定, 600, True, 300, 400)>
    <InlineData(Form1.枠型.縦幅指定, 100, True, 75, 100)>
    <InlineData(Form1.枠型.対角線長, 250, True, 150, 200)>
    Public Sub 縮小は枠型と拡大拒否のとおりの大きさになり補間方法で描かれる(枠型 As Form1.枠型, 枠 As Integer, 拡大拒否 As Boolean, 幅 As Integer, 高さ As Integer)
        Dim 作業 As String = 作業フォルダ()
        ' 1 画素おきの縦縞。最近傍補間なら縮めても広げても黒か白の画素だけが残る。
        画像(Path.Combine(作業, "in", "a.png"), 300, 400, Function(x, y) If(x Mod 2 = 0, Color.Black, Color.White))

        一括実行(作業, Sub(行)
                        行("縮小指示") = True
                        行("縮小枠") = 枠
                        行("縮小枠型ix") = 枠型
                        行("拡大拒否") = 拡大拒否
                        行("補間方法ix") = Form1.補間.NearestNeighbor
                    End Sub)

        Using b As Bitmap = 出力(作業, "a.png")
            ' The 300x400 source gives each data row. 正方形内 200 fits the long side, 400 to 200, so
            ' 150x200. 横幅指定 600 without 拡大拒否 doubles it to 600x800; with 拡大拒否 it stays 300x400.
            ' 縦幅指定 100 gives 75x100. 対角線長 250 halves the 500 diagonal, giving 150x200.
            Assert.Equal(New Size(幅, 高さ), b.Size)
            ' One middle row is enough because the stripes are vertical, and a red value of
            ' exactly 0 or 255 shows that no blending happened.
            For x As Integer = 0 To 幅 - 1
                Assert.Contains(b.GetPixel(x, 高さ \ 2).R, {0, 255})
            Next
        End Using
    End Sub

    <Fact>
    Public Sub 出力画像種別の形式で保存しjpgは品質を使う()
        Dim 作業 As String = 作業フォルダ()
        画像(Path.Combine(作業, "in", "a.png"), 100, 100, Function(x, y) Color.FromArgb((x * 37 + y * 11) Mod 256, (x * y) Mod 256, (x + y * 53) Mod 256))
        Dim 形式 As New Dictionary(Of String, ImageFormat) From {
            {"jpg", ImageFormat.Jpeg}, {"gif", ImageFormat.Gif}, {"bmp", ImageFormat.Bmp}, {"tif", ImageFormat.Tiff}, {"png", ImageFormat.Png}}
        For Each 種別 As String In 形式.Keys
            一括実行(作業, Sub(行) 行("画像種別") = 種別)
            Using b As Bitmap = 出力(作業, "a." & 種別)
                ' The output is named a. plus the type key, such as a.tif. RawFormat of the
                ' reopened file must match the GDI+ format for that key, not just the extension.
                Assert.Equal(形式(種別).Guid, b.RawFormat.Guid)
            End Using
        Next

        ' This is the size of the a.jpg written by the loop, with jpg品質 left out of the settings;
        ' the next run overwrites the same file.
        Dim 高品質 As Long = New FileInfo(Path.Combine(作業, "out", "a.jpg")).Length
        一括実行(作業, Sub(行)
                        行("画像種別") = "jpg"
                        行("jpg品質") = 10
                    End Sub)
        ' Quality 10 must at least halve the file size, and the varied colour pattern gives the
        ' encoder plenty of detail for quality to affect.
        Assert.True(New FileInfo(Path.Combine(作業, "out", "a.jpg")).Length < 高品質 \ 2)
    End Sub

    <Fact>
    Public Sub 実行前の確認が欠けた項目を選んで知らせ何も処理しない()
        Dim 作業 As String = 作業フォルダ()
        画像(Path.Combine(作業, "in", "a.png"), 40, 20, Color.Red)
        File.WriteAllText(Path.Combine(作業, "mark.txt"), "画像ではない")
        画像(Path.Combine(作業, "mark.png"), 20, 10, Color.Blue)
        画面(Sub(f)
               f.ComboBox出力画像種別.Text = "png"
               f.CheckBox縮小指示.Checked = True
               f.TextBox縮小枠.Text = ""
               f.CheckBox拡大拒否.Checked = False
               f.CheckBox透かしマーク指示.Checked = True
               f.TextBoxMarkFile.Text = ""
               f.TextBoxReadfolder.Text = ""
               f.TextBoxWriteFolder.Text = ""
               ' Each check clicks Run and demands exactly one message with that text. It also
               ' expects focus on the named field when one is given, and out still empty. The
               ' calls below fix one problem at a time, so their order is the order in which Form1
               ' checks.
               Dim 確認 = Sub(文 As String, 選択 As Control)
                            Assert.Equal({文}, メッセージ(Sub() f.Button実行.PerformClick()))
                            If 選択 IsNot Nothing Then Assert.Same(選択, f.ActiveControl)
                            Assert.Empty(Directory.GetFiles(Path.Combine(作業, "out")))
                        End Sub
               確認("縮小枠を指定してください", f.TextBox縮小枠)
               f.TextBox縮小枠.Text = "60"
               確認("透かしマーク画像ファイルを指定してください", f.TextBoxMarkFile)
               ' mark.txt exists but is not an image, so it clears this check. Its problem is
               ' reported only after both folders pass, as 透かしマーク画像ファイルが変です.
               f.TextBoxMarkFile.Text = Path.Combine(作業, "mark.txt")
               確認("処理対象フォルダを指定して下さい", Nothing)
               f.TextBoxReadfolder.Text = Path.Combine(作業, "none")
               確認("処理対象フォルダがありません", f.TextBoxReadfolder)
               f.TextBoxReadfolder.Text = Path.Combine(作業, "in")
               確認("保存フォルダを指定して下さい", Nothing)
               f.TextBoxWriteFolder.Text = Path.Combine(作業, "none")
               確認("保存フォルダがありません", f.TextBoxWriteFolder)
               f.TextBoxWriteFolder.Text = Path.Combine(作業, "out")
               確認("透かしマーク画像ファイルが変です", Nothing)

               f.TextBoxMarkFile.Text = Path.Combine(作業, "mark.png")
               ' With every field valid, the run shows no message at all; afterwards PictureBox2
               ' holds a 120x60 image and the title reports completion.
               Assert.Empty(メッセージ(Sub() f.Button実行.PerformClick()))
               Assert.True(File.Exists(Path.Combine(作業, "out", "a.png")))
               Assert.Equal(New Size(120, 60), f.PictureBox2.Image.Size)
               Assert.Equal("終了しました!", f.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub 読めない画像と保存できない画像はデスクトップのエラーファイルに書き残りを処理する()
        Dim 作業 As String = 作業フォルダ()
        ' This is a text file named .jpg that cannot be read as an image, and the error file must
        ' list it by its full path.
        Dim 壊れ As String = Path.Combine(作業, "in", "bad.jpg")
        File.WriteAllText(壊れ, "画像ではない")
        画像(Path.Combine(作業, "in", "good.png"), 10, 10, Color.Red)
        ' 保存先の out/sub/p.png はフォルダ p.png を写したフォルダなので、p.gif の保存は失敗する。
        Directory.CreateDirectory(Path.Combine(作業, "in", "sub", "p.png"))
        画像(Path.Combine(作業, "in", "sub", "p.gif"), 10, 10, Color.Red, ImageFormat.Gif)
        ' The launched process gets HOME set to 作業, so this folder is where its Desktop error file
        ' is expected.
        Directory.CreateDirectory(Path.Combine(作業, "Desktop"))

        一括実行(作業, Sub(行)
                    End Sub)

        ' good.png is still written, so neither failure stops the batch. With the empty settings
        ' action, the run keeps the png, no-mark, no-shrink row that 設定ファイル starts with.
        Assert.True(File.Exists(Path.Combine(作業, "out", "good.png")))
        ' Assert.Single also proves that one run writes all its errors into one file.
        Dim エラー As String = Assert.Single(Directory.GetFiles(Path.Combine(作業, "Desktop"), "WaterMark Error details*.txt"))
        Assert.Matches("WaterMark Error details\d{4}_\d{6}\.txt$", エラー)
        ' 保存の失敗は保存先と例外の 1 行のメッセージで、サブフォルダが先に処理される。
        Assert.Matches("^" & RegularExpressions.Regex.Escape("save failure:" & Path.Combine(作業, "out", "sub", "p.png") & vbNewLine) & ".+" &
                       RegularExpressions.Regex.Escape(vbNewLine & "異常画像:" & 壊れ & vbNewLine) & "$", File.ReadAllText(エラー))
    End Sub

End Class
