''' <summary>Yahoo の検索結果を表示する(Yahoo ボタン)。</summary>
Public Class Form7
    Inherits Form3
End Class
