''' <summary>
''' xUnit facts pin RetiraSQLInjection outputs: doubled single quotes, case-insensitive keyword
''' removal, and empty text for empty or Nothing input.
''' </summary>
Public Class RemoveSqlInjectionTests

    <Fact>
    Public Sub RetiraSQLInjectionDoublesQuotesAndStripsKeywords()
        Dim Remove As New RemoveSqlInjection()
        Assert.Equal("a''  b  c>", Remove.RetiraSQLInjection("a' SeLeCt b -- c UNION <script>"))
        Assert.Equal("abc", Remove.RetiraSQLInjection("a union b UNION c"))
        ' Removing the inner SELECT rejoins another SELECT, which the expected output shows is
        ' removed too.
        Assert.Equal("a  b", Remove.RetiraSQLInjection("a SELSELECTECT b"))
    End Sub

    <Fact>
    Public Sub RetiraSQLInjectionGivesEmptyForEmptyText()
        Dim Remove As New RemoveSqlInjection()
        Assert.Equal("", Remove.RetiraSQLInjection(""))
        Assert.Equal("", Remove.RetiraSQLInjection(Nothing))
    End Sub

End Class
