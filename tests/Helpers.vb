Imports System.Reflection
Imports System.Threading

''' <summary>
''' What the tests share: a pumped wait, message-box answers, private handlers, and a folder and
''' registry key of their own for the stand-in's data files and the settings.
''' </summary>
Module Helpers

    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 6) As Boolean
        Dim till As Date = Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        Loop While Now < till
        Return condition()
    End Function

    ''' <summary>
    ''' Runs action and answers every message box it opens; returns how many opened.
    ''' </summary>
    Function AnswerBoxes(ByVal action As Action, ByVal answer As DialogResult) As Integer
        Dim count As Integer = 0
        Dim answered As New List(Of Form)
        Using t As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                       If f.GetType().Name.Contains("MessageBox") AndAlso Not answered.Contains(f) Then
                                           answered.Add(f)
                                           count += 1
                                           f.DialogResult = answer
                                       End If
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        Return count
    End Function

    Sub CallPrivate(ByVal target As Object, ByVal name As String, ParamArray ByVal args() As Object)
        Dim m As MethodInfo = target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public) _
            .First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length AndAlso
                       (args.Length = 0 OrElse x.GetParameters()(0).ParameterType.IsInstanceOfType(args(0))))
        m.Invoke(target, args)
    End Sub

    ''' <summary>
    ''' A new folder for services.txt and shares.txt, with the given lines, and a registry key of the
    ''' tests' own for the settings.
    ''' </summary>
    Function StandIn(ByVal services As String, ByVal shares As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "informer-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "services.txt"), services)
        File.WriteAllText(Path.Combine(dir, "shares.txt"), shares)
        Environment.SetEnvironmentVariable("WINAPI_STANDIN_DIR", dir)
        informer.AppSettings.KeyPath = "Software\WhatsGoingOnInMyPC.Tests"
        informer.StopWatchers()
        Thread.Sleep(700) ' a stopped watcher ends the pass it is in,
        Application.DoEvents() ' and what it sent is delivered before the next form opens
        ' As in the program, the watchers' events come back through the forms' own context.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Return dir
    End Function

End Module
