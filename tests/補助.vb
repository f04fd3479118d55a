' 画面のテストはどれも同じ WaterMarkSet.xml と Windows Forms を使うので、テストは一つずつ走らせる。
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' テストの下ごしらえ: 作業フォルダと画像を作り、設定ファイルを Dataset1 で書き、WaterMark.exe を Mono で起動する。
''' </summary>
Public Module 補助

    ' xunit がテストの dll を影の写しから読むので、WaterMark.exe は System.Resources.Extensions.dll と並ぶ元のフォルダで起動する。
    Public ReadOnly 実行ファイル As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WaterMark.exe")

    ''' <summary>in と out を持つ新しい作業フォルダ。起動した WaterMark の HOME(デスクトップの親)にもなる。</summary>
    Public Function 作業フォルダ() As String
        ' The GUID in N format is 32 hex digits, so each call gets its own folder under the temp
        ' path, with in and out already present.
        Dim 作業 As String = Path.Combine(Path.GetTempPath(), "WaterMarkTest" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(作業, "in"))
        Directory.CreateDirectory(Path.Combine(作業, "out"))
        Return 作業
    End Function

    ''' <summary>単色の画像を書く。</summary>
    Public Sub 画像(ファイル As String, 幅 As Integer, 高さ As Integer, 色 As Color, Optional 形式 As ImageFormat = Nothing)
        画像(ファイル, 幅, 高さ, Function(x, y) 色, 形式)
    End Sub

    ''' <summary>画素ごとの色を 色(x, y) で決めた画像を書く。</summary>
    Public Sub 画像(ファイル As String, 幅 As Integer, 高さ As Integer, 色 As Func(Of Integer, Integer, Color), Optional 形式 As ImageFormat = Nothing)
        ' Creates any missing parents, such as in/sub/deep; an existing folder is accepted.
        Directory.CreateDirectory(Path.GetDirectoryName(ファイル))
        Using b As New Bitmap(幅, 高さ)
            For x As Integer = 0 To 幅 - 1
                For y As Integer = 0 To 高さ - 1
                    ' 色 is called once per pixel with its x and y, so a single colour and a stripe
                    ' pattern go through the same path.
                    b.SetPixel(x, y, 色(x, y))
                Next
            Next
            ' The extension does not choose the format. Without 形式 every file is PNG, so a.jfif is
            ' JPEG only because the caller passes Jpeg.
            b.Save(ファイル, If(形式, ImageFormat.Png))
        End Using
    End Sub

    ''' <summary>設定ファイルを書く。png で保存、透かしも縮小もなしから始め、書かない項目は Nz の既定値になる。</summary>
    Public Function 設定ファイル(ファイル As String, 設定 As Action(Of DataRow)) As String
        Dim ds As New Dataset1
        ' Columns the caller does not set stay DBNull, and WriteXml leaves them out of the file.
        Dim 行 As DataRow = ds.Tables("定義").Rows.Add()
        行("画像種別") = "png"
        行("透かしマーク指示") = False
        行("縮小指示") = False
        設定(行)
        ' False truncates an existing file. UTF32 writes the same byte order mark that the form's
        ' own WaterMarkSet.xml is shown to start with.
        Using w As New StreamWriter(ファイル, False, Encoding.UTF32)
            ds.WriteXml(w)
        End Using
        Return ファイル
    End Function

    Public Function 設定を読む(ファイル As String) As DataRow
        Dim ds As New Dataset1
        Using r As New StreamReader(ファイル, Encoding.UTF32)
            ds.ReadXml(r)
        End Using
        ' Only the first row of 定義 is returned.
        Return ds.Tables("定義").Rows(0)
    End Function

    ''' <summary>WaterMark.exe を Mono で起動し、終わるのを待つ。</summary>
    Public Sub 起動(作業 As String, ParamArray 引数() As String)
        ' Every argument is wrapped in quotes and joined with " ", so paths with spaces stay whole
        ' and an empty /i still arrives as its own argument. For example, {"/sx.xml", "/i"}
        ' becomes "…WaterMark.exe" "/sx.xml" "/i".
        Dim psi As New ProcessStartInfo("mono", """" & 実行ファイル & """ """ & String.Join(""" """, 引数) & """")
        ' The EnvironmentVariables collection is applied only when UseShellExecute is False.
        psi.UseShellExecute = False
        psi.EnvironmentVariables("HOME") = 作業
        Using p As Process = Process.Start(psi)
            ' Waits at most 60 seconds, and the Using disposes only the Process object.
            Assert.True(p.WaitForExit(60000), "WaterMark.exe が終わらない")
        End Using
    End Sub

    ''' <summary>設定を書き、/s /i /o /m と /jb で作業フォルダの in を out へ一括処理する。</summary>
    Public Sub 一括実行(作業 As String, 設定 As Action(Of DataRow))
        起動(作業, "/s" & 設定ファイル(Path.Combine(作業, "set.xml"), 設定), "/i" & Path.Combine(作業, "in"), "/o" & Path.Combine(作業, "out"),
             "/m" & Path.Combine(作業, "mark.png"), "/jb")
    End Sub

    Public Function 出力(作業 As String, ファイル名 As String) As Bitmap
        ' The Bitmap holds the file open until it is disposed, so callers wrap it in Using before
        ' a later run overwrites the file.
        Return New Bitmap(Path.Combine(作業, "out", ファイル名))
    End Function

    ' このプロセスの Form1 は設定ファイルを WaterMark.exe の影の写しの横に置く。
    Public ReadOnly 設定xml As String = Path.Combine(Path.GetDirectoryName(GetType(Dataset1).Assembly.Location), "WaterMarkSet.xml")

    ''' <summary>Form1 をこのプロセスで開いて操作し、閉じる。WaterMarkSet.xml は消してから開くので Nz の既定値から始まる。</summary>
    Public Sub 画面(操作 As Action(Of Form1), Optional 設定を消す As Boolean = True)
        ' File.Delete does nothing when the file is already gone.
        If 設定を消す Then File.Delete(設定xml)
        Using f As New Form1
            f.Show()
            ' DoEvents runs pending messages, such as Load, before the test touches any controls.
            Application.DoEvents()
            操作(f)
            ' Close runs the form's closing path before Using disposes it; the settings test
            ' relies on that path to write WaterMarkSet.xml.
            f.Close()
        End Using
    End Sub

    ''' <summary>
    ''' 操作の間に開いたダイアログ (Mono では Form) ごとに 応答 を呼ぶ。応答 はダイアログを閉じる。
    ''' 応答 が失敗したダイアログは閉じてから失敗を伝える。Mono では開いたままのダイアログが後のテストを止める。
    ''' </summary>
    Public Sub ダイアログ(操作 As Action, 応答 As Action(Of Form))
        Dim 失敗 As Exception = Nothing
        ' 操作 blocks inside ShowDialog or MessageBox, whose own message loop keeps this 50 ms Timer
        ' ticking, so 応答 runs while the dialog is up.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   ' ToList copies the open forms first because 応答 closes them,
                                   ' which changes OpenForms during the loop.
                                   For Each 箱 As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList
                                       Try
                                           応答(箱)
                                       Catch ex As Exception
                                           失敗 = ex
                                           箱.Close()
                                       End Try
                                   Next
                               End Sub
            t.Start()
            操作()
        End Using
        ' A failure is rethrown only after 操作 returns, outside the message loop. If several
        ' dialogs fail, only the last exception survives.
        If 失敗 IsNot Nothing Then Throw 失敗
    End Sub

    Public Sub 押す(箱 As Form, 文字 As String)
        ' First throws when no control has that exact text, and the cast assumes the match is a
        ' Button.
        CType(箱.Controls.Cast(Of Control).First(Function(c) c.Text = 文字), Button).PerformClick()
    End Sub

    ''' <summary>操作の間に出たメッセージボックス (Mono の MessageBoxForm) の本文を集め、ボタンの文字で押して閉じる。</summary>
    Public Function メッセージ(操作 As Action, Optional ボタン As String = "OK") As List(Of String)
        ' The texts come from MessageBoxForm's private field msgbox_text, read by reflection, and
        ' are collected in the order the boxes appeared.
        Dim 本文 As New List(Of String)
        ダイアログ(操作, Sub(箱)
                           本文.Add(CStr(箱.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(箱)))
                           押す(箱, ボタン)
                       End Sub)
        Return 本文
    End Function

    ''' <summary>人がクリックやドロップをしたときのように、部品の保護されたイベントメソッドを呼ぶ。</summary>
    Public Sub 発生(部品 As Object, メソッド As String, 引数 As EventArgs)
        部品.GetType.GetMethod(メソッド, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(部品, {引数})
    End Sub

End Module
