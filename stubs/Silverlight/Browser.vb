' Stands in for the browser around the plug-in and the plug-in's dispatcher: no script runs, calls queue until the host runs them.
Namespace System.Windows.Browser
    Public Class HtmlPage
        Public Shared ReadOnly Property Window As New HtmlWindow
    End Class

    Public Class HtmlWindow
        Public Sub Eval(ByVal code As String)
            Console.Error.WriteLine(code)
        End Sub
    End Class
End Namespace

Namespace System.Windows.Threading
    Public Class Dispatcher
        Private ReadOnly queue As New Queue(Of Action)

        Public Sub BeginInvoke(ByVal method As [Delegate], ByVal ParamArray args() As Object)
            queue.Enqueue(Sub() method.DynamicInvoke(args))
        End Sub

        ' Runs the queued calls, as the plug-in does between events.
        Public Sub Run()
            While queue.Count > 0
                queue.Dequeue()()
            End While
        End Sub
    End Class
End Namespace
