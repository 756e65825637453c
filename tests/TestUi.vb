Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>Driving forms in tests: a UI thread of their own, the controls of a form, and the dialogs an action opens.</summary>
Public Module TestUi

    ''' <summary>Runs body on a new STA thread (which gets its own default form instances) and rethrows what it threw.</summary>
    Public Sub OnUi(body As Action)
        Dim err As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    err = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>Runs xdotool on the test's X display (mouse and window search) and returns what it printed.</summary>
    Public Function Xdo(ParamArray args() As Object) As String
        Using p = Process.Start(New ProcessStartInfo("xdotool", String.Join(" ", args.Select(Function(a) """" & CStr(a) & """"))) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return out
        End Using
    End Function

    ''' <summary>Runs check every 200 ms until it answers (not Nothing, not False), at most tries times; returns the last answer.</summary>
    Public Function Poll(Of T)(check As Func(Of T), Optional tries As Integer = 100) As T
        Dim answer As T
        For i = 1 To tries
            Thread.Sleep(200)
            answer = check()
            If answer IsNot Nothing AndAlso Not answer.Equals(False) Then Exit For
        Next
        Return answer
    End Function

    Public Iterator Function Descendants(c As Control) As IEnumerable(Of Control)
        For Each child As Control In c.Controls
            Yield child
            For Each d In Descendants(child)
                Yield d
            Next
        Next
    End Function

    ''' <summary>
    ''' Runs action; each modal dialog it opens is answered by clicking the next of the named buttons, or closed
    ''' once none is left. Returns what each dialog said: Text is a message box's message, else the dialog's labels
    ''' joined by "|"; Caption is its title. The current folder is put back afterwards.
    ''' </summary>
    Public Function Dialogs(action As Action, ParamArray buttons() As String) As List(Of (Text As String, Caption As String))
        Dim said As New List(Of (Text As String, Caption As String))
        Dim queue As New Queue(Of String)(buttons)
        Dim cwd As String = Directory.GetCurrentDirectory()
        Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If Not f.Modal OrElse Not f.Visible Then Continue For
                                           Dim all = Descendants(f).ToList()
                                           Dim button As Button = Nothing
                                           If queue.Count > 0 Then
                                               button = all.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = queue.Peek())
                                               If button Is Nothing Then Continue For
                                               queue.Dequeue()
                                           End If
                                           Dim message = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                           said.Add((If(message IsNot Nothing, CStr(message.GetValue(f)), String.Join("|", all.OfType(Of Label).Select(Function(l) l.Text))), f.Text))
                                           If button IsNot Nothing Then button.PerformClick() Else f.Close()
                                           Exit For
                                       Next
                                   End Sub
            timer.Start()
            Try
                action()
            Finally
                timer.Stop()
                Directory.SetCurrentDirectory(cwd)
            End Try
        End Using
        Return said
    End Function
End Module
