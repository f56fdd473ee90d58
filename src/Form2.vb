''' <summary>Google の検索結果を表示する(検索ボタン)。</summary>
Public Class Form2
    ''' <summary>
    ''' Form3 replaces this prefix in its constructor, and subclasses that inherit Form2 unchanged
    ''' keep it.
    ''' </summary>
    Protected searchurl As String = "http://www.google.co.jp/search?q="

    Private Sub Form2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'クリックされた行のキーワード、空なら元ワード
        Dim row As DataGridViewRow = Form1.dt2.CurrentRow
        Dim keyword As String = row.Cells(3).Value
        ' Visual Basic treats Nothing as equal to "", so a row whose keyword cell is unset also
        ' searches the word in column 2.
        If keyword = "" Then keyword = row.Cells(2).Value
        Wb.Navigate(searchurl & System.Web.HttpUtility.UrlEncode(keyword))
    End Sub
End Class
