''' <summary>
''' Prepares text for use in SQL by doubling each single quote once. It then strips a fixed list of
''' SQL keywords, comment markers and script prefixes, ignoring case, and repeats the stripping
''' until a full pass changes nothing.
''' </summary>
Public Class RemoveSqlInjection

    ''' <summary>
    ''' Returns the cleaned text. Nothing and the empty string both give an empty string, because VB
    ''' string comparison treats Nothing as equal to an empty string.
    ''' </summary>
    Public Function RetiraSQLInjection(ByVal Texto As String) As String
        If Texto <> "" Then
            ' Doubling happens once, outside the loop, so quotes produced here are not doubled
            ' again on later passes.
            Texto = Replace(Texto, "'", "''")
            Dim Anterior As String
            ' Passes repeat because a removal can join fragments into a new phrase. For example,
            ' "SELSELECTECT" becomes "SELECT" after one pass and "" after the second, and a third,
            ' unchanged pass ends the loop.
            Do
                Anterior = Texto
                ' CompareMethod.Text makes matching ignore case. Every change removes characters,
                ' so the text only shrinks and the loop always ends.
                Texto = Replace(Texto, "INSERT INTO", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "TRUNCATE TABLE", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "UPDATE", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "DELETE FROM", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "SELECT", "", , , CompareMethod.Text)
                Texto = Replace(Texto, " UNION ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "INNER JOIN ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "LEFT JOIN ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "RIGHT JOIN ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "OUTER JOIN ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "DROP TABLE ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "DROP DATABASE ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "ALTER TABLE ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "ALTER PROCEDURE ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "GRANT ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "HAVING ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "-SHUTDOWN", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "--", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "WAITFOR DELAY", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "SET @", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "EXEC ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "EXEC(", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "CONVERT ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "CONVERT(", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "CAST ", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "CAST(", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "SP_EXECSQL", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "DECLARE @", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "<SCRIPT", "", , , CompareMethod.Text)
                Texto = Replace(Texto, "JAVASCRIPT:", "", , , CompareMethod.Text)
            Loop While Texto <> Anterior
            Return Texto
        Else
            Return ""
        End If
    End Function

End Class
