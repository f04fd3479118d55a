''' <summary>
''' Runs WaterMark.exe once in batch mode. A 20x10 blue mark at 10% of the 200-wide red image stays
''' 20x10 and is centred. So (100, 50) turns blue, (5, 5) stays red and the size is unchanged.
''' ReadFolder is also written back to set.xml.
''' </summary>
Public Class 起動テスト

    <Fact>
    Public Sub 一括実行で透かしを入れて保存し設定を書き残す()
        Dim 作業 As String = 作業フォルダ()
        画像(Path.Combine(作業, "in", "a.png"), 200, 100, Color.Red)
        画像(Path.Combine(作業, "mark.png"), 20, 10, Color.Blue)

        一括実行(作業, Sub(行)
                        行("透かしマーク指示") = True
                        行("マーク位置ix") = Form1.方位.中央
                        行("マークサイズ率") = 10
                    End Sub)

        Using b As Bitmap = 出力(作業, "a.png")
            Assert.Equal(New Size(200, 100), b.Size)
            Assert.Equal(Color.Blue.ToArgb, b.GetPixel(100, 50).ToArgb)
            Assert.Equal(Color.Red.ToArgb, b.GetPixel(5, 5).ToArgb)
        End Using
        Assert.Equal(Path.Combine(作業, "in"), 設定を読む(Path.Combine(作業, "set.xml"))("ReadFolder"))
    End Sub

End Class
