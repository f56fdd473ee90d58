Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Reaches the program as it joins itself: Form1 is its default instance (My.Forms.Form1).</summary>
Module Program
    Private Const Members As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
    Private ReadOnly App As Assembly = Assembly.Load("part")

    ''' <summary>A new default Form1 on this thread, created and not shown (its Load is the password check),
    ''' working in a new folder that holds AppDat as Form1_Load leaves it.</summary>
    Function NewForm1() As Form
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(dir, "AppDat"))
        Directory.SetCurrentDirectory(dir)
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim forms As Object = App.GetTypes().Single(Function(t) t.Name = "MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim form1 As PropertyInfo = forms.GetType().GetProperty("Form1")
        form1.SetValue(forms, Nothing)
        Return form1.GetValue(forms)
    End Function

    ''' <summary>A control or field of the program's, by its name.</summary>
    Function Part(ByVal owner As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = owner.GetType().GetProperty(name, Members)
        Return If(p IsNot Nothing, p.GetValue(owner), owner.GetType().GetField(name, Members).GetValue(owner))
    End Function

    ''' <summary>Calls a handler or worker of the program's, by its name.</summary>
    Function Run(ByVal owner As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return owner.GetType().GetMethod(name, Members).Invoke(owner, args)
    End Function

    Function Click(ByVal owner As Object, ByVal handler As String) As Object
        Return Run(owner, handler, owner, EventArgs.Empty)
    End Function

    Function AppDat(ByVal file As String) As String
        Return System.IO.File.ReadAllText(Path.Combine(Environment.CurrentDirectory, "AppDat", file), System.Text.Encoding.Default)
    End Function

    ''' <summary>Pumps messages until the condition holds, for at most a minute.</summary>
    Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While Not condition() AndAlso sw.Elapsed.TotalSeconds < 60
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub
End Module

''' <summary>Answers the program's modal dialogs as they open: an InputBox takes the next string,
''' a message box the next DialogResult (OK where none is queued); Messages keeps each message.</summary>
Class Dialogs
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As Queue(Of Object)
    Private WithEvents ticker As New System.Windows.Forms.Timer With {.Interval = 50}

    Sub New(ParamArray answers() As Object)
        Me.answers = New Queue(Of Object)(answers)
        ticker.Start()
    End Sub

    Private Sub Answer() Handles ticker.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
            Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            If text Is Nothing Then
                box.Controls.OfType(Of TextBox)().Single().Text = answers.Dequeue()
                box.AcceptButton.PerformClick()
            Else
                Messages.Add(text.GetValue(box))
                Dim result As String = If(answers.Count > 0 AndAlso TypeOf answers.Peek() Is DialogResult, answers.Dequeue(), DialogResult.OK).ToString()
                box.Controls.OfType(Of Button)().Single(Function(b) b.Text = result).PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
    End Sub
End Class
