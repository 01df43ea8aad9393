' One class, so that no two tests change the current directory or the error stream at once.
Public Class ProgramTests
    ''' <summary>
    ''' Runs the whole program on the given input lines and returns everything it printed. It uses
    ''' the test binary's folder unless another folder is given.
    ''' </summary>
    Private Shared Function Run(ByVal input As String, Optional ByVal folder As String = Nothing) As String
        Dim output As New StringWriter()
        Program.Run(If(folder, AppContext.BaseDirectory), New StringReader(input), output)
        Return output.ToString()
    End Function

    ''' <summary>
    ''' Captures what action writes to Console.Error, where the HtmlWindow stub prints evaluated
    ''' script. The finally restores the real stream even when action throws.
    ''' </summary>
    Private Shared Function Errors(ByVal action As Action) As String
        Dim written As New StringWriter(), original = Console.Error
        Console.SetError(written)
        Try
            action()
        Finally
            Console.SetError(original)
        End Try
        Return written.ToString()
    End Function

    <Fact>
    Public Sub StartShowsBothLinksAndNoPage()
        ' Empty input yields no link names, so only the start page's two links are printed and no
        ' text.
        Assert.Equal("[heike]" & Environment.NewLine & "[houjyouki]" & Environment.NewLine, Run(""))
    End Sub

    <Fact>
    Public Sub HeikeShowsTheFirstWork()
        Dim shown = Run("heike")
        ' Show prints in tree order, so a work's title and its first text arrive on consecutive
        ' lines.
        Assert.Contains("平家物語" & Environment.NewLine & "平家一門", shown)
        Assert.DoesNotContain("方丈記", shown)
    End Sub

    <Fact>
    Public Sub HoujyoukiShowsTheSecondWork()
        Assert.Contains("方丈記" & Environment.NewLine & "鴨長明", Run("houjyouki"))
    End Sub

    <Fact>
    Public Sub ErrorInAPageIsReportedToTheScriptAndTheProgramGoesOn()
        ' A fresh folder holds its own Contents.xml with one entry. The test expects a
        ' NullReferenceException to reach the script stream, and the later click still to print
        ' that entry's title and text.
        Dim folder = Directory.CreateTempSubdirectory().FullName
        File.WriteAllText(Path.Combine(folder, "Contents.xml"), "<a><情報><内容 title=""T"">X</内容></情報></a>")
        Dim shown As String = Nothing
        Dim script = Errors(Sub() shown = Run("houjyouki" & vbLf & "heike", folder))
        Assert.StartsWith("throw new Error(""Unhandled Error in Silverlight Application ", script)
        Assert.Contains(New NullReferenceException().Message, script)
        Assert.EndsWith("T" & Environment.NewLine & "X" & Environment.NewLine, shown)
    End Sub

    <Fact>
    Public Sub ReportEscapesTheMessageForTheScriptString()
        Dim application As New App()
        Dim script = Errors(Sub()
                                application.RaiseUnhandledException(New Exception("a\b""c" & vbCrLf & "d" & vbLf & "e" & vbCr & "f"))
                                ' The report is queued on the dispatcher, so it reaches
                                ' Console.Error only once the queue runs.
                                Deployment.Current.Dispatcher.Run()
                            End Sub)
        ' A backslash is doubled and a double quote becomes a single quote. CRLF and LF are each
        ' written as \n, and CR as \r.
        Assert.Equal("throw new Error(""Unhandled Error in Silverlight Application a\\b'c\nd\ne\rf"");" & Environment.NewLine, script)
    End Sub
End Class
