''' <summary>Google の検索結果を表示する(Google ボタン)。</summary>
Public Class Form4
    Inherits Form2
End Class
