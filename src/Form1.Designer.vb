<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TextBoxReadfolder = New System.Windows.Forms.TextBox()
        Me.TextBoxWriteFolder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonReadFolder = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ButtonWriteFolder = New System.Windows.Forms.Button()
        Me.Label透かし画像ファイル = New System.Windows.Forms.Label()
        Me.TextBoxMarkFile = New System.Windows.Forms.TextBox()
        Me.ButtonMarkFile = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button実行 = New System.Windows.Forms.Button()
        Me.Label透かし表示度 = New System.Windows.Forms.Label()
        Me.LabelPs = New System.Windows.Forms.Label()
        Me.ComboBox位置 = New System.Windows.Forms.ComboBox()
        Me.Label透かしマーク位置 = New System.Windows.Forms.Label()
        Me.jpg画像品質 = New System.Windows.Forms.NumericUpDown()
        Me.Labeljpg画像品質 = New System.Windows.Forms.Label()
        Me.ComboBox出力画像種別 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NumericUpDown表示率 = New System.Windows.Forms.NumericUpDown()
        Me.TextBox縮小枠 = New System.Windows.Forms.TextBox()
        Me.Labelピクセル = New System.Windows.Forms.Label()
        Me.CheckBox縮小指示 = New System.Windows.Forms.CheckBox()
        Me.Label7Ps = New System.Windows.Forms.Label()
        Me.Label透かし表示サイズ率 = New System.Windows.Forms.Label()
        Me.ComboBox補間方法 = New System.Windows.Forms.ComboBox()
        Me.ComboBox縮小枠型 = New System.Windows.Forms.ComboBox()
        Me.CheckBox透かしマーク指示 = New System.Windows.Forms.CheckBox()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.CheckBox拡大拒否 = New System.Windows.Forms.CheckBox()
        Me.NumericUpDownマークサイズ = New System.Windows.Forms.NumericUpDown()
        Me.Dataset11 = New WaterMark.Dataset1()
        Me.LabeVersion = New System.Windows.Forms.Label()
        Me.CheckBox拡大可能 = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.jpg画像品質, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown表示率, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownマークサイズ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dataset11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'TextBoxReadfolder
        '
        Me.TextBoxReadfolder.AllowDrop = True
        resources.ApplyResources(Me.TextBoxReadfolder, "TextBoxReadfolder")
        Me.TextBoxReadfolder.Name = "TextBoxReadfolder"
        '
        'TextBoxWriteFolder
        '
        Me.TextBoxWriteFolder.AllowDrop = True
        resources.ApplyResources(Me.TextBoxWriteFolder, "TextBoxWriteFolder")
        Me.TextBoxWriteFolder.Name = "TextBoxWriteFolder"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'ButtonReadFolder
        '
        resources.ApplyResources(Me.ButtonReadFolder, "ButtonReadFolder")
        Me.ButtonReadFolder.Name = "ButtonReadFolder"
        Me.ButtonReadFolder.TabStop = False
        '
        'ButtonWriteFolder
        '
        resources.ApplyResources(Me.ButtonWriteFolder, "ButtonWriteFolder")
        Me.ButtonWriteFolder.Name = "ButtonWriteFolder"
        Me.ButtonWriteFolder.TabStop = False
        '
        'Label透かし画像ファイル
        '
        resources.ApplyResources(Me.Label透かし画像ファイル, "Label透かし画像ファイル")
        Me.Label透かし画像ファイル.Name = "Label透かし画像ファイル"
        '
        'TextBoxMarkFile
        '
        Me.TextBoxMarkFile.AllowDrop = True
        resources.ApplyResources(Me.TextBoxMarkFile, "TextBoxMarkFile")
        Me.TextBoxMarkFile.Name = "TextBoxMarkFile"
        '
        'ButtonMarkFile
        '
        resources.ApplyResources(Me.ButtonMarkFile, "ButtonMarkFile")
        Me.ButtonMarkFile.Name = "ButtonMarkFile"
        Me.ButtonMarkFile.TabStop = False
        '
        'Button実行
        '
        resources.ApplyResources(Me.Button実行, "Button実行")
        Me.Button実行.Name = "Button実行"
        '
        'Label透かし表示度
        '
        resources.ApplyResources(Me.Label透かし表示度, "Label透かし表示度")
        Me.Label透かし表示度.Name = "Label透かし表示度"
        '
        'LabelPs
        '
        resources.ApplyResources(Me.LabelPs, "LabelPs")
        Me.LabelPs.Name = "LabelPs"
        '
        'ComboBox位置
        '
        Me.ComboBox位置.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBox位置, "ComboBox位置")
        Me.ComboBox位置.Items.AddRange(New Object() {resources.GetString("ComboBox位置.Items"), resources.GetString("ComboBox位置.Items1"), resources.GetString("ComboBox位置.Items2"), resources.GetString("ComboBox位置.Items3"), resources.GetString("ComboBox位置.Items4"), resources.GetString("ComboBox位置.Items5"), resources.GetString("ComboBox位置.Items6"), resources.GetString("ComboBox位置.Items7"), resources.GetString("ComboBox位置.Items8")})
        Me.ComboBox位置.Name = "ComboBox位置"
        '
        'Label透かしマーク位置
        '
        resources.ApplyResources(Me.Label透かしマーク位置, "Label透かしマーク位置")
        Me.Label透かしマーク位置.Name = "Label透かしマーク位置"
        '
        'jpg画像品質
        '
        resources.ApplyResources(Me.jpg画像品質, "jpg画像品質")
        Me.jpg画像品質.Name = "jpg画像品質"
        Me.jpg画像品質.Value = New Decimal(New Integer() {75, 0, 0, 0})
        '
        'Labeljpg画像品質
        '
        resources.ApplyResources(Me.Labeljpg画像品質, "Labeljpg画像品質")
        Me.Labeljpg画像品質.Name = "Labeljpg画像品質"
        '
        'ComboBox出力画像種別
        '
        Me.ComboBox出力画像種別.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBox出力画像種別, "ComboBox出力画像種別")
        Me.ComboBox出力画像種別.Items.AddRange(New Object() {resources.GetString("ComboBox出力画像種別.Items"), resources.GetString("ComboBox出力画像種別.Items1"), resources.GetString("ComboBox出力画像種別.Items2"), resources.GetString("ComboBox出力画像種別.Items3"), resources.GetString("ComboBox出力画像種別.Items4")})
        Me.ComboBox出力画像種別.Name = "ComboBox出力画像種別"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'NumericUpDown表示率
        '
        resources.ApplyResources(Me.NumericUpDown表示率, "NumericUpDown表示率")
        Me.NumericUpDown表示率.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown表示率.Name = "NumericUpDown表示率"
        Me.NumericUpDown表示率.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'TextBox縮小枠
        '
        resources.ApplyResources(Me.TextBox縮小枠, "TextBox縮小枠")
        Me.TextBox縮小枠.Name = "TextBox縮小枠"
        '
        'Labelピクセル
        '
        resources.ApplyResources(Me.Labelピクセル, "Labelピクセル")
        Me.Labelピクセル.Name = "Labelピクセル"
        '
        'CheckBox縮小指示
        '
        resources.ApplyResources(Me.CheckBox縮小指示, "CheckBox縮小指示")
        Me.CheckBox縮小指示.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox縮小指示.Checked = True
        Me.CheckBox縮小指示.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox縮小指示.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CheckBox縮小指示.Name = "CheckBox縮小指示"
        Me.CheckBox縮小指示.UseVisualStyleBackColor = False
        '
        'Label7Ps
        '
        resources.ApplyResources(Me.Label7Ps, "Label7Ps")
        Me.Label7Ps.Name = "Label7Ps"
        '
        'Label透かし表示サイズ率
        '
        resources.ApplyResources(Me.Label透かし表示サイズ率, "Label透かし表示サイズ率")
        Me.Label透かし表示サイズ率.Name = "Label透かし表示サイズ率"
        '
        'ComboBox補間方法
        '
        Me.ComboBox補間方法.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBox補間方法, "ComboBox補間方法")
        Me.ComboBox補間方法.Items.AddRange(New Object() {resources.GetString("ComboBox補間方法.Items"), resources.GetString("ComboBox補間方法.Items1"), resources.GetString("ComboBox補間方法.Items2"), resources.GetString("ComboBox補間方法.Items3"), resources.GetString("ComboBox補間方法.Items4"), resources.GetString("ComboBox補間方法.Items5"), resources.GetString("ComboBox補間方法.Items6")})
        Me.ComboBox補間方法.Name = "ComboBox補間方法"
        '
        'ComboBox縮小枠型
        '
        Me.ComboBox縮小枠型.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBox縮小枠型, "ComboBox縮小枠型")
        Me.ComboBox縮小枠型.Items.AddRange(New Object() {resources.GetString("ComboBox縮小枠型.Items"), resources.GetString("ComboBox縮小枠型.Items1"), resources.GetString("ComboBox縮小枠型.Items2"), resources.GetString("ComboBox縮小枠型.Items3")})
        Me.ComboBox縮小枠型.Name = "ComboBox縮小枠型"
        '
        'CheckBox透かしマーク指示
        '
        resources.ApplyResources(Me.CheckBox透かしマーク指示, "CheckBox透かしマーク指示")
        Me.CheckBox透かしマーク指示.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox透かしマーク指示.Checked = True
        Me.CheckBox透かしマーク指示.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox透かしマーク指示.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CheckBox透かしマーク指示.Name = "CheckBox透かしマーク指示"
        Me.CheckBox透かしマーク指示.UseVisualStyleBackColor = False
        '
        'NotifyIcon1
        '
        resources.ApplyResources(Me.NotifyIcon1, "NotifyIcon1")
        '
        'CheckBox拡大拒否
        '
        resources.ApplyResources(Me.CheckBox拡大拒否, "CheckBox拡大拒否")
        Me.CheckBox拡大拒否.Name = "CheckBox拡大拒否"
        Me.CheckBox拡大拒否.UseVisualStyleBackColor = True
        '
        'NumericUpDownマークサイズ
        '
        resources.ApplyResources(Me.NumericUpDownマークサイズ, "NumericUpDownマークサイズ")
        Me.NumericUpDownマークサイズ.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownマークサイズ.Name = "NumericUpDownマークサイズ"
        Me.NumericUpDownマークサイズ.Value = New Decimal(New Integer() {40, 0, 0, 0})
        '
        'Dataset11
        '
        Me.Dataset11.DataSetName = "Dataset1"
        Me.Dataset11.Locale = New System.Globalization.CultureInfo("en-US")
        Me.Dataset11.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'LabeVersion
        '
        resources.ApplyResources(Me.LabeVersion, "LabeVersion")
        Me.LabeVersion.BackColor = System.Drawing.SystemColors.Control
        Me.LabeVersion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LabeVersion.ForeColor = System.Drawing.Color.Silver
        Me.LabeVersion.Name = "LabeVersion"
        '
        'CheckBox拡大可能
        '
        resources.ApplyResources(Me.CheckBox拡大可能, "CheckBox拡大可能")
        Me.CheckBox拡大可能.Name = "CheckBox拡大可能"
        Me.CheckBox拡大可能.UseVisualStyleBackColor = True
        '
        'Form1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.NumericUpDownマークサイズ)
        Me.Controls.Add(Me.CheckBox拡大拒否)
        Me.Controls.Add(Me.CheckBox透かしマーク指示)
        Me.Controls.Add(Me.ComboBox縮小枠型)
        Me.Controls.Add(Me.ComboBox補間方法)
        Me.Controls.Add(Me.Label7Ps)
        Me.Controls.Add(Me.CheckBox縮小指示)
        Me.Controls.Add(Me.Labelピクセル)
        Me.Controls.Add(Me.TextBox縮小枠)
        Me.Controls.Add(Me.NumericUpDown表示率)
        Me.Controls.Add(Me.ComboBox出力画像種別)
        Me.Controls.Add(Me.jpg画像品質)
        Me.Controls.Add(Me.ComboBox位置)
        Me.Controls.Add(Me.LabelPs)
        Me.Controls.Add(Me.Button実行)
        Me.Controls.Add(Me.ButtonMarkFile)
        Me.Controls.Add(Me.TextBoxMarkFile)
        Me.Controls.Add(Me.ButtonWriteFolder)
        Me.Controls.Add(Me.ButtonReadFolder)
        Me.Controls.Add(Me.TextBoxWriteFolder)
        Me.Controls.Add(Me.TextBoxReadfolder)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label透かし画像ファイル)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Labeljpg画像品質)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label透かし表示サイズ率)
        Me.Controls.Add(Me.Label透かし表示度)
        Me.Controls.Add(Me.LabeVersion)
        Me.Controls.Add(Me.Label透かしマーク位置)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.jpg画像品質, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown表示率, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownマークサイズ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dataset11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonReadFolder As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TextBoxReadfolder As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxWriteFolder As System.Windows.Forms.TextBox
    Friend WithEvents Dataset11 As WaterMark.Dataset1
    Friend WithEvents ButtonWriteFolder As System.Windows.Forms.Button
    Friend WithEvents Label透かし画像ファイル As System.Windows.Forms.Label
    Friend WithEvents ButtonMarkFile As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBoxMarkFile As System.Windows.Forms.TextBox
    Friend WithEvents Button実行 As System.Windows.Forms.Button
    Friend WithEvents Label透かし表示度 As System.Windows.Forms.Label
    Friend WithEvents LabelPs As System.Windows.Forms.Label
    Friend WithEvents ComboBox位置 As System.Windows.Forms.ComboBox
    Friend WithEvents Label透かしマーク位置 As System.Windows.Forms.Label
    Friend WithEvents jpg画像品質 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComboBox出力画像種別 As System.Windows.Forms.ComboBox
    Friend WithEvents Labeljpg画像品質 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown表示率 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TextBox縮小枠 As System.Windows.Forms.TextBox
    Friend WithEvents Labelピクセル As System.Windows.Forms.Label
    Friend WithEvents CheckBox縮小指示 As System.Windows.Forms.CheckBox
    Friend WithEvents Label7Ps As System.Windows.Forms.Label
    Friend WithEvents Label透かし表示サイズ率 As System.Windows.Forms.Label
    Friend WithEvents ComboBox補間方法 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox縮小枠型 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox透かしマーク指示 As System.Windows.Forms.CheckBox
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents CheckBox拡大拒否 As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDownマークサイズ As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabeVersion As System.Windows.Forms.Label
    Friend WithEvents CheckBox拡大可能 As System.Windows.Forms.CheckBox

End Class
