''' <summary>
''' Entry point that stores the command-line arguments in a shared field, then shows the IconConfig
''' dialog modally.
''' </summary>
Module Module1

    Public sCmdArgs() As String

    Sub Main(ByVal sArgs() As String)
        sCmdArgs = sArgs
        Dim f As New IconConfig()
        f.ShowDialog()
    End Sub

End Module
