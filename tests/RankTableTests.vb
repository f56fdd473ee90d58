''' <summary>The rank table (dt3), its buttons and the settings they save, behind the password check.</summary>
Public Class RankTableTests
    Private ReadOnly form1 As Form = NewForm1()
    Private ReadOnly dt3 As DataGridView = Part(form1, "dt3")

    Private Function Titles() As String()
        Return dt3.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
    End Function

    <Fact>
    Public Sub InvertsTheChecksOfBothTables()
        Dim dt2 As DataGridView = Part(form1, "dt2")
        dt2.Rows.Add(True, "追加", "a")
        ' A blank row whose check cell holds no value is expected to come out checked after the
        ' inversion.
        dt2.Rows.Add()
        dt3.Rows.Add(False, "A")
        dt3.Rows.Add(True, "B")
        ' Dialogs answers any message box the handler shows, though no message is asserted.
        Using d As New Dialogs()
            Click(form1, "Button8_Click")
        End Using
        Assert.Equal({False, True}, dt2.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CBool(r.Cells(0).Value)))
        Assert.Equal({True, False}, dt3.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CBool(r.Cells(0).Value)))
    End Sub

    <Fact>
    Public Sub DeletesCheckedRanksOnlyOnYes()
        dt3.Rows.Add(True, "A", "http://a.example/", "a")
        dt3.Rows.Add(False, "B", "http://b.example/", "b")
        ' Answering No to the confirmation keeps both rows, and Yes deletes checked row A and
        ' saves.
        Using d As New Dialogs(DialogResult.No)
            Click(form1, "Button7_Click")
        End Using
        Assert.Equal({"A", "B"}, Titles())
        Using d As New Dialogs(DialogResult.Yes)
            Click(form1, "Button7_Click")
            ' Last is used because the confirmation question is collected first.
            Assert.Equal("順位表を削除、保存しました", d.Messages.Last())
        End Using
        Assert.Equal({"B"}, Titles())
        ' site.txt is rewritten to hold only B's remaining row.
        Assert.Equal("B" & vbTab & "http://b.example/" & vbTab & "b" & vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf, AppDat("site.txt"))
    End Sub

    <Fact>
    Public Sub SavesThresholdAndRankTable()
        CType(Part(form1, "TextBox5"), TextBox).Text = "5000"
        ' Columns 1 to 8 become the tab-separated fields of site.txt, and column 0, the check, is
        ' not saved.
        dt3.Rows.Add(False, "A", "http://a.example/", "a", "3", "4", "5", "6", "7")
        Using d As New Dialogs()
            Click(form1, "Button3_Click")
            Assert.Equal({"保存しました"}, d.Messages)
        End Using
        ' TextBox5's text is saved as it stands to textbox.txt.
        Assert.Equal("5000", AppDat("textbox.txt"))
        Assert.Equal("A" & vbTab & "http://a.example/" & vbTab & "a" & vbTab & "3" & vbTab & "4" & vbTab & "5" & vbTab & "6" & vbTab & "7" & vbCrLf, AppDat("site.txt"))
    End Sub
End Class
