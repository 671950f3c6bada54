' Security and Print keep shared state, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SecurityTests

    ' Runs check with General.DataPath on a new folder holding Secu7.txt (PortNumber 7) with lines, or no file
    ' when lines is Nothing, and puts DataPath, PortNumber and the loaded settings back afterwards.
    Private Shared Sub WithSecurityFile(lines As String(), check As Action)
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & Path.DirectorySeparatorChar
        Dim oldPath = General.DataPath, oldPort = General.PortNumber
        Directory.CreateDirectory(folder)
        Try
            General.DataPath = folder
            General.PortNumber = 7
            If lines IsNot Nothing Then File.WriteAllLines(folder & "Secu7.txt", lines)
            check()
        Finally
            General.DataPath = oldPath
            General.PortNumber = oldPort
            Security.ReloadSecuritySettings()
            Directory.Delete(folder, True)
        End Try
    End Sub

    ' Levels in the file are the enum's numbers: 1 full, 2 read-only, 3 no access; keywords match in any case.
    <Theory>
    <InlineData("reports", True, 1, 0, True, False, False)>
    <InlineData("Ledger", True, 2, 150, False, True, False)>
    <InlineData("admin", True, 3, 0, False, False, True)>
    <InlineData("OTHER", True, 0, -1, False, False, True)>
    <InlineData("REPORTS", False, 3, 0, False, False, True)>
    Public Sub Features(keyword As String, withFile As Boolean, level As Integer, value As Double,
                        full As Boolean, part As Boolean, none As Boolean)
        WithSecurityFile(If(withFile, {"REPORTS,1,0", "ledger,2,150", "ADMIN,3,0"}, Nothing),
            Sub()
                Security.ReloadSecuritySettings()
                Assert.Equal(level, CInt(Security.AccessFeatureLevel(keyword)))
                Assert.Equal(value, Security.AccessFeatureValue(keyword))
                Assert.Equal(full, Security.FullAccessFeature(keyword))
                Assert.Equal(part, Security.PartialAccessFeature(keyword))
                Assert.Equal(none, Security.NoAccessFeature(keyword))
            End Sub)
    End Sub

    <Theory>
    <InlineData("REPORTS,1")>
    <InlineData("REPORTS,1,0|reports,2,0")>
    Public Sub BadFileThrows(lines As String)
        WithSecurityFile(lines.Split("|"c), Sub() Assert.ThrowsAny(Of Exception)(Sub() Security.ReloadSecuritySettings()))
    End Sub

End Class
