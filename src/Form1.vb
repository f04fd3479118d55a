' Runs a batch job over a tree of image folders. Each picture may get a partly transparent mark
' image drawn on it and may be rescaled to fit a frame. It is then saved into a matching folder
' tree in the chosen format. Settings live in the single row of the DataSet table "定義", read from
' a UTF-32 XML file at load and written back at close; command-line switches can replace the
' settings path, the folders and the mark file, and /j runs the job unattended and then closes.
' 実行処理 copies the controls into fields and checks them, then DirRtn walks the folders and calls
' MakeStampFile once per image; 縮小率計算 and get補間種別 read those same fields. Per-file errors are
' gathered in ErrMsgString and written to a text file on the desktop, and the stop flag set by the
' closing handler is polled between files.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Text
Imports System.ComponentModel

Public Class Form1

    ''' <summary>
    ''' A bare name with no backslash is resolved against the application folder in DataSetRead; the
    ''' /s switch replaces it before that happens.
    ''' </summary>
    Dim 設定xml As String = "WaterMarkSet.xml"
    Dim MarkFilePath As String
    Dim setrow As DataRow
    Dim btmMK As Bitmap
    ''' <summary>
    ''' The fields from here down are a copy of the controls, taken in 実行処理, so the per-file
    ''' routines read fixed values for the whole run.
    ''' </summary>
    Dim 透かしマーク指示 As Boolean
    ''' <summary>
    ''' Holds the percent from NumericUpDown表示率 times 0.01, so 50 becomes 0.5; MakeStampFile uses it
    ''' as the alpha factor of the mark.
    ''' </summary>
    Dim 表示率 As Single
    Dim マーク位置ix As Integer
    Dim マークサイズ率 As Single
    Dim jpg品質 As Integer
    Dim 縮小指示 As Boolean
    ''' <summary>
    ''' Frame size in pixels taken with Val from the text box, so "800px" gives 800 and non-numeric
    ''' text gives 0; 0 or less stops a run that has resizing switched on.
    ''' </summary>
    Dim 縮小枠 As Integer
    ''' <summary>
    ''' 実行中 is true only while DirRtn runs; Form1_Closing sets 中断指示 then, and the folder loops check
    ''' it after every DoEvents.
    ''' </summary>
    Dim 実行中 As Boolean
    Dim 中断指示 As Boolean
    Dim 補間方法ix As Integer
    Dim 拡大拒否 As Boolean
    Dim 縮小枠型ix As Integer

    ''' <summary>
    ''' Text of failed loads, marks and saves, with ErrCounter counting them; both are cleared at
    ''' the start of each run.
    ''' </summary>
    Dim ErrMsgString As New StringBuilder
    Dim ErrCounter As Integer
    Dim 画像種別 As String
    ''' <summary>
    ''' Empty means interactive; /j stores "j" plus its value, so "/jt" hides the window to the
    ''' tray, "/jb" only minimizes it, and any non-empty value still runs once and closes.
    ''' </summary>
    Dim 実行種別 As String = ""
    ''' <summary>
    ''' SelectedIndex of ComboBox縮小枠型 is read as this order, so its members must follow the combo
    ''' box items.
    ''' </summary>
    Enum 枠型
        正方形内
        横幅指定
        縦幅指定
        対角線長
    End Enum
    ''' <summary>
    ''' ComboBox位置.SelectedIndex is compared against this order. 下 and 上 set only the vertical
    ''' position, 左 and 右 only the horizontal one, and 中央 matches neither Select, so it stays
    ''' centred.
    ''' </summary>
    Enum 方位
        下
        上
        左
        右
        左下
        右下
        左上
        右上
        中央
    End Enum
    ''' <summary>
    ''' get補間種別 maps ComboBox補間方法.SelectedIndex through this order. An index with no member gives
    ''' Default.
    ''' </summary>
    Enum 補間
        Low
        NearestNeighbor
        Bilinear
        Bicubic
        HighQualityBilinear
        HighQualityBicubic
        High
    End Enum

    ''' <summary>
    ''' Parses the arguments before DataSetRead so that /s can point at another settings file;
    ''' folders and mark path given on the command line are applied after the stored values, so they
    ''' win.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, _
          ByVal e As System.EventArgs) _
          Handles MyBase.Load

        Dim MarkPath As String = ""
        Dim ReadFolder As String = ""
        Dim WriteFolder As String = ""
        For Each com As String In My.Application.CommandLineArgs

            ' A switch and its value are written with no space between them, so "/iC:\pics" gives
            ' "C:\pics".
            Dim para As String = com.Substring(2)

            ' The switch letter is matched without regard to case, and unknown switches are
            ' ignored.
            Select Case com.Substring(0, 2).ToLower
                Case "/s"

                    設定xml = para

                Case "/m"
                    MarkPath = para

                Case "/i"
                    ReadFolder = para
                Case "/o"
                    WriteFolder = para

                Case "/j"
                    実行種別 = "j" & para

            End Select

        Next

        DataSetRead()


        ' The Nz helpers supply defaults for DBNull columns, as on the blank row DataSetRead adds
        ' when no file exists.
        TextBoxReadfolder.Text = setrow.Item("ReadFolder").ToString
        TextBoxWriteFolder.Text = setrow.Item("WriteFolder").ToString
        TextBoxMarkFile.Text = setrow.Item("MarkFile").ToString
        NumericUpDown表示率.Value = Nz100(setrow.Item("表示率"))
        ComboBox位置.SelectedIndex = Nz0(setrow.Item("マーク位置ix"))
        ComboBox出力画像種別.Text = setrow.Item("画像種別").ToString
        jpg画像品質.Value = Nz100(setrow.Item("jpg品質"))
        CheckBox透かしマーク指示.Checked = NzTrue(setrow.Item("透かしマーク指示"))
        CheckBox縮小指示.Checked = NzTrue(setrow.Item("縮小指示"))
        TextBox縮小枠.Text = setrow.Item("縮小枠").ToString
        NumericUpDownマークサイズ.Value = Nz100(setrow.Item("マークサイズ率"))
        ComboBox補間方法.SelectedIndex = Nz0(setrow.Item("補間方法ix"))
        CheckBox拡大拒否.Checked = NzTrue(setrow.Item("拡大拒否"))
        ComboBox縮小枠型.SelectedIndex = Nz0(setrow.Item("縮小枠型ix"))
        Visible設定()

        If ReadFolder <> "" Then
            TextBoxReadfolder.Text = ReadFolder
        End If
        If WriteFolder <> "" Then
            TextBoxWriteFolder.Text = WriteFolder
        End If
        If MarkPath <> "" Then
            TextBoxMarkFile.Text = MarkPath
        End If
    End Sub

    ''' <summary>
    ''' Runs after the form is on screen. In "jt" mode the window leaves the taskbar and the tray
    ''' icon is the only way back to it. 実行処理 runs synchronously and Close follows even when a check
    ''' inside it stopped the run with a message.
    ''' </summary>
    Private Sub Form1_Shown(ByVal sender As System.Object, _
          ByVal e As System.EventArgs) _
          Handles MyBase.Shown
        Select Case 実行種別.ToLower
            Case "jt"
                WindowState = FormWindowState.Minimized
                ShowInTaskbar = False
                NotifyIcon1.Visible = True
            Case "jb"
                WindowState = FormWindowState.Minimized
        End Select
        If 実行種別 <> "" Then
            実行処理()
            Close()

        End If

    End Sub

    ''' <summary>
    ''' During a run closing is always cancelled; answering Yes only raises the stop flag, DirRtn
    ''' unwinds at its next check, and the user must close again.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As System.Object, _
          ByVal e As _
          System.ComponentModel.CancelEventArgs) _
          Handles MyBase.Closing

        If 実行中 Then
            If MsgBox(My.Resources.実行中です処理を中断しますか, MsgBoxStyle.YesNo, My.Resources.終了確認) = MsgBoxResult.Yes Then
                中断指示 = True
            End If
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Copies every control back into the settings row before DataSetWrite, so the next start
    ''' restores the same state.
    ''' </summary>
    Private Sub Form1_Closed(ByVal sender As System.Object, _
          ByVal e As System.EventArgs) _
          Handles MyBase.Closed
        setrow.Item("ReadFolder") = TextBoxReadfolder.Text
        setrow.Item("WriteFolder") = TextBoxWriteFolder.Text
        setrow.Item("MarkFile") = TextBoxMarkFile.Text
        setrow.Item("表示率") = NumericUpDown表示率.Value
        setrow.Item("マーク位置ix") = ComboBox位置.SelectedIndex
        setrow.Item("画像種別") = ComboBox出力画像種別.Text
        setrow.Item("jpg品質") = jpg画像品質.Value
        setrow.Item("透かしマーク指示") = CheckBox透かしマーク指示.Checked
        setrow.Item("縮小指示") = CheckBox縮小指示.Checked
        setrow.Item("縮小枠") = TextBox縮小枠.Text
        setrow.Item("マークサイズ率") = NumericUpDownマークサイズ.Value
        setrow.Item("補間方法ix") = ComboBox補間方法.SelectedIndex
        setrow.Item("拡大拒否") = CheckBox拡大拒否.Checked
        setrow.Item("縮小枠型ix") = ComboBox縮小枠型.SelectedIndex


        Me.Button実行.Select()
        DataSetWrite()
        NotifyIcon1.Visible = False

    End Sub

    ''' <summary>
    ''' Leaves setrow pointing at row 0 of "定義"; when no file exists, a blank row is added so that
    ''' row always exists, and the title bar reports the missing file.
    ''' </summary>
    Private Sub DataSetRead()

        If 設定xml.IndexOf("\") < 0 Then
            設定xml = IO.Path.Combine(My.Application.Info.DirectoryPath, 設定xml)
        End If
        If IO.File.Exists(設定xml) Then
            ' UTF-32 here must match the encoding DataSetWrite uses, or the file will not read
            ' back.
            Using objXmlRead As StreamReader = New StreamReader(設定xml, Encoding.UTF32)
                Dataset11.ReadXml(objXmlRead)

            End Using
        Else
            Me.Text = My.Resources.設定ファイル & ":" & 設定xml & "  " & My.Resources.が存在しません
            Dataset11.Tables("定義").Rows.Add()
        End If

        ' Marks the loaded or added row as unchanged.
        Dataset11.AcceptChanges()
        setrow = Dataset11.Tables("定義").Rows(0)

    End Sub
    ''' <summary>
    ''' Overwrites the whole settings file; a failure is only shown in the title bar.
    ''' </summary>
    Private Sub DataSetWrite()


        Try
            Using objXmlWrite As StreamWriter = New StreamWriter(設定xml, False, Encoding.UTF32)

                Dataset11.WriteXml(objXmlWrite)

            End Using
        Catch ex As Exception
            Me.Text = ex.Message
        End Try

    End Sub

    Private Sub Button実行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button実行.Click
        実行処理()
    End Sub
    ''' <summary>
    ''' Snapshots the controls, stops with a message on the first failed check, then disables the
    ''' form, runs DirRtn and restores the form. The mark bitmap is opened once and shared by every
    ''' file.
    ''' </summary>
    Private Sub 実行処理()
        ErrMsgString.Length = 0
        ErrCounter = 0
        透かしマーク指示 = CheckBox透かしマーク指示.Checked
        表示率 = System.Convert.ToDouble(NumericUpDown表示率.Value) * 0.01
        マーク位置ix = ComboBox位置.SelectedIndex
        jpg品質 = System.Convert.ToInt32(jpg画像品質.Value)
        画像種別 = ComboBox出力画像種別.Text
        MarkFilePath = Nzs(TextBoxMarkFile.Text)
        縮小指示 = CheckBox縮小指示.Checked
        縮小枠 = Val(TextBox縮小枠.Text)
        マークサイズ率 = System.Convert.ToSingle(NumericUpDownマークサイズ.Value)
        補間方法ix = ComboBox補間方法.SelectedIndex

        拡大拒否 = CheckBox拡大拒否.Checked
        縮小枠型ix = ComboBox縮小枠型.SelectedIndex

        If 縮小指示 And 縮小枠 <= 0 Then
            TextBox縮小枠.Select()
            MsgBox(My.Resources.縮小枠を指定してください)
            Exit Sub
        End If

        If 透かしマーク指示 AndAlso MarkFilePath = "" Then
            TextBoxMarkFile.Select()
            MsgBox(My.Resources.透かしマーク画像ファイルを指定してください)
            Exit Sub
        End If

        If TextBoxReadfolder.Text = "" Then
            MsgBox(My.Resources.処理対象フォルダを指定して下さい)
            Exit Sub
        ElseIf IO.Directory.Exists(TextBoxReadfolder.Text) = False Then
            TextBoxReadfolder.Select()
            MsgBox(My.Resources.処理対象フォルダがありません)
            Exit Sub
        End If

        If TextBoxWriteFolder.Text = "" Then
            MsgBox(My.Resources.保存フォルダを指定して下さい)
            Exit Sub
        ElseIf IO.Directory.Exists(TextBoxWriteFolder.Text) = False Then
            TextBoxWriteFolder.Select()
            MsgBox(My.Resources.保存フォルダがありません)
            Exit Sub
        End If

        ' A mark file that is missing or not a readable image stops the run before any folder is
        ' touched.
        If 透かしマーク指示 Then
            Try

                btmMK = New Bitmap(MarkFilePath)
            Catch ex As Exception
                MsgBox(My.Resources.透かしマーク画像ファイルが変です)
                Exit Sub
            End Try
        End If

        Button実行.Visible = False
        実行中 = True
        中断指示 = False

        ' Only the top-level controls are switched off; controls inside containers follow their
        ' container.
        Dim ct As Control
        For Each ct In Me.Controls
            ct.Enabled = False
        Next

        ' Processing runs on the UI thread; the DoEvents calls inside DirRtn keep the window
        ' painting and the close button working.
        DirRtn(TextBoxReadfolder.Text, TextBoxWriteFolder.Text)
        If 透かしマーク指示 Then btmMK.Dispose()
        実行中 = False
        Me.Text = My.Resources.終了しました

        ' The error log is named with the current time so runs do not overwrite each other; a
        ' failure to write it is ignored.
        If ErrMsgString.Length > 0 Then
            Me.Text = My.Resources.エラー件数 & ":" & CStr(ErrCounter)
            Dim filePath As String = IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "WaterMark Error details" & Format(Now(), "MMdd_HHmmss") & ".txt")

            Try

                Using sw As New StreamWriter(filePath)
                    sw.Write(ErrMsgString.ToString)
                End Using
            Catch ex As Exception

            End Try
        End If

        Me.Enabled = True
        Button実行.Visible = True
        For Each ct In Me.Controls
            ct.Enabled = True
        Next
    End Sub
    ''' <summary>
    ''' Recurses depth-first, subfolders before files, and builds the output tree from the source
    ''' folder names.
    ''' </summary>
    Private Sub DirRtn(ByVal dirName As String, ByVal WriteDir As String)

        ' MkDir creates one level only, which is enough here: the top output folder was checked in
        ' 実行処理 and each deeper one is created by the caller's level first.
        If Dir(WriteDir, FileAttribute.Directory) = "" Then
            MkDir(WriteDir)
        End If

        Dim fol As String
        Dim fils() As String
        Dim fols() As String
        Dim 種別 As String
        Dim fil As String
        Dim wfn As String
        fols = IO.Directory.GetDirectories(dirName)
        For Each fol In fols
            Application.DoEvents()
            If 中断指示 Then
                Exit For
            End If
            DirRtn(fol, IO.Path.Combine(WriteDir, IO.Path.GetFileName(fol)))
        Next
        fils = IO.Directory.GetFiles(dirName)
        For Each fil In fils
            Application.DoEvents()
            If 中断指示 Then
                Exit For
            End If
            種別 = IO.Path.GetExtension(fil)
            種別 = Mid(種別, 2)
            種別 = 種別.ToLower
            ' Folds extension aliases together, so "photo.JPEG" counts as "jpg"; files whose kind
            ' is not in the next list are skipped silently.
            Select Case 種別
                Case "jpeg", "jpe", "jfif"
                    種別 = "jpg"
                Case "tiff"
                    種別 = "tif"
            End Select
            Select Case 種別
                Case "jpg", "gif", "bmp", "tif", "png", "wmf", "ico", "emf"
                Case Else
                    Continue For
            End Select
            ' When the output type equals the source kind the original file name is kept,
            ' extension included; otherwise it is swapped, so "a.png" with jpg output becomes
            ' "a.jpg".
            If 画像種別 = 種別 Then
                wfn = IO.Path.GetFileName(fil)
            Else
                wfn = IO.Path.GetFileNameWithoutExtension(fil) & "." & 画像種別
            End If
            MakeStampFile(fil, IO.Path.Combine(WriteDir, wfn))
        Next
    End Sub
    ''' <summary>
    ''' Loads one picture, shows a preview, draws the mark if asked, rescales if asked, and saves.
    ''' Each failure adds to ErrMsgString and ErrCounter so the batch goes on.
    ''' </summary>
    Private Sub MakeStampFile(ByVal btmPath As String, ByVal MakeFilePath As String)
        Dim wx As Integer
        Dim wy As Integer

        Dim btm As Bitmap

        Try
            ' A Bitmap opened from a path keeps the file locked until it is disposed.
            btm = New Bitmap(btmPath)

        Catch ex As Exception
            ErrMsgString.Append(My.Resources.異常画像 & ":" & btmPath & vbNewLine)
            ErrCounter = ErrCounter + 1
            Exit Sub
        End Try
        wx = btm.Width
        wy = btm.Height
        Dim btm2 As Bitmap
        Dim g As Graphics
        ' A GIF loads with indexed pixels, which Graphics.FromImage cannot draw on, so it is first
        ' copied into a new full-colour bitmap of the same size; disposing the copy source also
        ' releases the file.
        If 透かしマーク指示 And IO.Path.GetExtension(btmPath).ToLower = ".gif" Then
            btm2 = btm
            btm = New Bitmap(wx, wy)
            g = Graphics.FromImage(btm)
            g.DrawImage(btm2, 0, 0, wx, wy)
            g.Dispose()
            btm2.Dispose()
        End If
        Dim mag As Double
        ' The preview uses the same frame rule with a 120-pixel frame; with the square frame a
        ' 1200x800 picture becomes 120x80.
        mag = 縮小率計算(wx, wy, 120)
        Dim imOut As Image

        ' A side that rounds to 0, as on a 600x2 picture, is kept at 1 pixel.
        imOut = btm.GetThumbnailImage(Math.Max(1, wx * mag), Math.Max(1, wy * mag), Nothing, New System.IntPtr)

        PictureBox2.Image = imOut
        PictureBox2.Refresh()

        ' The title bar shows the current output path as progress.
        Me.Text = MakeFilePath
        Dim cx As Integer '指定画像横幅
        Dim cy As Integer '指定画像縦幅
        If 透かしマーク指示 Then
            ' Keeps the RGB channels unchanged and scales alpha by 表示率, so 0.3 draws the mark at
            ' 30% of its own opacity and keeps its transparent areas.
            Dim cm As New ColorMatrix
            cm.Matrix00 = 1.0F
            cm.Matrix11 = 1.0F
            cm.Matrix22 = 1.0F

            cm.Matrix33 = 表示率

            cm.Matrix44 = 1.0F

            Dim ia As New ImageAttributes
            ia.SetColorMatrix(cm)
            Dim mx As Integer
            Dim my2 As Integer
            Try
                g = Graphics.FromImage(btm)
                mx = btmMK.Width
                my2 = btmMK.Height
                ' A rate of 0 draws the mark at its own pixel size. Otherwise the mark's longer
                ' side becomes that percent of the picture's longer side: a 2000x1500 picture at
                ' 20% makes a 200x50 mark 400x100.
                If マークサイズ率 = 0 Then
                    cx = mx
                    cy = my2
                Else
                    Dim mbairitsu As Single
                    mbairitsu = Math.Max(wx, wy) * マークサイズ率 * 0.01 / (Math.Max(mx, my2))
                    cx = CInt(mx * mbairitsu)
                    cy = CInt(my2 * mbairitsu)
                End If
                '位置調整
                Dim pos_x As Integer = CInt(wx * 0.5 - cx * 0.5)
                Dim pos_y As Integer = CInt(wy * 0.5 - cy * 0.5)

                Select Case マーク位置ix
                    Case 方位.左, 方位.左下, 方位.左上
                        pos_x = 0
                    Case 方位.右, 方位.右下, 方位.右上
                        pos_x = wx - cx
                End Select

                Select Case マーク位置ix
                    Case 方位.上, 方位.左上, 方位.右上
                        pos_y = 0
                    Case 方位.下, 方位.左下, 方位.右下
                        pos_y = wy - cy

                End Select
                ' The same interpolation setting is used for scaling the mark and for the resize
                ' below.
                g.InterpolationMode = get補間種別()
                g.DrawImage(btmMK, _
                        New Rectangle(pos_x, pos_y, cx, cy), _
                        0, 0, mx, my2, _
                        GraphicsUnit.Pixel, ia)

                g.Dispose()


            Catch ex As Exception
                ' If marking fails, the picture is still resized and saved without the mark.
                ErrMsgString.Append("mark  failure:" & btmPath & vbNewLine & ex.Message)
                ErrCounter = ErrCounter + 1
            End Try
        End If
        ' The resize works from the original size; cx and cy are reset here, so the mark size no
        ' longer matters.
        If 縮小指示 Then
            cx = wx
            cy = wy
            mag = 縮小率計算(cx, cy, 縮小枠)

        Else
            mag = 1.0
        End If
        Dim btmNew As Bitmap
        ' When the factor is exactly 1.0, no new bitmap is made and the source bitmap is saved.
        ' With the square frame at 800, a 4000x3000 picture gets factor 0.2 and becomes 800x600,
        ' and no side drops below 1 pixel.
        If mag <> 1.0 Then
            cx = Math.Max(1, CInt(cx * mag))
            cy = Math.Max(1, CInt(cy * mag))

            btmNew = New Bitmap(cx, cy)

            g = Graphics.FromImage(btmNew)

            g.InterpolationMode = get補間種別()
            g.DrawImage(btm, 0, 0, cx, cy)
            g.Dispose()

        Else
            btmNew = Nothing
        End If
        ' A save that fails, e.g. on a target that is in use, is logged and the run goes on.
        Try
            ' JPEG is written through the encoder found by its MIME type, with quality from jpg品質.
            If 画像種別 = "jpg" Then
                Dim eps As New System.Drawing.Imaging.EncoderParameters(1)
                Dim ep As New System.Drawing.Imaging.EncoderParameter( _
                    System.Drawing.Imaging.Encoder.Quality, jpg品質)
                eps.Param(0) = ep
                Dim ici As System.Drawing.Imaging.ImageCodecInfo

                For Each ici In System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
                    If ici.MimeType = "image/jpeg" Then

                        If mag = 1.0 Then
                            btm.Save(MakeFilePath, ici, eps)
                        Else
                            btmNew.Save(MakeFilePath, ici, eps)
                        End If
                        Exit For
                    End If
                Next
            Else
                Dim inf As ImageFormat

                ' Any other 画像種別 leaves inf empty, so no file is written and nothing is logged.
                Select Case 画像種別
                    Case "bmp"
                        inf = ImageFormat.Bmp
                    Case "gif"
                        inf = ImageFormat.Gif
                    Case "tif"
                        inf = ImageFormat.Tiff
                    Case "png"
                        inf = ImageFormat.Png
                    Case Else
                        inf = Nothing
                End Select
                If Not IsNothing(inf) Then
                    If mag = 1.0 Then
                        btm.Save(MakeFilePath, inf)
                    Else
                        btmNew.Save(MakeFilePath, inf)

                    End If

                End If

            End If
        Catch ex As Exception
            ErrMsgString.Append("save failure:" & MakeFilePath & vbNewLine & ex.Message & vbNewLine)
            ErrCounter = ErrCounter + 1
        End Try

        ' Disposing the source bitmap releases its file; btmNew exists only when the factor was
        ' not 1.0.
        btm.Dispose()
        If mag <> 1.0 Then btmNew.Dispose()

    End Sub

    ''' <summary>
    ''' No selection (index -1) or any index outside 補間 gives InterpolationMode.Default.
    ''' </summary>
    Private Function get補間種別() As InterpolationMode
        Select Case 補間方法ix
            Case 補間.Low
                Return InterpolationMode.Low
            Case 補間.NearestNeighbor
                Return InterpolationMode.NearestNeighbor
            Case 補間.Bilinear
                Return InterpolationMode.Bilinear
            Case 補間.Bicubic
                Return InterpolationMode.Bicubic
            Case 補間.HighQualityBilinear
                Return InterpolationMode.HighQualityBilinear
            Case 補間.HighQualityBicubic
                Return InterpolationMode.HighQualityBicubic
            Case 補間.High
                Return InterpolationMode.High
            Case Else
                Return InterpolationMode.Default
        End Select

    End Function
    ''' <summary>
    ''' Returns the factor that fits x by y into the frame chosen by 縮小枠型ix. Width 1000 with 横幅指定
    ''' and frame 500 gives 0.5; 3000x4000 with 対角線長 and frame 1000 gives 1000/5000 = 0.2; the
    ''' default square rule uses the longer side. 拒否 caps the factor at 1, so smaller pictures keep
    ''' their size.
    ''' </summary>
    Private Function 縮小率計算(ByVal x As Integer, ByVal y As Integer, ByVal 枠幅 As Integer) As Double
        Dim wari As Double
        Select Case 縮小枠型ix
            Case 枠型.横幅指定
                wari = 枠幅 / x
            Case 枠型.縦幅指定
                wari = 枠幅 / y
            Case 枠型.対角線長
                wari = Math.Sqrt(枠幅 * 枠幅 / (x * x + y * y))
            Case Else
                wari = 枠幅 / (Math.Max(x, y))
        End Select
        If 拡大拒否 Then
            wari = Math.Min(1, wari)
        End If
        Return wari
    End Function
    ''' <summary>
    ''' The dialog result is not checked; the box takes SelectedPath, which was preset from the box
    ''' itself.
    ''' </summary>
    Private Sub ButtonReadFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReadFolder.Click
        With FolderBrowserDialog1
            .Description = My.Resources.処理対象の画像フォルダを指定してください
            .SelectedPath = TextBoxReadfolder.Text
            .ShowDialog()

            TextBoxReadfolder.Text = .SelectedPath
        End With
    End Sub

    Private Sub ButtonWriteFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWriteFolder.Click
        With FolderBrowserDialog1
            .Description = My.Resources.保存フォルダを指定して下さい
            .SelectedPath = TextBoxWriteFolder.Text
            .ShowDialog()

            TextBoxWriteFolder.Text = .SelectedPath
        End With
    End Sub


    ''' <summary>
    ''' The filter offers GIF and PNG first and all files second; the chosen name is copied back in
    ''' the same way.
    ''' </summary>
    Private Sub ButtonMarkFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMarkFile.Click
        With OpenFileDialog1
            .Title = My.Resources.透かし画像ファイルを選択してください
            .Filter = "GIF,PNGファイル(*.gif;*.png)|*.gif;*.png|All(*.*)|*.*"
            .FileName = TextBoxMarkFile.Text
            .ShowDialog()

            TextBoxMarkFile.Text = .FileName
        End With
    End Sub
    Private Function Nzs(ByVal a As Object) As String
        If IsDBNull(a) Then
            Return ""
        Else
            Return CStr(a)
        End If
    End Function
    ''' <summary>
    ''' Gives 100 for DBNull, otherwise Val of the stored value narrowed to Integer.
    ''' </summary>
    Private Function Nz100(ByVal a As Object) As Integer
        If IsDBNull(a) Then
            Return 100
        Else
            Return Val(a)
        End If
    End Function
    Private Function Nz0(ByVal a As Object) As Integer
        If IsDBNull(a) Then
            Return 0
        Else
            Return Val(a)
        End If
    End Function
    ''' <summary>
    ''' Returns an Integer, so True comes back as -1; Checked reads any non-zero value as True.
    ''' </summary>
    Private Function NzTrue(ByVal a As Object) As Integer
        If IsDBNull(a) Then
            Return True
        Else
            Return a
        End If
    End Function

    Private Sub ComboBox出力画像種別_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox出力画像種別.SelectedIndexChanged
        Visible設定()
    End Sub
    Private Sub CheckBox縮小指示_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox縮小指示.CheckedChanged
        Visible設定()
    End Sub
    Private Sub CheckBox透かしマーク指示_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox透かしマーク指示.CheckedChanged
        Visible設定()
    End Sub
    ''' <summary>
    ''' The quality box shows only for "jpg" output, the frame controls only when resizing, the mark
    ''' controls only when marking, and the interpolation choice when either is on.
    ''' </summary>
    Private Sub Visible設定()
        jpg画像品質.Visible = (ComboBox出力画像種別.Text = "jpg")
        Labeljpg画像品質.Visible = jpg画像品質.Visible

        Dim w As Boolean = CheckBox縮小指示.Checked
        TextBox縮小枠.Visible = w
        Labelピクセル.Visible = w
        CheckBox拡大拒否.Visible = w
        ComboBox縮小枠型.Visible = w

        Dim x As Boolean = CheckBox透かしマーク指示.Checked
        Label透かしマーク位置.Visible = x
        ComboBox位置.Visible = x
        Label透かし表示度.Visible = x
        LabelPs.Visible = x
        Label透かし表示サイズ率.Visible = x
        NumericUpDown表示率.Visible = x
        NumericUpDownマークサイズ.Visible = x
        Label7Ps.Visible = x
        Label透かし画像ファイル.Visible = x
        TextBoxMarkFile.Visible = x
        ButtonMarkFile.Visible = x

        ComboBox補間方法.Visible = w Or x


    End Sub


    Private Sub TextBoxReadfolder_DragDrop(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles TextBoxReadfolder.DragDrop

        ' Only the first dropped path is used, taken as it is.
        Dim FileName As String() = _
            CType(e.Data.GetData(DataFormats.FileDrop, False), String())

        If 0 < FileName.Length Then


            TextBoxReadfolder.Text = FileName(0)

        End If
    End Sub

    Private Sub TextBoxReadfolder_DragEnter(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles TextBoxReadfolder.DragEnter

        EffectSet(e)

    End Sub

    Private Sub TextBoxMarkFile_DragDrop(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles TextBoxMarkFile.DragDrop

        Dim FileName As String() = _
            CType(e.Data.GetData(DataFormats.FileDrop, False), String())

        If 0 < FileName.Length Then


            TextBoxMarkFile.Text = FileName(0)

        End If
    End Sub

    Private Sub TextBoxMarkFile_DragEnter(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles TextBoxMarkFile.DragEnter


        EffectSet(e)

    End Sub
    Private Sub TextBoxWriteFolder_DragDrop(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles TextBoxWriteFolder.DragDrop

        Dim FileName As String() = _
            CType(e.Data.GetData(DataFormats.FileDrop, False), String())

        If 0 < FileName.Length Then


            TextBoxWriteFolder.Text = FileName(0)

        End If
    End Sub

    Private Sub TextBoxWriteFolder_DragEnter(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles TextBoxWriteFolder.DragEnter

        EffectSet(e)

    End Sub
    ''' <summary>
    ''' The drop is accepted only when the drag carries file paths; the three text boxes share it.
    ''' </summary>
    Public Sub EffectSet(ByVal e As System.Windows.Forms.DragEventArgs)
        'フォーマットはファイル（FileDrop）
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    ''' <summary>
    ''' In tray mode this brings the window back.
    ''' </summary>
    Private Sub NotifyIcon1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        WindowState = FormWindowState.Normal
        Activate()

    End Sub

    Private Sub ComboBox位置_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox位置.SelectedIndexChanged

    End Sub


    Private Sub LabeVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabeVersion.Click
        ProcessStart("http://www.softsite.example/soft/")
    End Sub


    ''' <summary>
    ''' Hands the string to the shell, so a folder opens in the file browser and an address in the
    ''' default browser; a failure is shown with its message.
    ''' </summary>
    Public Sub ProcessStart(ByVal exePath As String)
        Try

            System.Diagnostics.Process.Start(exePath)
        Catch ex As Exception

            MsgBox(exePath & vbNewLine & ex.Message, , "Process Start")

        End Try
    End Sub

    ''' <summary>
    ''' Clicking the label opens the output folder; Label1 below opens the input folder.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ProcessStart(TextBoxWriteFolder.Text)
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ProcessStart(TextBoxReadfolder.Text)
    End Sub

    Private Sub CheckBox拡大可能_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox拡大拒否.CheckedChanged, CheckBox拡大可能.CheckedChanged

    End Sub
End Class
