' Plays the browser plug-in's part: starts App, shows what its page shows and clicks the links named on input.
Public Module Program
    Sub Main()
        Run(AppContext.BaseDirectory, Console.In, Console.Out)
    End Sub

    Public Sub Run(ByVal folder As String, ByVal input As TextReader, ByVal output As TextWriter)
        ' Relative paths the application opens now resolve under folder. The tests rely on this to
        ' supply their own data files.
        Directory.SetCurrentDirectory(folder)
        Dim application As New App()
        ' Startup is raised before RootVisual is read, so a Startup handler must set RootVisual
        ' before Loaded is raised on it.
        application.RaiseStartup()
        application.RootVisual.RaiseLoaded()
        Show(application.RootVisual, output)
        Dim line = input.ReadLine()
        While line IsNot Nothing
            ' Links are matched by exact Content. If two links share a text, the first in Walk's
            ' depth-first order wins.
            Dim link = Walk(application.RootVisual).OfType(Of HyperlinkButton)().FirstOrDefault(Function(l) l.Content = line)
            If link Is Nothing Then
                output.WriteLine("No link: " & line)
            Else
                ' The exception filter runs the application's UnhandledException handlers first.
                ' If they mark it handled, the exception is swallowed and the loop goes on;
                ' otherwise it propagates out of Run.
                Try
                    link.RaiseClick()
                Catch exception As Exception When application.RaiseUnhandledException(exception)
                End Try
                ' Calls queued with BeginInvoke run here, so their effects are in the tree before
                ' it is printed.
                Deployment.Current.Dispatcher.Run()
                Show(application.RootVisual, output)
            End If
            line = input.ReadLine()
        End While
        application.RaiseExit()
    End Sub

    Private Sub Show(ByVal root As FrameworkElement, ByVal output As TextWriter)
        For Each element As Object In Walk(root)
            ' element is typed Object, so Content and Text are bound late at run time.
            If TypeOf element Is HyperlinkButton Then output.WriteLine("[" & element.Content & "]")
            If TypeOf element Is TextBlock Then output.WriteLine(element.Text)
        Next
    End Sub

    ''' <summary>
    ''' Walks in pre-order: each element comes before its children, and children come in list order.
    ''' </summary>
    Private Iterator Function Walk(ByVal element As FrameworkElement) As IEnumerable(Of FrameworkElement)
        Yield element
        For Each child In element.Children
            For Each descendant In Walk(child)
                Yield descendant
            Next
        Next
    End Function
End Module
