''' <summary>
''' The settings DataSet that Form1 reads from and writes to WaterMarkSet.xml. Table 定義 holds the
''' options in its first row.
''' </summary>
Public Class Dataset1
    Inherits DataSet

    Public Sub New()
        Dim 定義 As DataTable = Tables.Add("定義")
        For Each 列名 As String In New String() {"ReadFolder", "WriteFolder", "MarkFile", "画像種別", "縮小枠"}
            定義.Columns.Add(列名, GetType(String))
        Next
        For Each 列名 As String In New String() {"表示率", "マーク位置ix", "jpg品質", "マークサイズ率", "補間方法ix", "縮小枠型ix"}
            定義.Columns.Add(列名, GetType(Integer))
        Next
        For Each 列名 As String In New String() {"透かしマーク指示", "縮小指示", "拡大拒否"}
            定義.Columns.Add(列名, GetType(Boolean))
        Next
    End Sub

End Class
