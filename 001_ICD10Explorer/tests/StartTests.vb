Public Class StartTests

    <Fact>
    Public Sub ShowsTheTabularListOfTheCurrentYear()
        Dim f As frmMain = StartMain()

        Assert.Equal(2027, f.CurrYear)
        Assert.Contains("2027", f.Text)
        Assert.NotNull(FindNode(f.tvwTab.Nodes, "Chapter 1. (A00-B99) Certain infectious"))
        Assert.NotNull(FindNode(f.tvwTab.Nodes, "Section I10-I1A."))
        f.Close()
    End Sub

End Class
