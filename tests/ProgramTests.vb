' One class, so that no two tests change the current directory or the error stream at once.
Public Class ProgramTests
    Private Shared Function Run(ByVal input As String, Optional ByVal folder As String = Nothing) As String
        Dim output As New StringWriter()
        Program.Run(If(folder, AppContext.BaseDirectory), New StringReader(input), output)
        Return output.ToString()
    End Function

    <Fact>
    Public Sub StartShowsBothLinksAndNoPage()
        Assert.Equal("[heike]" & Environment.NewLine & "[houjyouki]" & Environment.NewLine, Run(""))
    End Sub

    <Fact>
    Public Sub HeikeShowsTheFirstWork()
        Dim shown = Run("heike")
        Assert.Contains("平家物語" & Environment.NewLine & "平家一門", shown)
        Assert.DoesNotContain("方丈記", shown)
    End Sub

    <Fact>
    Public Sub HoujyoukiShowsTheSecondWork()
        Assert.Contains("方丈記" & Environment.NewLine & "鴨長明", Run("houjyouki"))
    End Sub
End Class
