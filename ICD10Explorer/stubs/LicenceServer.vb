''' <summary>
''' A stand-in for the vendor's licence server, which can't be had here: it refuses every
''' request. It is compiled into the program in the server's place and grants nothing.
''' </summary>
Public Class LicenceServer

    ''' <summary>
    ''' Sends an activation key or a trial extension code (Kind "Activate" or "Extend") and
    ''' returns the server's answer, which is always a refusal.
    ''' </summary>
    Public Function Request(ByVal Kind As String, ByVal Code As String) As String
        Return "The licence server refused the request."
    End Function

End Class
