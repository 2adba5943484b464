''' <summary>
''' Prints each command-line argument after RetiraSQLInjection processes it, one result per line.
''' </summary>
Module Program

    Sub Main(ByVal Args As String())
        Dim Remove As New RemoveSqlInjection()
        For Each Texto As String In Args
            Console.WriteLine(Remove.RetiraSQLInjection(Texto))
        Next
    End Sub

End Module
