Imports System.Net
Imports System.IO
Imports System.Text.RegularExpressions


''' <summary>
''' Drives a keyword-research and search-rank tool built around two grids: dt2 collects candidate
''' keywords, and dt3 holds tracked title/URL/keyword rows with the latest rank and four earlier
''' ones. Keywords come from a scraped Yahoo burst ranking, from typed lines, or from
''' BackgroundWorker1, which fetches Yahoo related-search terms for checked keywords and reports
''' those whose hit count is under the limit threshold. Checked dt2 rows are moved into dt3 under a
''' title and URL, and BackgroundWorker2 re-checks each dt3 row's Yahoo rank, shifting the older
''' ranks one column right. dt3 and the threshold text are kept as tab-separated files in the AppDat
''' folder and rewritten after each change. Load and the network buttons first call oldapprove,
''' which checks a saved password against a server and closes the form when the check fails.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Working folder for textbox.txt and site.txt. CurDir() is read once, when the form is
    ''' constructed, so it follows the process's current directory at that moment rather than the
    ''' executable's folder.
    ''' </summary>
    Dim cpath As String = CurDir() & "\AppDat"
    Dim ndb2 As New NonDispBrowser
    ''' <summary>
    ''' Filled by rand with 10,000 derived integers; nothing else in this form reads it.
    ''' </summary>
    Dim ranarray As New ArrayList
    ''' <summary>
    ''' Seed keywords taken from checked dt2 rows by Button4 and read by BackgroundWorker1 while it
    ''' runs; Button4 refills it only when the worker is idle.
    ''' </summary>
    Dim keywords As New ArrayList
    Dim newkeywords As New ArrayList
    ''' <summary>
    ''' Snapshot of dt3 rows as eight tab-separated fields, built by Button6 before dt3 is cleared
    ''' and then walked by BackgroundWorker2.
    ''' </summary>
    Dim ht As New ArrayList
    ''' <summary>
    ''' Seed keyword that BackgroundWorker1 is currently processing; relatekey and relatekey2 use it
    ''' as the parent label of the rows they report.
    ''' </summary>
    Dim oldkey As String
    ''' <summary>
    ''' License record read and written by approve: the key, a tab, then the first-use date.
    ''' </summary>
    Dim fname As String = "C:\Program Files\WinNT 32API resource files\trendkeyword.txt"
    ''' <summary>
    ''' Password file read and written by oldapprove; it holds only the password text.
    ''' </summary>
    Dim oldfname As String = "C:\Program Files\WinNT 32API resource files\trendkeywordfree.txt"
    ''' <summary>
    ''' Base address for approve's license queries; oldccode below is oldapprove's base for password
    ''' pages and mail.php.
    ''' </summary>
    Dim ccode As String = "http://www.vendor.example/newact/auc/keyword/"
    Dim oldccode As String = "http://www.vendor.example/muryou/keyword/"
    ''' <summary>
    ''' Number of days after the stored first-use date that approve still accepts, compared with a
    ''' DateDiff day count.
    ''' </summary>
    Dim kigen As String = "360"
    ''' <summary>
    ''' Hit-count threshold: a keyword is reported only when its Yahoo hit count is strictly below
    ''' this value. It stays 0, so nothing is reported, until TextBox5 holds a number.
    ''' </summary>
    Dim limit As Decimal = 0
    Dim gtaiki As Integer = 1000
    Dim ameurl As String = "http://www.vendor.example/ame/index.php?id=YOUR_LIST_ID"
    Dim keyurl As String = "http://www.vendor.example/key/index.php?id=YOUR_KEY_ID"


    ''' <summary>
    ''' The password check must pass before anything else runs; otherwise the form closes at once.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If oldapprove() = False Then
            Me.Close()
            Exit Sub
        End If
        Formad.Show()

        '一時ファイル保存場所
        If Directory.Exists(cpath) = False Then

            ' The folder is created before any save needs it, because the StreamWriter calls later
            ' in this form do not create it.
            Directory.CreateDirectory(cpath)

        End If
        ' A missing or unreadable textbox.txt is ignored. Setting TextBox5 here fires TextChanged,
        ' which restores limit from the saved text.
        Try
            Dim sr As StreamReader = New StreamReader(cpath & "\textbox.txt", System.Text.Encoding.Default)
            Dim tmp As String = sr.ReadToEnd
            sr.Close()
            TextBox5.Text = tmp
        Catch ex As Exception
        End Try
        ' Each nonblank line must hold at least eight tab-separated fields, mapped in order to
        ' grid columns 1 to 8. Column 0 is the check box and is never stored.
        If File.Exists(cpath & "\site.txt") Then
            Dim sr As StreamReader = New StreamReader(cpath & "\site.txt", System.Text.Encoding.Default)
            Dim filedata As String = sr.ReadToEnd
            sr.Close()
            For Each sitedata As String In Split(filedata, vbCrLf)
                If sitedata <> "" Then
                    dt3.Rows.Add()
                    dt3.Item(1, dt3.Rows.Count - 1).Value = Split(sitedata, vbTab)(0)
                    dt3.Item(2, dt3.Rows.Count - 1).Value = Split(sitedata, vbTab)(1)
                    dt3.Item(3, dt3.Rows.Count - 1).Value = Split(sitedata, vbTab)(2)
                    dt3.Item(4, dt3.Rows.Count - 1).Value = Split(sitedata, vbTab)(3)
                    dt3.Item(5, dt3.Rows.Count - 1).Value = Split(sitedata, vbTab)(4)
                    dt3.Item(6, dt3.Rows.Count - 1).Value = Split(sitedata, vbTab)(5)
                    dt3.Item(7, dt3.Rows.Count - 1).Value = Split(sitedata, vbTab)(6)
                    dt3.Item(8, dt3.Rows.Count - 1).Value = Split(sitedata, vbTab)(7)
                End If
            Next
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If oldapprove() = False Then
            Me.Close()
            Exit Sub
        End If
        Dim url1 As String = ""
        Dim source1 As String = ""
        url1 = "http://searchranking.yahoo.co.jp/burst_ranking/"

        If getwebpagesource(url1, source1, "utf-8") = True Then
            Dim score As String
            ' Each match gives the keyword link text in group 2; group 1 (score) and group 3
            ' (description) are captured but not stored.
            score = "<span class=""ranking.*?"">.*?<span class=""score"">(.*?)</span>.*?<a href.*?>(.*?)</a>.*?<p class=""description"">(.*?)</p>.*?</li>"

            Dim reg As New Regex(score, RegexOptions.Singleline)

            Dim mat As Match = reg.Match(source1)

            ' A keyword already present in column 2 is skipped: GoTo pls advances to the next
            ' match and bypasses the Add. Column 3 stays empty for these rows, and Button2 relies
            ' on that to fall back to the column 2 keyword.
            While mat.Success = True
                For i As Integer = 0 To dt2.Rows.Count - 1
                    If dt2.Item(2, i).Value = mat.Groups(2).Value Then
                        mat = mat.NextMatch
                        GoTo pls
                    End If
                Next
                dt2.Rows.Add()
                dt2.Item(1, dt2.Rows.Count - 1).Value = "YahooD"
                dt2.Item(2, dt2.Rows.Count - 1).Value = mat.Groups(2).Value
                mat = mat.NextMatch
pls:
            End While


        Else
            MsgBox("Yahooデイリーワードランキングにアクセスできませんでした")
            Exit Sub
        End If

        MsgBox("キーワードの収集が完了しました")
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        dt2.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Each nonblank line of TextBox8 becomes a dt2 row labelled 追加. Unlike Button1, there is no
    ''' duplicate check.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click

        For Each lin As String In TextBox8.Lines
            If lin <> "" Then
                dt2.Rows.Add()
                dt2.Item(1, dt2.Rows.Count - 1).Value = "追加"
                dt2.Item(2, dt2.Rows.Count - 1).Value = lin
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes checked rows in place. The loop runs once per original row, and cnt advances only
    ''' past unchecked rows, because RemoveAt shifts the next row into the same index. Example:
    ''' checked, unchecked, checked removes index 0, steps cnt to 1, then removes index 1.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim sr As Integer = dt2.Rows.Count

        Dim cnt As Integer = 0

        For i As Integer = 0 To sr - 1
            ' An unset check cell converts to ""; it is turned into "False" so that the Boolean
            ' comparison below does not fail on an empty string.
            Dim chk As String = dt2.Item(0, cnt).Value

            If chk = "" Then chk = False

            If chk = True Then
                dt2.Rows.RemoveAt(cnt)

            Else

                cnt += 1
            End If
        Next

        MsgBox("削除しました")
    End Sub

    ''' <summary>
    ''' The threshold text is saved first; if that save fails, the grid is not saved either.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Try


            Dim sw As StreamWriter = New StreamWriter(cpath & "\textbox.txt", False, System.Text.Encoding.Default)
            sw.Write(TextBox5.Text)
            sw.Close()
        Catch ex As Exception
            MsgBox("保存できませんでした" & vbCrLf & ex.Message)
            Exit Sub
        End Try

        ' Rebuilds the whole file from grid columns 1 to 8, one row per line. Empty cells become
        ' empty fields, so Form1_Load can read every line back.
        Try

            Dim data As String = ""
            Dim rw As Integer = dt3.Rows.Count

            For r As Integer = 0 To rw - 1


                Dim atitle As String = dt3.Item(1, r).Value
                Dim aurl As String = dt3.Item(2, r).Value
                Dim akey As String = dt3.Item(3, r).Value
                Dim kekka As String = dt3.Item(4, r).Value
                Dim zen As String = dt3.Item(5, r).Value
                Dim mae As String = dt3.Item(6, r).Value
                Dim saranimae As String = dt3.Item(7, r).Value
                Dim mottomae As String = dt3.Item(8, r).Value


                data = data & atitle & vbTab & aurl & vbTab & akey & vbTab & kekka & vbTab & zen & vbTab & mae & vbTab & saranimae & vbTab & mottomae & vbCrLf

            Next
            Dim sw As StreamWriter = New StreamWriter(cpath & "\site.txt", False, System.Text.Encoding.Default)
            sw.Write(data)
            sw.Close()
        Catch ex As Exception
            MsgBox("保存できませんでした" & vbCrLf & ex.Message)
            Exit Sub
        End Try

        MsgBox("保存しました")
    End Sub

    ''' <summary>
    ''' Numeric ordering for the competitor-count column, whose values are stored via Str with a
    ''' leading space. Text ordering would put " 12" before " 9". Val strips the space and yields 0
    ''' for non-numeric text.
    ''' </summary>
    Private Sub dt2_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dt2.SortCompare
        'ソートする列が"競合サイト数"列のとき
        If e.Column.HeaderText = "競合サイト数" Then
            '文字列から数値に変換
            Dim a As Decimal = Val(e.CellValue1)
            Dim b As Decimal = Val(e.CellValue2)
            ' Only the sign of the difference is used, collapsed to -1, 0 or 1 for SortResult.
            Dim c As Decimal = a - b
            '結果の返し方に注意！
            If c < 0 Then
                e.SortResult = -1
            ElseIf c = 0 Then
                e.SortResult = 0
            Else
                e.SortResult = 1
            End If
            '並び替えの終了
            e.Handled = True
        End If
    End Sub
    
    ''' <summary>
    ''' Each button column opens its own form or forms; the clicked row is not passed to them here.
    ''' </summary>
    Private Sub dt2_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dt2.CellContentClick
        If dt2.Columns(e.ColumnIndex).Name = "DataGridViewButtonColumn2" Then
            Form2.Show()
            Form3.Show()

        End If

        If dt2.Columns(e.ColumnIndex).Name = "DataGridViewButtonColumn4" Then

            Form4.Show()

        End If
        If dt2.Columns(e.ColumnIndex).Name = "DataGridViewButtonColumn3" Then

            Form7.Show()

        End If
    End Sub


    ''' <summary>
    ''' Collects the checked dt2 keywords, removing their rows, and hands the list to
    ''' BackgroundWorker1. Button4 stays disabled until RunWorkerCompleted re-enables it.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If oldapprove() = False Then
            Me.Close()
            Exit Sub
        End If

        ' The IsBusy guard keeps keywords from being cleared while the worker is still iterating
        ' over it.
        If BackgroundWorker1.IsBusy <> True Then
            Button4.Enabled = False
            newkeywords.Clear()
            keywords.Clear()
            Dim sr As Integer = dt2.Rows.Count
            Dim cnt As Integer = 0

            For i As Integer = 0 To sr - 1
                Dim chk As String = dt2.Item(0, cnt).Value
                If chk = "" Then chk = False

                If chk = True Then
                    keywords.Add(dt2.Item(2, cnt).Value)
                    dt2.Rows.RemoveAt(cnt)
                Else
                    cnt += 1
                End If
            Next
            ' With nothing checked, the button is re-enabled here, because the worker never starts
            ' and its completion handler will not run.
            If keywords.Count = 0 Then
                MsgBox("キーワードがありません")
                Button4.Enabled = True
                Exit Sub
            End If

            MsgBox("検索を開始します")
            BackgroundWorker1.RunWorkerAsync()

        End If
    End Sub

    ''' <summary>
    ''' Runs off the UI thread, so it touches no controls. Every grid and status update goes through
    ''' ReportProgress, which requires WorkerReportsProgress to be enabled on the component.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, _
        ByVal e As System.ComponentModel.DoWorkEventArgs) _
        Handles BackgroundWorker1.DoWork

        '別のスレッドで行う処理をここに記述します。
        For Each key As String In keywords
            ' Empty entries are skipped but still wait through the 500 ms pause below.
            If key <> "" Then
                oldkey = key
                Dim source As String = ""
                Dim enkey As String = System.Web.HttpUtility.UrlEncode(key)
                Dim ykey As String = ""
                Dim yurl As String = "http://search.yahoo.co.jp/search?p=" & enkey
                If getwebpagesource(yurl, source, "utf-8") = False Then
                Else
                    ' The whole page is URL-decoded before matching, so encoded related-search
                    ' text is compared as plain text.
                    source = System.Web.HttpUtility.UrlDecode(source)
                    Dim dreg As New Regex("関連検索：</dt><dd>(.*?)</a>で検索", RegexOptions.Singleline)
                    Dim dmat As Match = dreg.Match(source)

                    If dmat.Success = True Then
                        ' Groups(0) keeps the whole related-search block, label included, and the
                        ' link regex below then picks each term out of it. If the block is absent,
                        ' ykey stays "" and no related terms are reported.
                        ykey = dmat.Groups(0).Value
                    End If
                    ' rsite returns its digits as text, which are converted to Long here. A failed
                    ' fetch or a missing count gives 0.
                    Dim kcount As Long = rsite(key)
                    ' Progress -2 is a status-only message: ProgressChanged shows the second tab
                    ' field in the status bar.
                    BackgroundWorker1.ReportProgress(-2, key & vbTab & key)

                    ' Example: with limit 5000, a count of 1200 is reported and 8000 is not. A
                    ' count of 0 from a failed lookup is reported whenever limit is above 0. The
                    ' progress value carries the count itself.
                    If limit > kcount Then
                        BackgroundWorker1.ReportProgress(kcount, "Yahoo" & vbTab & key & vbTab & key)
                    End If

                    ' Each link's text is stripped of inner tags and HTML-decoded before use, so
                    ' a&amp;b is checked and shown as a&b.
                    Dim reg As New Regex("<a href="".*?"">(.*?)</a>", RegexOptions.Singleline)
                    Dim mat As Match = reg.Match(ykey)
                    While mat.Success = True
                        Dim keyw As String = removetag0(mat.Groups(1).Value)
                        keyw = System.Web.HttpUtility.HtmlDecode(keyw)
                        BackgroundWorker1.ReportProgress(-2, key & vbTab & keyw)
                        ' Each related term costs another search request plus rsite's one-second
                        ' pause.
                        kcount = rsite(keyw)
                        If limit > kcount Then
                            BackgroundWorker1.ReportProgress(kcount, "Yahoo" & vbTab & oldkey & vbTab & keyw)
                        End If
                        mat = mat.NextMatch
                    End While
                End If
            End If

            ' Spaces out the searches for consecutive seed keywords.
            System.Threading.Thread.Sleep(500)
        Next

    End Sub


    ''' <summary>
    ''' ProgressPercentage is a message code: -2 means status text, -1 is ignored, and any other
    ''' value is a hit count. For a hit count, UserState holds the source, the seed and the term,
    ''' separated by tabs.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, _
        ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles BackgroundWorker1.ProgressChanged

        'BackgroundWorkerのDoWorkハンドラで処理が進捗したときに発生します。
        'このハンドラはUIスレッドで処理されるため、
        'ここではUIを操作することが安全にできます。
        '進捗状況を表示する。
        If e.ProgressPercentage = -2 Then
            ToolStripStatusLabel1.Text = Split(e.UserState, vbTab)(1) & "　を判定しています・・・"
            Exit Sub
        ElseIf e.ProgressPercentage = -1 Then
            Exit Sub
        ElseIf e.ProgressPercentage <> -2 Then
            ' Duplicates are detected on source plus term (columns 1 and 3), ignoring the seed. If
            ' two seeds share a related term, only the first report adds a row; for example,
            ' "Yahoo" and "abc" are compared as "Yahooabc".
            For i As Integer = 0 To dt2.RowCount - 1
                If dt2.Item(1, i).Value + dt2.Item(3, i).Value = Split(e.UserState, vbTab)(0) & Split(e.UserState, vbTab)(2) Then
                    Exit Sub
                End If
            Next
            dt2.Rows.Add()
            dt2.Item(1, dt2.Rows.Count - 1).Value = Split(e.UserState, vbTab)(0)
            dt2.Item(2, dt2.Rows.Count - 1).Value = Split(e.UserState, vbTab)(1)
            dt2.Item(3, dt2.Rows.Count - 1).Value = Split(e.UserState, vbTab)(2)
            ' Str adds a leading space to non-negative numbers, so Str(1200) gives " 1200";
            ' dt2_SortCompare copes with this through Val.
            dt2.Item(4, dt2.Rows.Count - 1).Value = Str(e.ProgressPercentage)
        Else

        End If
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, _
        ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles BackgroundWorker1.RunWorkerCompleted

        'BackgroundWorkerのDoWorkハンドラの処理が終了したときに発生します。
        'このハンドラはUIスレッドで処理されるため、
        'ここではUIを操作することが安全にできます。

        If e.Error Is Nothing Then
            MsgBox("処理が完了しました")
            ToolStripStatusLabel1.Text = "入力待ちです"
        Else
            MessageBox.Show(e.Error.Message, _
                Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' Runs on both success and error, so the button is always usable again after a run.
        Button4.Enabled = True
    End Sub
    ''' <summary>
    ''' Performs the same related-term lookup as the loop in BackgroundWorker1_DoWork, for one
    ''' keyword. It reports through BackgroundWorker1, so its rows appear via that worker's
    ''' ProgressChanged handler. Rows are labelled with oldkey rather than keyword.
    ''' </summary>
    Private Sub relatekey(ByVal keyword As String)
        Dim source As String = ""
        Dim enkey As String = System.Web.HttpUtility.UrlEncode(keyword)
        Dim ykey As String = ""
        Dim yurl As String = "http://search.yahoo.co.jp/search?p=" & enkey
        If getwebpagesource(yurl, source, "utf-8") = False Then
        Else
            source = System.Web.HttpUtility.UrlDecode(source)
            Dim dreg As New Regex("関連検索：</dt><dd>(.*?)</a>で検索", RegexOptions.Singleline)
            Dim dmat As Match = dreg.Match(source)

            If dmat.Success = True Then
                ykey = dmat.Groups(0).Value
            End If
            Dim reg As New Regex("<a href="".*?"">(.*?)</a>", RegexOptions.Singleline)
            Dim mat As Match = reg.Match(ykey)
            While mat.Success = True
                Dim keyw As String = removetag0(mat.Groups(1).Value)
                keyw = System.Web.HttpUtility.HtmlDecode(keyw)
                ' Here the count is fetched before the status message is sent, the reverse of the
                ' order in BackgroundWorker1_DoWork, so the status bar updates only after the
                ' count lookup finishes.
                Dim kcount As Long = rsite(keyw)
                BackgroundWorker1.ReportProgress(-2, keyword & vbTab & keyw)

                If limit > kcount Then
                    BackgroundWorker1.ReportProgress(kcount, "Yahoo" & vbTab & oldkey & vbTab & keyw)
                End If
                mat = mat.NextMatch
            End While
        End If

        System.Threading.Thread.Sleep(500)
    End Sub

    ''' <summary>
    ''' Behaves identically to relatekey.
    ''' </summary>
    Private Sub relatekey2(ByVal keyword As String)
        Dim source As String = ""
        Dim enkey As String = System.Web.HttpUtility.UrlEncode(keyword)
        Dim ykey As String = ""
        Dim yurl As String = "http://search.yahoo.co.jp/search?p=" & enkey
        If getwebpagesource(yurl, source, "utf-8") = False Then
        Else
            source = System.Web.HttpUtility.UrlDecode(source)
            Dim dreg As New Regex("関連検索：</dt><dd>(.*?)</a>で検索", RegexOptions.Singleline)
            Dim dmat As Match = dreg.Match(source)

            If dmat.Success = True Then
                ykey = dmat.Groups(0).Value
            End If
            Dim reg As New Regex("<a href="".*?"">(.*?)</a>", RegexOptions.Singleline)
            Dim mat As Match = reg.Match(ykey)
            While mat.Success = True
                Dim keyw As String = removetag0(mat.Groups(1).Value)
                keyw = System.Web.HttpUtility.HtmlDecode(keyw)
                Dim kcount As Long = rsite(keyw)
                BackgroundWorker1.ReportProgress(-2, keyword & vbTab & keyw)

                If limit > kcount Then
                    BackgroundWorker1.ReportProgress(kcount, "Yahoo" & vbTab & oldkey & vbTab & keyw)
                End If
                mat = mat.NextMatch
            End While
        End If

        System.Threading.Thread.Sleep(500)
    End Sub


    ''' <summary>
    ''' Returns the hit count as text: the first 約N件 figure on the Yahoo results page, with
    ''' thousands separators removed, so 約1,234,000件 gives "1234000". Any failure or a missing
    ''' figure gives "0". Callers convert the result to Long.
    ''' </summary>
    Private Function rsite(ByVal keyword As String)
        Dim source As String = ""
        Dim enkey As String = System.Web.HttpUtility.UrlEncode(keyword)
        Dim kcount As String = ""
        Dim yurl As String = ""
        yurl = "http://search.yahoo.co.jp/search?p=" & enkey
        If getwebpagesource(yurl, source, "utf-8") = False Then
        Else
            source = System.Web.HttpUtility.UrlDecode(source)
            ' Commas are stripped from the whole page so that the digit-only pattern can match
            ' grouped numbers.
            source = source.Replace(",", "")
            ' The lazy digit match still captures every digit, because 件 must follow directly
            ' after them.
            Dim dreg As New Regex("約([0-9]*?)件", RegexOptions.Singleline)
            Dim dmat As Match = dreg.Match(source)

            If dmat.Success = True Then
                kcount = dmat.Groups(1).Value
            End If
        End If

        If kcount = "" Then
            kcount = "0"
        End If

        ' Every call waits one second after its request, whether or not it succeeded, which paces
        ' consecutive searches.
        System.Threading.Thread.Sleep(1000)
        Return kcount
    End Function

    ''' <summary>
    ''' Moves the checked dt2 rows into dt3 under one title and URL, then rewrites site.txt. An
    ''' empty or cancelled answer to either prompt still moves the rows, with that field left blank.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim Title As String = InputBox("サイトタイトルを入力してください")
        Dim site As String = InputBox("サイトURLを入力してください")
        Dim sr As Integer = dt2.Rows.Count

        Dim cnt As Integer = 0

        For i As Integer = 0 To sr - 1
            Dim chk As String = dt2.Item(0, cnt).Value
            If chk = "" Then chk = False

            If chk = True Then
                dt3.Rows.Add()
                dt3.Item(1, dt3.Rows.Count - 1).Value = Title
                dt3.Item(2, dt3.Rows.Count - 1).Value = site
                ' Rows from BackgroundWorker1 carry the related term in column 3. Rows from
                ' Button1 or Button21 leave column 3 empty, so the column 2 keyword is tracked
                ' instead.
                If dt2.Item(3, cnt).Value = "" Then
                    dt3.Item(3, dt3.Rows.Count - 1).Value = dt2.Item(2, cnt).Value
                Else
                    dt3.Item(3, dt3.Rows.Count - 1).Value = dt2.Item(3, cnt).Value
                End If

                ' Uses the same in-place removal pattern as Button5.
                dt2.Rows.RemoveAt(cnt)

            Else

                cnt += 1
            End If
        Next

        ' Writes the same file format as Button3's save.
        Try

            Dim data As String = ""
            Dim rw As Integer = dt3.Rows.Count

            For r As Integer = 0 To rw - 1


                Dim atitle As String = dt3.Item(1, r).Value
                Dim aurl As String = dt3.Item(2, r).Value
                Dim akey As String = dt3.Item(3, r).Value
                Dim kekka As String = dt3.Item(4, r).Value
                Dim zen As String = dt3.Item(5, r).Value
                Dim mae As String = dt3.Item(6, r).Value
                Dim saranimae As String = dt3.Item(7, r).Value
                Dim mottomae As String = dt3.Item(8, r).Value

                data = data & atitle & vbTab & aurl & vbTab & akey & vbTab & kekka & vbTab & zen & vbTab & mae & vbTab & saranimae & vbTab & mottomae & vbCrLf

            Next

            Dim sw As StreamWriter = New StreamWriter(cpath & "\site.txt", False, System.Text.Encoding.Default)
            sw.Write(data)
            sw.Close()
        Catch ex As Exception
            MsgBox("保存できませんでした" & vbCrLf & ex.Message)
            Exit Sub
        End Try

        MsgBox("順位表にコピー、保存しました")
    End Sub

    ''' <summary>
    ''' Inverts every check box in both grids. An unset cell compares as False in the second test,
    ''' so it becomes checked.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        For cnt As Integer = 0 To dt2.Rows.Count - 1
            If dt2.Item(0, cnt).Value = True Then

                dt2.Item(0, cnt).Value = False
            ElseIf dt2.Item(0, cnt).Value = False Then


                dt2.Item(0, cnt).Value = True
            End If

        Next
        For cnt As Integer = 0 To dt3.Rows.Count - 1
            If dt3.Item(0, cnt).Value = True Then

                dt3.Item(0, cnt).Value = False
            ElseIf dt3.Item(0, cnt).Value = False Then


                dt3.Item(0, cnt).Value = True
            End If

        Next

        MsgBox("キーワード表、順位表のチェックを反転しました")
    End Sub

    ''' <summary>
    ''' Asks for confirmation first; answering No leaves both the grid and the file untouched.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        If System.Windows.Forms.MessageBox.Show("本当にチェックしている順位表を削除しますか？削除すると元には戻せません", "確認", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

            Exit Sub
        End If
        ' Removes the checked rows with the same in-place pattern as Button5, then rewrites the
        ' file from the surviving rows.
        Dim sr As Integer = dt3.Rows.Count

        Dim cnt As Integer = 0

        For i As Integer = 0 To sr - 1
            Dim chk As String = dt3.Item(0, cnt).Value

            If chk = "" Then chk = False

            If chk = True Then
                dt3.Rows.RemoveAt(cnt)

            Else

                cnt += 1
            End If
        Next

        Try

            Dim data As String = ""
            Dim rw As Integer = dt3.Rows.Count

            For r As Integer = 0 To rw - 1


                Dim atitle As String = dt3.Item(1, r).Value
                Dim aurl As String = dt3.Item(2, r).Value
                Dim akey As String = dt3.Item(3, r).Value
                Dim kekka As String = dt3.Item(4, r).Value
                Dim zen As String = dt3.Item(5, r).Value
                Dim mae As String = dt3.Item(6, r).Value
                Dim saranimae As String = dt3.Item(7, r).Value
                Dim mottomae As String = dt3.Item(8, r).Value

                data = data & atitle & vbTab & aurl & vbTab & akey & vbTab & kekka & vbTab & zen & vbTab & mae & vbTab & saranimae & vbTab & mottomae & vbCrLf

            Next

            Dim sw As StreamWriter = New StreamWriter(cpath & "\site.txt", False, System.Text.Encoding.Default)
            sw.Write(data)
            sw.Close()
        Catch ex As Exception
            MsgBox("保存できませんでした" & vbCrLf & ex.Message)
            Exit Sub
        End Try
        MsgBox("順位表を削除、保存しました")
    End Sub

    ''' <summary>
    ''' Snapshots dt3 into ht, posts the last saved site.txt, clears dt3, and then lets
    ''' BackgroundWorker2 rebuild the grid row by row with fresh ranks.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If oldapprove() = False Then
            Me.Close()
            Exit Sub
        End If
        ' Exits quietly when there is nothing to check or a check is already running, so ht is
        ' never rebuilt while the worker is reading it.
        If dt3.Rows.Count = 0 Or BackgroundWorker2.IsBusy Then

            Exit Sub
        End If
        ht.Clear()


        '順位表からキーワードと、サイトを取り出す
        For i As Integer = 0 To dt3.Rows.Count - 1
            ' A row whose title, URL and keyword are all empty is left out of ht, so it disappears
            ' when dt3 is rebuilt.
            If Not dt3.Item(1, i).Value & dt3.Item(2, i).Value & dt3.Item(3, i).Value = "" Then
                ht.Add(dt3.Item(1, i).Value + vbTab + dt3.Item(2, i).Value + vbTab + dt3.Item(3, i).Value + vbTab + dt3.Item(4, i).Value + vbTab + dt3.Item(5, i).Value + vbTab + dt3.Item(6, i).Value + vbTab + dt3.Item(7, i).Value + vbTab + dt3.Item(8, i).Value)

            End If
        Next

        ' The file content as last saved, not the current grid, goes to rphp. A missing file or
        ' any error skips this step without stopping the check.
        Try
            If File.Exists(cpath & "\site.txt") Then
                Dim sr As StreamReader = New StreamReader(cpath & "\site.txt", System.Text.Encoding.Default)
                Dim tmp As String = sr.ReadToEnd
                sr.Close()
                rphp(tmp)

            End If

        Catch ex As Exception

        End Try
        ' After this clear, dt3 holds only the rows already processed while the worker runs. Check
        ' marks are not carried over.
        dt3.Rows.Clear()

        MsgBox("順位チェック開始します")

        If BackgroundWorker2.IsBusy <> True Then
            BackgroundWorker2.RunWorkerAsync()
        End If


    End Sub

    ''' <summary>
    ''' For each snapshot row, looks up the current Yahoo rank of its keyword (field 2) for its URL
    ''' (field 1) and appends the rank as a ninth field. Each lookup includes yahoocheck's
    ''' one-second pause.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, _
  ByVal e As System.ComponentModel.DoWorkEventArgs) _
  Handles BackgroundWorker2.DoWork

        '別のスレッドで行う処理をここに記述します。
        For Each key As String In ht
            If key <> "" Then
                BackgroundWorker2.ReportProgress(0, key + vbTab + yahoocheck(Split(key, vbTab)(2), Split(key, vbTab)(1)))
            End If

        Next


    End Sub


    ''' <summary>
    ''' UserState fields: 0 title, 1 URL, 2 keyword, 3 to 6 the previous result and three older
    ''' ranks, 8 the new rank. The new rank goes into column 4 and the old values shift one column
    ''' right, so field 7 is dropped. Example: old 5, 7, 9, 12, 15 with a new rank of 3 becomes 3,
    ''' 5, 7, 9, 12.
    ''' </summary>
    Private Sub BackgroundWorker2_ProgressChanged(ByVal sender As System.Object, _
        ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles BackgroundWorker2.ProgressChanged

        Dim atitle As String = Split(e.UserState, vbTab)(0)
        Dim aurl As String = Split(e.UserState, vbTab)(1)
        Dim akey As String = Split(e.UserState, vbTab)(2)
        Dim kekka As String = Split(e.UserState, vbTab)(8)
        Dim zen As String = Split(e.UserState, vbTab)(3)
        Dim mae As String = Split(e.UserState, vbTab)(4)
        Dim saranimae As String = Split(e.UserState, vbTab)(5)
        Dim mottomae As String = Split(e.UserState, vbTab)(6)

        dt3.Rows.Add()
        dt3.Item(1, dt3.Rows.Count - 1).Value = atitle
        dt3.Item(2, dt3.Rows.Count - 1).Value = aurl
        dt3.Item(3, dt3.Rows.Count - 1).Value = akey
        dt3.Item(4, dt3.Rows.Count - 1).Value = kekka
        dt3.Item(5, dt3.Rows.Count - 1).Value = zen
        dt3.Item(6, dt3.Rows.Count - 1).Value = mae
        dt3.Item(7, dt3.Rows.Count - 1).Value = saranimae
        dt3.Item(8, dt3.Rows.Count - 1).Value = mottomae

        ' The cell turns blue when the new rank number is larger than the previous one and red
        ' when it is smaller; for example, 5 to 3 is red. A blank or non-numeric previous value
        ' makes CInt throw, and the catch leaves the cell uncoloured.
        Try
        If CInt(kekka) > CInt(zen) Then
            dt3.Item(4, dt3.Rows.Count - 1).Style.ForeColor = Color.Blue

        ElseIf CInt(kekka) < CInt(zen) Then
            dt3.Item(4, dt3.Rows.Count - 1).Style.ForeColor = Color.Red

        End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Saves the rebuilt grid only after a run without error. On error, site.txt keeps its
    ''' pre-check content while dt3 holds only the rows finished so far.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As System.Object, _
        ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles BackgroundWorker2.RunWorkerCompleted

        'BackgroundWorkerのDoWorkハンドラの処理が終了したときに発生します。
        'このハンドラはUIスレッドで処理されるため、
        'ここではUIを操作することが安全にできます。

        If e.Error Is Nothing Then

            Try

                Dim data As String = ""
                Dim rw As Integer = dt3.Rows.Count

                For r As Integer = 0 To rw - 1


                    Dim atitle As String = dt3.Item(1, r).Value
                    Dim aurl As String = dt3.Item(2, r).Value
                    Dim akey As String = dt3.Item(3, r).Value
                    Dim kekka As String = dt3.Item(4, r).Value
                    Dim zen As String = dt3.Item(5, r).Value
                    Dim mae As String = dt3.Item(6, r).Value
                    Dim saranimae As String = dt3.Item(7, r).Value
                    Dim mottomae As String = dt3.Item(8, r).Value

                    data = data & atitle & vbTab & aurl & vbTab & akey & vbTab & kekka & vbTab & zen & vbTab & mae & vbTab & saranimae & vbTab & mottomae & vbCrLf

                Next

                Dim sw As StreamWriter = New StreamWriter(cpath & "\site.txt", False, System.Text.Encoding.Default)
                sw.Write(data)
                sw.Close()
            Catch ex As Exception
                MsgBox("保存できませんでした" & vbCrLf & ex.Message)
            End Try



            MsgBox("順位チェックが完了しました")
        
        Else
            MessageBox.Show(e.Error.Message, _
                Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both timers. Whichever timer fired is stopped, so each acts as a
    ''' single-shot trigger that brings this form to the front.
    ''' </summary>
    Private Sub aTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aTimer.Tick, ktimer.Tick
        CType(sender, Timer).Stop()
        Me.Activate()
    End Sub

    '競合サイト数のしきい値はUIスレッドで読む
    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        ' Non-numeric text, including an empty box, sets limit to 0, so BackgroundWorker1 reports
        ' no keywords. Example: "3000" means only keywords with fewer than 3000 hits are reported.
        limit = If(IsNumeric(TextBox5.Text), CDec(TextBox5.Text), 0)
    End Sub

    ''' <summary>
    ''' Ctrl+A selects all of TextBox8's text.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.A And e.Control = True Then

            TextBox8.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Waits in two phases, each capped at 3 seconds: first for Wb's ReadyState to leave Complete,
    ''' then for it to return to Complete. DoEvents keeps window messages flowing, so this must run
    ''' on the UI thread.
    ''' </summary>
    Private Sub wait() 'ゲトれていない状態から、ゲトが完了するまで

        Dim sw As New Stopwatch
        sw.Start()
        ' If ReadyState never leaves Complete, this loop exits after 3 seconds and the second loop
        ' ends immediately.
        While (Wb.ReadyState = WebBrowserReadyState.Complete)
            Application.DoEvents()
            If sw.ElapsedMilliseconds > 3000 Then
                Exit While
            End If
        End While
        sw.Stop()
        sw.Reset()
        sw.Start()
        While (Wb.ReadyState <> WebBrowserReadyState.Complete)

            System.Diagnostics.Debug.Print(Wb.ReadyState)
            Application.DoEvents()
            If sw.ElapsedMilliseconds > 3000 Then
                Exit While
            End If
        End While
        sw.Stop()
        sw.Reset()

    End Sub

    ''' <summary>
    ''' Fetches URL with a GET and decodes the body with charCode. On success, source holds the page
    ''' and the result is True. Any exception returns False with source left unchanged, so callers
    ''' initialise it to "" first.
    ''' </summary>
    Public Function getwebpagesource(ByVal URL As String, ByRef source As String, ByVal charCode As String) As Boolean

        Dim responseStream As Stream
        Dim response As HttpWebResponse = Nothing
        Try
            'Web要求オブジェクトを生成
            Dim request As WebRequest = WebRequest.Create(URL)
            'サーバから応答を受信するためのWebResponseオブジェクトを取得
            response = CType(request.GetResponse(), HttpWebResponse)
            'Webページのデータを読み取るためのStreamオブジェクトを取得
            responseStream = response.GetResponseStream()
            'ResponseStreamの中身を読み取るためのStreamReaderオブジェクトを生成
            Dim reader As StreamReader = New StreamReader(responseStream, _
                                                          System.Text.Encoding.GetEncoding(charCode))
            'StreamにあるすべてのHTMLコードを取得
            source = reader.ReadToEnd()

            ' Closing the reader also closes the underlying stream. On both paths, response is
            ' closed again in Finally.
            reader.Close()
            responseStream.Close()
            response.Close()

            Return True

        Catch ex As Exception
            ' Assigning to the function name sets the return value; the Finally block still runs
            ' before the function returns.
            getwebpagesource = False
        Finally
            If response IsNot Nothing Then response.Close()
        End Try

    End Function
    ''' <summary>
    ''' Replaces every tag with a space so that adjacent text does not run together. Matches are
    ''' found in the original text while Replace edits the copy. Replace removes all copies of a tag
    ''' at once, so later identical matches find nothing left to replace.
    ''' </summary>
    Private Function tagtospace(ByVal source As String)
        Dim regtag As New Regex("<(.*?)>", RegexOptions.Singleline)
        Dim mattag As Match = regtag.Match(source)


        While mattag.Success = True
            source = source.Replace(mattag.Groups(0).Value, " ")


            mattag = mattag.NextMatch
        End While

        Return source

    End Function
    ''' <summary>
    ''' Removes HTML comments, including multi-line ones because of Singleline, using the same
    ''' match-then-Replace pattern as tagtospace.
    ''' </summary>
    Private Function removecom(ByVal source As String)
        Dim regtag As New Regex("<!--(.*?)-->", RegexOptions.Singleline)
        Dim mattag As Match = regtag.Match(source)


        While mattag.Success = True
            source = source.Replace(mattag.Groups(0).Value, "")

            mattag = mattag.NextMatch
        End While

        Return source

    End Function

    ''' <summary>
    ''' Returns the nonblank lines of key, sorted and without duplicates, each followed by CrLf.
    ''' Example: "b", "a", "b" gives "a" CrLf "b" CrLf.
    ''' </summary>
    Private Function tyouhuku(ByVal key As String)
        Dim st As String = ""
        Dim str As String = key
        Dim data() As String = Split(str, vbCrLf)
        Dim al As New ArrayList
        Dim bl As New ArrayList
        For Each line As String In data '重複の無いキーワードモードの場合
            If line = "" Then
            Else
                al.Add(line)
            End If
            
        Next
        ' Sorting puts equal lines next to each other, so a line is kept only when it differs from
        ' the following line. The last line is always kept.
        al.Sort()
        ' With no lines the result is "", and this guard keeps al.Item(wait - 1) from reading
        ' index -1.
        If al.Count < 1 Then
            For Each okey As String In al
                st = st & okey & vbCrLf
            Next
            Return st
        End If
        Dim wait As Integer = al.Count
        For c As Integer = 1 To wait - 1

            If al.Item(c - 1) <> al.Item(c) Then
                bl.Add(al.Item(c - 1))
            End If

        Next

        bl.Add(al.Item(wait - 1))

        For Each okey As String In bl
            st = st & okey & vbCrLf
        Next

        Return st
    End Function
    ''' <summary>
    ''' Draws 100,001 random bytes and folds each group of ten into one integer: b0*255 + b1*100 +
    ''' b2*10 + b3 + … + b9. This gives 10,000 values from 0 to 94,860, which are appended to
    ''' ranarray.
    ''' </summary>
    Private Sub rand()
        Dim array(100000) As Byte
        Dim cr As New System.Security.Cryptography.RNGCryptoServiceProvider()
        cr.GetBytes(array)


        ' i stops at 99990, so i + 9 reaches index 99999; the last array element is never used.
        For i As Integer = 0 To 99990 Step 10

            Dim rrr As Integer = array(i + 0) * 255 + array(i + 1) * 100 + array(i + 2) * 10 + array(i + 3) + array(i + 4) + array(i + 5) + array(i + 6) + array(i + 7) + array(i + 8) + array(i + 9)
            ranarray.Add(rrr)
        Next


    End Sub

    ''' <summary>
    ''' Removes text inside full-width （…） and ASCII (…) brackets, brackets included, so "abc（x）(y)"
    ''' becomes "abc". Nested brackets are cut at the first closing bracket.
    ''' </summary>
    Private Function removetag(ByVal source As String)
        Dim regtag As New Regex("（(.*?)）", RegexOptions.Singleline)
        Dim mattag As Match = regtag.Match(source)

        While mattag.Success = True
            source = source.Replace(mattag.Groups(0).Value, "")

            mattag = mattag.NextMatch
        End While

        regtag = New Regex("\((.*?)\)", RegexOptions.Singleline)
        mattag = regtag.Match(source)

        While mattag.Success = True
            source = source.Replace(mattag.Groups(0).Value, "")

            mattag = mattag.NextMatch
        End While

        Return source

    End Function
    ''' <summary>
    ''' Removes markers such as "~9:30 ": a tilde, one or two digits, a colon, one or two digits and
    ''' a trailing space. Without the trailing space, nothing matches.
    ''' </summary>
    Private Function removetime(ByVal source As String)
        Dim regtag As New Regex("~[0-9]{1,2}\:[0-9]{1,2} ", RegexOptions.Singleline)
        Dim mattag As Match = regtag.Match(source)

        While mattag.Success = True
            source = source.Replace(mattag.Groups(0).Value, "")

            mattag = mattag.NextMatch
        End While

        Return source

    End Function
    ''' <summary>
    ''' Deletes tags without leaving a space, unlike tagtospace, so "&lt;b&gt;ab&lt;/b&gt;c" becomes
    ''' "abc". It cleans link and address text before comparison.
    ''' </summary>
    Private Function removetag0(ByVal source As String)
        Dim regtag As New Regex("<(.*?)>", RegexOptions.Singleline)
        Dim mattag As Match = regtag.Match(source)

        While mattag.Success = True
            source = source.Replace(mattag.Groups(0).Value, "")

            mattag = mattag.NextMatch
        End While

        Return source

    End Function
    ''' <summary>
    ''' Returns capture group 1 of the first case-insensitive match of pats in source, or "" if
    ''' there is no match. A pattern without a group yields "" even when it matches.
    ''' </summary>
    Private Function seiki(ByVal pats As String, ByVal source As String)
        Dim reg As New Regex(pats, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Dim mat As Match = reg.Match(source)
        Dim gaz As String = ""

        If mat.Success = True Then
            gaz = mat.Groups(1).Value
        Else
            Return gaz
        End If

        Return gaz


    End Function

    ''' <summary>
    ''' Uses the same two-phase wait as wait(), with 5-second caps.
    ''' </summary>
    Private Sub afterclick()


        Dim sw As New Stopwatch
        sw.Start()
        While (Wb.ReadyState = WebBrowserReadyState.Complete)
            Application.DoEvents()
            If sw.ElapsedMilliseconds > 5000 Then
                Exit While
            End If
        End While
        sw.Stop()
        sw.Reset()
        sw.Start()
        While (Wb.ReadyState <> WebBrowserReadyState.Complete)

            System.Diagnostics.Debug.Print(Wb.ReadyState)
            Application.DoEvents()
            If sw.ElapsedMilliseconds > 5000 Then
                Exit While
            End If
        End While
        sw.Stop()
        sw.Reset()

    End Sub
    ''' <summary>
    ''' Performs only the second phase of wait(): it waits up to 5 seconds for ReadyState to reach
    ''' Complete and returns at once if it already is.
    ''' </summary>
    Private Sub afternavi()

        Dim sw As New Stopwatch

        sw.Start()
        While (Wb.ReadyState <> WebBrowserReadyState.Complete)
            System.Diagnostics.Debug.Print(Wb.ReadyState)
            Application.DoEvents()
            If sw.ElapsedMilliseconds > 5000 Then
                Exit While
            End If
        End While
        sw.Stop()
        sw.Reset()

    End Sub
    ''' <summary>
    ''' Returns the 1-based position of url among the first 100 Yahoo web results for keyword. It
    ''' returns 100 when the URL is not found or the fetch fails, so a true 100th place and no
    ''' result both read 100.
    ''' </summary>
    Private Function yahoocheck(ByVal keyword As String, ByVal url As String)
        Dim source As String = ""
        Dim kekka As String = ""
        Dim atkey As String = System.Web.HttpUtility.UrlEncode(keyword)
        ' Upper-casing also affects the keyword's ASCII letters, so "seo tool" is sent as
        ' "SEO+TOOL".
        atkey = atkey.ToUpper
        Dim yurl As String = ""

        yurl = " http://search.yahoo.co.jp/search?p=" & atkey & "&aq=-1&oq=&ei=UTF-8&n=100&x=wrt"

        Dim count As Integer = 1
        If getwebpagesource(yurl, source, "utf-8") = True Then
            ' Narrows the page to the web results block so that other lists on the page do not
            ' count toward the position. If the block is missing, source becomes "" and the rank
            ' is 100.
            source = seiki("<div id=""web""><h2>ウェブ</h2>(.*?)</ol>", source)

            ' Each em element holds the displayed address of one result, so the match order gives
            ' the rank.
            Dim reg As New Regex("</div><em>(.*?)</em></li>", RegexOptions.Singleline)
            Dim mat As Match = reg.Match(source)

            While mat.Success = True
                Dim ata As String = removetag0(mat.Groups(1).Value)

                ' A displayed address counts as a match when, trimmed of leading and trailing
                ' slashes, it appears anywhere in url; "site/page/" matches a url ending in
                ' "site/page". An empty displayed address matches any url.
                If url.Contains(ata.Trim("/")) = True Then
                    kekka = count
                    GoTo sjs
                Else
                    count = count + 1
                    mat = mat.NextMatch
                End If

            End While
        End If
sjs:
        If kekka = "" Then
            kekka = 100
        End If
        ' Pauses one second between rank checks.
        System.Threading.Thread.Sleep(1000)
        Return kekka

    End Function
    ''' <summary>
    ''' Works like yahoocheck for Google: it reads the page as Shift_JIS, ranks by cite elements
    ''' inside the first results list, and uses the same 100 fallback and one-second pause.
    ''' </summary>
    Private Function googlecheck(ByVal keyword As String, ByVal url As String)
        Dim source As String = ""
        Dim kekka As String = ""
        Dim atkey As String = System.Web.HttpUtility.UrlEncode(keyword)
        atkey = atkey.ToUpper
        Dim gurl As String = ""

        gurl = "http://www.google.co.jp/search?num=100&q=" & atkey

        Dim count As Integer = 1
        If getwebpagesource(gurl, source, "shift_jis") = True Then
            source = seiki("<div id=""ires""><ol><li class=""g"">(.*?)</ol>", source)

            Dim reg As New Regex("<cite>(.*?)</cite>", RegexOptions.Singleline)
            Dim mat As Match = reg.Match(source)

            While mat.Success = True
                Dim ata As String = removetag0(mat.Groups(1).Value)
                If url.Contains(ata.Trim("/")) = True Then
                    kekka = count
                    GoTo sjs
                Else
                    count = count + 1
                    mat = mat.NextMatch
                End If

            End While
        End If
sjs:
        If kekka = "" Then
            kekka = 100
        End If
        System.Threading.Thread.Sleep(1000)
        Return kekka


    End Function

    ''' <summary>
    ''' License check. With no record file, it asks for a key, verifies it with s=0, and on "ok"
    ''' saves the key with today's date. With a record, it fails after kigen days or when the s=1
    ''' check does not return exactly "ok", deleting the record in both cases. Fetch failures return
    ''' False and keep the record.
    ''' </summary>
    Private Function approve()



        ' The record folder is created on every call so that the StreamWriter below has a parent
        ' directory.
        If System.IO.Directory.Exists("C:\Program Files\WinNT 32API resource files") = False Then
            System.IO.Directory.CreateDirectory("C:\Program Files\WinNT 32API resource files")
        End If

        If File.Exists(fname) = False Then
            Dim licenseno As String = InputBox("ライセンスキーを入力してください", "ライセンスキーを入力してください")
            If licenseno = "" Then
                MsgBox("ライセンスキーが入力されていません。ソフトを終了します")
                Return False
            End If


            Dim source As String = ""

            If getwebpagesource(ccode & "index.php?ncode=" & licenseno & "&s=0", source, "shift_jis") = True Then

                If source = "ok" Then
                    MsgBox("ソフトウェアのライセンス登録が完了しました。")
                    Dim now As Date = Date.Now
                    ' Only the date part before the first space of the local date-time text is
                    ' stored, and Date.Parse reads it back under the current culture settings.
                    Dim firstday As String = now.ToString
                    firstday = Split(firstday, " ")(0)
                    Dim sw As StreamWriter = New StreamWriter(fname, False, System.Text.Encoding.Default)
                    sw.Write(licenseno & vbTab & firstday)
                    sw.Close()
                    Return True

                Else
                    MsgBox("ライセンスキーが正しくありません。ソフトを終了します")
                    Return False

                End If
            Else
                MsgBox("インターネットにアクセスできませんでした。原因を調査して下さい。" & vbCrLf & "ウイルス対策ソフトがソフトウェアのブロックをしていることがあります。" & vbCrLf & "その場合は許可設定をしてください。")
                Return False
            End If
        Else
            Dim lic As String = ""
            Dim firstday As String = ""
            Dim spkey As String = ""
            Dim source As String = ""


            If File.Exists(fname) = True Then

                Dim sr As StreamReader = New StreamReader(fname, System.Text.Encoding.Default)
                Dim tmp As String = sr.ReadToEnd

                lic = Split(tmp, vbTab)(0)
                firstday = Split(tmp, vbTab)(1)
                sr.Close()

            End If

            ' Example: with kigen 360 and a first-use date 361 days ago, the license is expired;
            ' exactly 360 days still passes.
            Dim elapsedDate As Integer = DateDiff("d", Date.Parse(firstday), Date.Now)

            If DateDiff("d", Date.Parse(firstday), Date.Now) > kigen Then
                MsgBox("ソフトウェアの有効期限が切れている可能性があります。配布元までお問い合わせください。")
                System.IO.File.Delete(fname)
                Return False
            End If
            ' The server response must be exactly "ok"; any other text, including extra
            ' whitespace, counts as a rejection.
            If getwebpagesource(ccode & "index.php?ncode=" & lic & "&s=1", source, "shift_jis") = True Then
                If source = "ok" Then
                    Return True
                Else
                    MsgBox("ソフトウェアの有効期限が切れている可能性があります。配布元までお問い合わせください。")
                    System.IO.File.Delete(fname)
                    Return False
                End If
            Else
                MsgBox("インターネットにアクセスできませんでした。原因を調査して下さい。" & vbCrLf & "ウイルス対策ソフトがソフトウェアのブロックをしていることがあります。" & vbCrLf & "その場合は許可設定をしてください。")
                Return False

            End If

        End If


    End Function
    ''' <summary>
    ''' Posts content as the form field content, URL-encoded in the system default code page. The
    ''' one-second timeout and empty Catch mean a slow or failed upload is dropped without a
    ''' message, so the rank check is never held up for long.
    ''' </summary>
    Private Sub rphp(ByVal content As String)
        Dim sendData As String = "content=" & System.Web.HttpUtility.UrlEncode(content, System.Text.Encoding.Default)

        '文字列をByte型配列に変換する
        Dim byteData As Byte() = System.Text.Encoding.Default.GetBytes(sendData)

        'WebRequestオブジェクトの作成
        Dim rHp = System.Net.WebRequest.Create("http://www.vendor.example/rphp/index.php")
        Try
            ' The timeout covers both GetRequestStream and GetResponse.
            rHp.Timeout = 1000
            'メソッドに「POST」を指定
            rHp.Method = "POST"

            'ContentTypeを「application/x-www-form-urlencoded」にする
            rHp.ContentType = "application/x-www-form-urlencoded"

            'POST送信するデータの長さを指定
            rHp.ContentLength = byteData.Length

            'データをPOST送信するためのStreamを取得
            Dim reStream As System.IO.Stream = rHp.GetRequestStream()

            '送信するデータを書き込む
            reStream.Write(byteData, 0, byteData.Length)
            reStream.Close()

        
            'サーバーからの応答を受信するためのWebResponseオブジェクトを取得
            Dim response As System.Net.WebResponse = rHp.GetResponse()
            ' The response body is never read; fetching the response only completes the request.
            response.Close()

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Password gate used by Load and the network buttons. A saved password passes only if the
    ''' server page named after it returns exactly "ok". Otherwise, the user either requests a
    ''' password by name and e-mail, which returns False, or types a password that is verified and
    ''' saved on success.
    ''' </summary>
    Private Function oldapprove()
        Dim pass As String = ""


        ' Creates the same folder as approve, so the password file can be written later in this
        ' method.
        If System.IO.Directory.Exists("C:\Program Files\WinNT 32API resource files") = False Then
            System.IO.Directory.CreateDirectory("C:\Program Files\WinNT 32API resource files")
        End If
        Dim mailurl As String = oldccode & "mail.php"

        If File.Exists(oldfname) = True Then

            Dim sr As StreamReader = New StreamReader(oldfname, System.Text.Encoding.Default)
            Dim tmp As String = sr.ReadToEnd

            pass = tmp
            sr.Close()

            Dim source As String = ""


            ' A fetch failure, as opposed to a rejected password, ends with False without offering
            ' re-entry.
            If getwebpagesource(oldccode & pass & ".html", source, "shift_jis") = True Then
                If source = "ok" Then
                    Return True
                Else
                    MsgBox("パスワードの再取得手続きが必要です")
                    If System.Windows.Forms.MessageBox.Show("ソフトウェアのパスワードはお持ちですか？", "確認", System.Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                        Dim username As String = InputBox("お名前を記入してください")
                        Dim mailno As String
                        ' Keeps prompting until a nonempty name is given; cancelling returns "",
                        ' so the prompt appears again.
                        While True
                            If username = "" Then
                                username = InputBox("お名前を記入してください")
                            Else
                                Exit While
                            End If
                        End While
                        mailno = InputBox("メールアドレスを記入してください。")

                        While True
                            If System.Text.RegularExpressions.Regex.IsMatch(mailno, "\b[-\w.]+[@][-\w.]+\.[-\w]+\b") = False Then
                                MsgBox("警告：メールアドレスの書式が不正です")
                                mailno = InputBox("メールアドレスを記入してください。")
                            ElseIf mailno = "" Then
                                mailno = InputBox("メールアドレスを記入してください。")
                            Else
                                Exit While
                            End If
                        End While

                        ' The name is URL-encoded, but the address is appended as typed.
                        If getwebpagesource(mailurl & "?add=" & mailno & "&name=" & System.Web.HttpUtility.UrlEncode(username), source, "shift_jis") = True Then
                            MsgBox("入力したアドレス宛てに後ほど管理元よりパスワードが送られます。" & vbCrLf & "パスワードが届きましたらソフトウェアを起動してください。")

                            ' Even a successful request returns False, so the form closes and the
                            ' user must restart once the password arrives.
                            Return False
                        Else
                            MsgBox("メールアドレス送信に失敗しました。管理元にお問い合わせください")
                            Return False

                        End If

                    Else

                        ' The third argument is the prompt's default text, so accepting the prompt
                        ' unchanged submits that text as the password.
                        Dim passwd As String = InputBox("パスワードを入力して下さい。", "パスワード入力", "必ず半角英数字で入力して下さい")

                        If passwd = "" Then
                            MsgBox("パスワードが入力されていません")
                            Return False

                        End If
                        If getwebpagesource(oldccode & passwd & ".html", source, "shift_jis") = True Then
                            If source = "ok" Then
                                ' Only a verified password is saved, overwriting the previous
                                ' file.
                                Dim sw As StreamWriter = New StreamWriter(oldfname, False, System.Text.Encoding.Default)
                                sw.Write(passwd)
                                sw.Close()
                                MsgBox("手続きが完了しました。引き続きソフトウェアをご利用ください。ありがとうございます。")

                                Return True
                            Else
                                MsgBox("パスワードが正しくありません")
                                Return False
                            End If
                        Else
                            MsgBox("パスワード送信に失敗しました。管理元にお問い合わせください")
                            Return False
                        End If
                    End If
                End If


            Else
                MsgBox("パスワードの確認に失敗しました。管理元にお問い合わせください")
                Return False
            End If

        Else
            ' No password file exists yet, so the user gets the same two choices as in the
            ' rejection path above.
            If System.Windows.Forms.MessageBox.Show("ソフトウェアのパスワードはお持ちですか？", "確認", System.Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Dim msource As String = ""
                Dim username As String = InputBox("お名前を記入してください")
                Dim mailno As String
                While True
                    If username = "" Then
                        username = InputBox("お名前を記入してください")
                    Else
                        Exit While
                    End If
                End While
                mailno = InputBox("メールアドレスを記入してください。")

                While True
                    If System.Text.RegularExpressions.Regex.IsMatch(mailno, "\b[-\w.]+[@][-\w.]+\.[-\w]+\b") = False Then
                        MsgBox("警告：メールアドレスの書式が不正です")
                        mailno = InputBox("メールアドレスを記入してください。")
                    ElseIf mailno = "" Then
                        mailno = InputBox("メールアドレスを記入してください。")
                    Else
                        Exit While
                    End If
                End While

                If getwebpagesource(mailurl & "?add=" & mailno & "&name=" & System.Web.HttpUtility.UrlEncode(username), msource, "shift_jis") = True Then
                    MsgBox("入力したアドレス宛てに後ほど管理元よりパスワードが送られます。" & vbCrLf & "パスワードが届きましたらソフトウェアを起動してください。")

                    Return False
                Else
                    MsgBox("メールアドレス送信に失敗しました。管理元にお問い合わせください")
                    Return False

                End If

            Else

                Dim source As String = ""

                Dim passwd As String = InputBox("パスワードを入力して下さい。", "パスワード入力", "必ず半角英数字で入力して下さい")

                If passwd = "" Then
                    MsgBox("パスワードが入力されていません")
                    Return False

                End If
                If getwebpagesource(oldccode & passwd & ".html", source, "shift_jis") = True Then
                    If source = "ok" Then
                        Dim sw As StreamWriter = New StreamWriter(oldfname, False, System.Text.Encoding.Default)
                        sw.Write(passwd)
                        sw.Close()
                        MsgBox("手続きが完了しました。引き続きソフトウェアをご利用ください。ありがとうございます。")

                        Return True
                    Else
                        MsgBox("パスワードが正しくありません")
                        Return False
                    End If
                Else
                    MsgBox("パスワード送信に失敗しました。管理元にお問い合わせください")
                    Return False
                End If
            End If
        End If

    End Function


   
End Class
