Public Class Dirst

    ' Variables, shared by all sources run
    Private Vars As New Dictionary(Of String, Double)

    ' Makes under OutDir each directory the script lists, one a line
    Public Shared Function Convert(ByVal InScript As String, ByVal OutDir As String) As Boolean
        Try
            For Each Line As String In File.ReadAllLines(InScript)
                Directory.CreateDirectory(Path.Combine(OutDir, Line))
            Next
            Return True
        Catch
            Return False
        End Try
    End Function

    ' Runs a program directory, or a script expanded into a temporary one
    Public Sub Run(ByVal Src As String)
        If File.Exists(Src) Then
            Dim Tmp As String = Directory.CreateTempSubdirectory().FullName
            Try
                Convert(Src, Tmp)
                Run(Tmp)
            Finally
                Directory.Delete(Tmp, True)
            End Try
            Return
        End If
        ' A variable's value, else the number Val reads
        Dim Value = Function(Word As String) Vars.GetValueOrDefault(Word, Val(Word))
        For Each Command As String In Directory.GetDirectories(Src).Order(StringComparer.Ordinal)
            Dim Words() As String = Path.GetFileName(Command).Split(" "c)
            Select Case Words(1)
                Case "print"
                    Console.Out.WriteLine(Value(Words(2)))
                Case "add"
                    Vars(Words(2)) = Value(Words(2)) + Value(Words(3))
                Case "while"
                    While Value(Words(2)) <> 0
                        Run(Command)
                    End While
                Case Else
                    Throw New Exception("Unknown command: " + Words(1))
            End Select
        Next
    End Sub
End Class
