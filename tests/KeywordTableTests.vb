''' <summary>The keyword table (dt2) and its buttons, behind the password check.</summary>
Public Class KeywordTableTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh Form1 in its own
    ''' temporary folder, and rows and AppDat files don't carry over.
    ''' </summary>
    Private ReadOnly form1 As Form = NewForm1()
    Private ReadOnly dt2 As DataGridView = Part(form1, "dt2")

    Private Sub AddRow(ByVal checked As Boolean, ByVal source As String, ByVal word As String, Optional ByVal keyword As String = Nothing)
        ' Values fill columns 0 to 3 in order: check, source, word and keyword, and an omitted
        ' keyword leaves column 3 as Nothing.
        dt2.Rows.Add(checked, source, word, keyword)
    End Sub

    Private Function Column(ByVal index As Integer) As String()
        Return dt2.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(index).Value)).ToArray()
    End Function

    <Fact>
    Public Sub TypedLinesBecomeOneKeywordEach()
        Dim box As TextBox = Part(form1, "TextBox8")
        ' The trailing line feed leaves an empty last line, and the two expected rows show that it
        ' adds no keyword.
        box.Text = "seo" & vbLf & "ブログ" & vbLf
        Click(form1, "Button21_Click")
        ' Each typed word gets 追加 as its source in column 1.
        Assert.Equal({"追加", "追加"}, Column(1))
        Assert.Equal({"seo", "ブログ"}, Column(2))
    End Sub

    <Fact>
    Public Sub DeletesCheckedKeywordsOnly()
        AddRow(True, "追加", "a")
        AddRow(True, "追加", "b")
        AddRow(False, "追加", "c")
        AddRow(True, "追加", "d")
        Using d As New Dialogs()
            ' Rows a, b and d are checked, so only c remains, and the handler shows one message.
            Click(form1, "Button5_Click")
            Assert.Equal({"削除しました"}, d.Messages)
        End Using
        Assert.Equal({"c"}, Column(2))
    End Sub

    <Fact>
    Public Sub ClearsTheTable()
        AddRow(False, "追加", "a")
        Click(form1, "Button9_Click")
        Assert.Equal(0, dt2.Rows.Count)
    End Sub

    <Fact>
    Public Sub SortsCompetingSitesAsNumbers()
        ' The values in column 4 carry a leading space, so comparing " 900" with " 1000" as
        ' numbers gives -1, where an ordinal string comparison would put " 1000" first.
        Dim compare As New DataGridViewSortCompareEventArgs(dt2.Columns(4), " 900", " 1000", 0, 1)
        Run(form1, "dt2_SortCompare", dt2, compare)
        Assert.True(compare.Handled)
        Assert.Equal(-1, compare.SortResult)
        compare = New DataGridViewSortCompareEventArgs(dt2.Columns(4), " 1000", " 900", 0, 1)
        Run(form1, "dt2_SortCompare", dt2, compare)
        Assert.Equal(1, compare.SortResult)
        'ほかの列は既定の並べ替えのまま
        compare = New DataGridViewSortCompareEventArgs(dt2.Columns(2), "900", "1000", 0, 1)
        ' Column 2 is left unhandled, so the grid's default comparison applies.
        Run(form1, "dt2_SortCompare", dt2, compare)
        Assert.False(compare.Handled)
    End Sub

    <Theory>
    <InlineData(5, "Form2", "Form3")>
    <InlineData(7, "Form4", Nothing)>
    <InlineData(6, "Form7", Nothing)>
    Public Sub SearchButtonsOpenTheirWindows(ByVal button As Integer, ByVal first As String, ByVal second As String)
        AddRow(False, "追加", "seo")
        ' CurrentCell is set because Form2_Load reads Form1.dt2.CurrentRow, not the clicked cell's
        ' index.
        dt2.CurrentCell = dt2(button, 0)
        Run(form1, "dt2_CellContentClick", dt2, New DataGridViewCellEventArgs(button, 0))
        ' The names are taken before closing, because closed forms leave Application.OpenForms.
        Dim opened As String() = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Name <> "Form1").Select(Function(f) f.GetType().Name).ToArray()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
        ' Column 5 opens both Form2 and Form3, and the Nothing second entry is dropped for the
        ' buttons that open one window.
        Assert.Equal({first, second}.Where(Function(n) n IsNot Nothing), opened)
    End Sub

    <Fact>
    Public Sub CopiesCheckedKeywordsToTheRankTable()
        ' Row 1 has a keyword, so the rank table takes "seo ツール", and row 3 has none, so it takes
        ' its word "ブログ".
        AddRow(True, "Yahoo", "seo", "seo ツール")
        AddRow(False, "追加", "blog")
        AddRow(True, "追加", "ブログ")
        ' The two strings answer the InputBoxes in order, as the site title and then the address.
        Using d As New Dialogs("私のサイト", "http://www.mine.example/")
            Click(form1, "Button2_Click")
            Assert.Equal({"順位表にコピー、保存しました"}, d.Messages)
        End Using
        ' Only the unchecked row stays in dt2 after the copy.
        Assert.Equal({"blog"}, Column(2))
        ' Each rank line is title, address and keyword, followed by five empty tab-separated
        ' fields, and ends in CRLF.
        Assert.Equal("私のサイト" & vbTab & "http://www.mine.example/" & vbTab & "seo ツール" & vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf &
                     "私のサイト" & vbTab & "http://www.mine.example/" & vbTab & "ブログ" & vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf, AppDat("site.txt"))
    End Sub

    <Fact>
    Public Sub CtrlASelectsAllTypedText()
        Dim box As TextBox = Part(form1, "TextBox8")
        box.Text = "seo blog"
        ' The handler is called directly with Control+A, so the check covers its own selection.
        Run(form1, "TextBox8_KeyDown", box, New KeyEventArgs(Keys.Control Or Keys.A))
        Assert.Equal(box.Text.Length, box.SelectionLength)
    End Sub
End Class
