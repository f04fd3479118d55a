Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("WaterMark.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  エラー件数 に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property エラー件数() As String
            Get
                Return ResourceManager.GetString("エラー件数", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  が存在しません に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property が存在しません() As String
            Get
                Return ResourceManager.GetString("が存在しません", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  保存フォルダがありません に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 保存フォルダがありません() As String
            Get
                Return ResourceManager.GetString("保存フォルダがありません", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  保存フォルダを指定して下さい に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 保存フォルダを指定して下さい() As String
            Get
                Return ResourceManager.GetString("保存フォルダを指定して下さい", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  処理対象の画像フォルダを指定してください に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 処理対象の画像フォルダを指定してください() As String
            Get
                Return ResourceManager.GetString("処理対象の画像フォルダを指定してください", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  処理対象フォルダがありません に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 処理対象フォルダがありません() As String
            Get
                Return ResourceManager.GetString("処理対象フォルダがありません", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  処理対象フォルダを指定して下さい に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 処理対象フォルダを指定して下さい() As String
            Get
                Return ResourceManager.GetString("処理対象フォルダを指定して下さい", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  実行中です.処理を中断しますか? に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 実行中です処理を中断しますか() As String
            Get
                Return ResourceManager.GetString("実行中です処理を中断しますか", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  異常画像 に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 異常画像() As String
            Get
                Return ResourceManager.GetString("異常画像", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  終了しました! に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 終了しました() As String
            Get
                Return ResourceManager.GetString("終了しました", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  終了確認 に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 終了確認() As String
            Get
                Return ResourceManager.GetString("終了確認", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  縮小枠を指定してください に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 縮小枠を指定してください() As String
            Get
                Return ResourceManager.GetString("縮小枠を指定してください", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  設定ファイル に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 設定ファイル() As String
            Get
                Return ResourceManager.GetString("設定ファイル", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  透かしマーク画像ファイルが変です に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 透かしマーク画像ファイルが変です() As String
            Get
                Return ResourceManager.GetString("透かしマーク画像ファイルが変です", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  透かしマーク画像ファイルを指定してください に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 透かしマーク画像ファイルを指定してください() As String
            Get
                Return ResourceManager.GetString("透かしマーク画像ファイルを指定してください", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  透かし画像ファイルを選択してください に類似したローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property 透かし画像ファイルを選択してください() As String
            Get
                Return ResourceManager.GetString("透かし画像ファイルを選択してください", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
