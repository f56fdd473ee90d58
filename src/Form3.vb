''' <summary>Yahoo の検索結果を表示する(検索ボタン)。</summary>
Public Class Form3
    Inherits Form2

    Public Sub New()
        ' This is set before Form2_Load runs, so Load navigates with this prefix.
        searchurl = "http://search.yahoo.co.jp/search?p="
    End Sub
End Class
