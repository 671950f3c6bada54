''' <summary>
''' Holds an empty Sub Main, so calling it does no work.
''' </summary>
Module Module1

    Sub Main()
    End Sub

End Module
