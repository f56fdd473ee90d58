Imports System.ComponentModel
Imports System.Net

''' <summary>The jobs that read the web, through the stand-in in stubs/ as the program's proxy,
''' behind the password check.</summary>
Public Class WebJobTests
    Private Const Port As String = "18089"
    Private ReadOnly form1 As Form = NewForm1()

    Shared Sub New()
        stubs.WebStandIn.Start(Port)
    End Sub

    Sub New()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & Port)
    End Sub

    ''' <summary>Runs a worker of Form1's as its button starts it, and answers the dialogs until it says done.</summary>
    Private Sub RunWorker(ByVal worker As String, ByVal done As String)
        Using d As New Dialogs()
            ' The worker is started directly, and WaitFor pumps messages so that its dialogs open,
            ' get answered, and the done message is seen.
            CType(Part(form1, worker), BackgroundWorker).RunWorkerAsync()
            WaitFor(Function() d.Messages.Contains(done))
        End Using
    End Sub

    Private Function Rows(ByVal table As String, ByVal first As Integer, ByVal last As Integer) As String()
        ' The cells from first to last of each row are joined with "|", so an empty value shows as
        ' nothing between bars.
        Return CType(Part(form1, table), DataGridView).Rows.Cast(Of DataGridViewRow)().
            Select(Function(r) String.Join("|", Enumerable.Range(first, last - first + 1).Select(Function(c) r.Cells(c).Value))).ToArray()
    End Function

    <Fact>
    Public Sub CompoundKeywordsUnderTheThreshold()
        ' With a threshold of 4, only compounds whose result count is below it join dt2, as the
        ' expected rows show.
        CType(Part(form1, "TextBox5"), TextBox).Text = "4"
        ' This row already holds "初心者 SEO", so the worker must not add it again.
        CType(Part(form1, "dt2"), DataGridView).Rows.Add(False, "Yahoo", "初心者", "初心者 SEO", " 2")
        CType(Part(form1, "keywords"), ArrayList).Add("初心者")
        RunWorker("BackgroundWorker1", "処理が完了しました")
        '初心者 (9件) と 初心者 方法 (4件) はしきい値未満でない。すでにある行は重ねない
        Assert.Equal({"Yahoo|初心者|初心者 SEO| 2", "Yahoo|初心者|初心者 アフィリエイト| 3",
                      "Yahoo|初心者|初心者 キーワード| 2", "Yahoo|初心者|初心者 選び方| 2"}, Rows("dt2", 1, 4))
        '空のしきい値では何も加えず、検索は最後まで進む
        CType(Part(form1, "TextBox5"), TextBox).Text = ""
        ' A second run with an empty threshold must add no rows.
        RunWorker("BackgroundWorker1", "処理が完了しました")
        Assert.Equal(4, Rows("dt2", 1, 4).Length)
    End Sub

    <Fact>
    Public Sub RankCheckShiftsEarlierRanks()
        Dim ht As ArrayList = Part(form1, "ht")
        ' The earlier ranks shift right: the new rank 2 goes first, and 9, the oldest, drops off.
        ht.Add(String.Join(vbTab, "A", "http://blog.keyword.example.jp/", "初心者", "5", "6", "7", "8", "9"))
        ' A site missing from the results ranks 100, and its empty history shifts along.
        ht.Add(String.Join(vbTab, "B", "http://www.nowhere.example/", "seo", "", "", "", "", ""))
        RunWorker("BackgroundWorker2", "順位チェックが完了しました")
        Dim expected As String() = {"A|http://blog.keyword.example.jp/|初心者|2|5|6|7|8", "B|http://www.nowhere.example/|seo|100||||"}
        Assert.Equal(expected, Rows("dt3", 1, 8))
        ' site.txt holds the same rows as tab-separated lines.
        Assert.Equal(String.Join("", expected.Select(Function(r) r.Replace("|", vbTab) & vbCrLf)), AppDat("site.txt"))
    End Sub

    <Fact>
    Public Sub UnreachableSearchAddsNoKeywordAndRanksLast()
        ' Port 1 refuses connections, so every request fails.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:1")
        CType(Part(form1, "keywords"), ArrayList).Add("初心者")
        RunWorker("BackgroundWorker1", "処理が完了しました")
        Assert.Empty(Rows("dt2", 1, 4))
        CType(Part(form1, "ht"), ArrayList).Add(String.Join(vbTab, "A", "http://blog.keyword.example.jp/", "初心者", "5", "", "", "", ""))
        RunWorker("BackgroundWorker2", "順位チェックが完了しました")
        ' A failed check also ranks 100 and still shifts 5 right.
        Assert.Equal({"A|http://blog.keyword.example.jp/|初心者|100|5|||"}, Rows("dt3", 1, 8))
    End Sub

    <Theory>
    <InlineData("パスワードが正しくありません", DialogResult.Yes, "secret")>
    <InlineData("パスワードが入力されていません", DialogResult.Yes, "")>
    <InlineData("メールアドレス送信に失敗しました。管理元にお問い合わせください", DialogResult.No, "名前", "me@mail.example")>
    Public Sub PasswordCheckRefuses(ByVal message As String, ByVal ParamArray answers() As Object)
        Using d As New Dialogs(answers)
            ' oldapprove returns False on each refusal, and the messages are the opening question
            ' followed by the reason.
            Assert.False(Run(form1, "oldapprove"))
            Assert.Equal({"ソフトウェアのパスワードはお持ちですか？", message}, d.Messages)
        End Using
    End Sub
End Class
