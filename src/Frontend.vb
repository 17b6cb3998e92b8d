''' <summary>
''' Dispatches on command-line arguments. With none it prints usage. With "-e" and exactly two more
''' it expands a script into a directory through Dirst.Convert. With "--about" it prints a banner.
''' Otherwise one Dirst instance runs each argument in order. Any exception is written to standard
''' error with its stack trace.
''' </summary>
Module Frontend

    <STAThread>
    Sub Main(ByVal Args() As String)
        Try
            If Args.Length = 0 Then
                Console.Out.WriteLine("usage: Dirst [src1] <src2> ... <srcn>")
                Console.Out.WriteLine("usage: Dirst -e [in_script] [out_dir]")
                Console.Out.WriteLine("")
                Console.Out.WriteLine("note: -e expands the given script into a directory")
                Return
            End If
            ' Both tests must hold, so "-e" with any other argument count falls through, and "-e"
            ' itself is then passed to Run like a source name.
            If Args(0).ToLowerInvariant = "-e" And Args.Length = 3 Then
                If Dirst.Convert(Args(1), Args(2)) Then
                    Console.Out.WriteLine("Conversion successful.")
                Else
                    Console.Out.WriteLine("Conversion failed.")
                End If
                Return
            ElseIf Args(0).ToLowerInvariant = "--about" Then
                Console.Out.WriteLine("Dirst interpreter")
                Return
            End If
            Dim Interpreter As New Dirst
            For Each arg As String In Args
                Interpreter.Run(arg)
            Next
        Catch ex As Exception
            Console.Error.WriteLine("FATAL ERROR:" + ex.Message)
            Console.Error.WriteLine("STACK TRACE:" + ex.StackTrace)
        End Try
    End Sub
End Module
