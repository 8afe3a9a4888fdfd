Imports System.Reflection

''' <summary>
''' Runs the ColorTool command as the host program does (ArcMap stand-in: document from layer
''' files, OnCreate, then the modal OnClick) and drives the dialogs it opens: each step waits for
''' a dialog of its kind to show, then acts on it. Message boxes are answered the same way.
''' </summary>
Public Class Session
    Public ReadOnly App As ArcMap.Application
    Public ReadOnly Folder As String
    ''' <summary>The text of each message box answered, in order.</summary>
    Public ReadOnly Messages As New List(Of String)

    Private ReadOnly steps As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private ReadOnly handled As New HashSet(Of Form)
    Private ReadOnly timers As New List(Of Timer)
    Private failure As Exception
    Private lastProgress As DateTime

    ''' <summary>Layers are written to CSV files in a fresh folder, which is also the working folder.</summary>
    Public Sub New(ByVal layers As String(), ByVal ParamArray args As String())
        Folder = Path.Combine(Path.GetTempPath(), "ctp-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        For i As Integer = 0 To layers.Length - 1 Step 2
            File.WriteAllText(layers(i) & ".csv", layers(i + 1))
        Next
        StyleGallery.Clear()
        App = ArcMap.Program.Build(args)
    End Sub

    Public Function Layer(ByVal name As String, Optional ByVal map As Integer = 0) As FeatureLayer
        Dim maps As IMaps = App.MxDocument.Maps
        For i As Integer = 0 To maps(map).LayerCount - 1
            If maps(map).Layer(i).Name = name Then Return maps(map).Layer(i)
        Next
        Return Nothing
    End Function

    ''' <summary>Acts on the next dialog of type T to show.</summary>
    Public Function Dialog(Of T As Form)(ByVal action As Action(Of T)) As Session
        steps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) TypeOf f Is T, Sub(f) action(CType(f, T))))
        Return Me
    End Function

    ''' <summary>Answers the next message box with the given button.</summary>
    Public Function Answer(ByVal result As DialogResult) As Session
        steps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) f.GetType().Name = "MessageBoxForm",
            Sub(f)
                Messages.Add(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dismiss(f, result)
            End Sub))
        Return Me
    End Function

    ''' <summary>Answers the next input box with the given text.</summary>
    Public Function Type(ByVal text As String) As Session
        steps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) f.GetType().Assembly IsNot GetType(ColorTool9).Assembly AndAlso f.Controls.OfType(Of TextBox).Any(),
            Sub(f)
                f.Controls.OfType(Of TextBox).First().Text = text
                Dismiss(f, DialogResult.OK)
            End Sub))
        Return Me
    End Function

    ''' <summary>Starts the command and returns when its dialog has closed and every step ran.</summary>
    Public Function Run() As Session
        Dim command As New ColorTool9
        command.OnCreate(App)
        lastProgress = DateTime.Now
        Watch()
        command.OnClick()
        timers.ForEach(Sub(t) t.Dispose())
        If failure IsNot Nothing Then Throw New Exception("A step failed: " & failure.Message, failure)
        Assert.True(steps.Count = 0, steps.Count & " step(s) found no dialog to act on")
        Return Me
    End Function

    ''' <summary>
    ''' One timer for each level of modal dialogs: a step that opens another dialog blocks in it,
    ''' so the next step is taken by a fresh timer. After a failure, or 20 s without progress, the
    ''' topmost form is closed on each tick, so nested modal loops end one at a time.
    ''' </summary>
    Private Sub Watch()
        Dim timer As New Timer With {.Interval = 25}
        timers.Add(timer)
        AddHandler timer.Tick,
            Sub()
                If steps.Count = 0 OrElse failure IsNot Nothing Then
                    If failure IsNot Nothing OrElse (DateTime.Now - lastProgress).TotalSeconds > 20 Then CloseTop()
                    Return
                End If
                Dim form As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(
                    Function(f) f.Visible AndAlso Not handled.Contains(f) AndAlso steps.Peek().Key(f))
                If form Is Nothing Then
                    If (DateTime.Now - lastProgress).TotalSeconds > 20 Then
                        failure = New TimeoutException("No dialog came for the next step")
                        CloseTop()
                    End If
                    Return
                End If
                timer.Stop()
                handled.Add(form)
                ' Once hidden it counts as a new dialog when it is shown again.
                AddHandler form.VisibleChanged, Sub() If Not form.Visible Then handled.Remove(form)
                lastProgress = DateTime.Now
                Dim stepAction As Action(Of Form) = steps.Dequeue().Value
                Watch()
                Try
                    stepAction(form)
                Catch ex As Exception
                    If failure Is Nothing Then failure = ex
                End Try
                lastProgress = DateTime.Now
            End Sub
        timer.Start()
    End Sub

    Private Sub CloseTop()
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) o.Visible)
        If f IsNot Nothing Then Dismiss(f, DialogResult.Cancel)
    End Sub

    ''' <summary>
    ''' Ends a dialog with the given result. It is hidden first: under Mono a dialog closed by its
    ''' modal loop waits forever for the window's unmap when it was not hidden from an event.
    ''' </summary>
    Private Shared Sub Dismiss(ByVal f As Form, ByVal result As DialogResult)
        f.Hide()
        If f.Modal Then f.DialogResult = result Else f.Close()
    End Sub

    ''' <summary>What the host prints after the command: renderers, ramps and legend.</summary>
    Public Function Report() As String
        Dim output As New StringWriter
        ArcMap.Program.Report(App, output)
        Return output.ToString()
    End Function
End Class

''' <summary>What the tests do to the dialogs' controls, as a user would.</summary>
Public Module Controls
    ''' <summary>Picks item text in a list box or combo box.</summary>
    Public Sub Pick(ByVal box As ListControl, ByVal text As String)
        If TypeOf box Is ComboBox Then
            CType(box, ComboBox).SelectedIndex = CType(box, ComboBox).Items.IndexOf(text)
        Else
            CType(box, ListBox).SelectedIndex = CType(box, ListBox).Items.IndexOf(text)
        End If
    End Sub
End Module
