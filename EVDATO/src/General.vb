''' <summary>
''' Settings shared by the library and the programs that use it, and the string helpers they call.
''' </summary>
Public Module General

    ''' <summary>
    ''' The practice's data folder, ending with a separator so that DataPath &amp; name is a path.
    ''' </summary>
    Public DataPath As String = "." & IO.Path.DirectorySeparatorChar
    Public Practice As String = "1"
    Public PortNumber As Integer = 1
    ''' <summary>
    ''' The folder of the running program, ending with a separator.
    ''' </summary>
    Public ExePath As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' The last n characters of s, or all of s when it is shorter.
    ''' </summary>
    Public Function JRight(ByVal s As String, ByVal n As Integer) As String
        Return Right(s, n)
    End Function

    ''' <summary>
    ''' The first n characters of s, or all of s when it is shorter.
    ''' </summary>
    Public Function JLeft(ByVal s As String, ByVal n As Integer) As String
        Return Left(s, n)
    End Function

    ''' <summary>
    ''' s padded with spaces or cut to exactly n characters.
    ''' </summary>
    Public Function JPadRight(ByVal s As String, ByVal n As Integer) As String
        Return Left(s & Space(n), n)
    End Function

End Module
