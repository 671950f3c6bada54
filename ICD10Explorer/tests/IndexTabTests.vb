''' <summary>
''' Drives the index tabs of frmMain over the sample data: clicks on index terms, on the neoplasm
''' and drug table labels, and the index search. A click on a code moves to the Tabular tab and puts
''' the code in txtDx. Each test starts its own form through StartMain and closes it.
''' </summary>
Public Class IndexTabTests

    <Fact>
    Public Sub ATermsClickGoesToItsCode()
        Dim f As frmMain = StartMain()

        ClickNode(f.tvwAlpha, "biovar eltor A00.1")
        ' ClickNode selects the tree's own tab before clicking, so finding Tabular selected here
        ' shows that the click itself switched tabs.
        Assert.Same(f.Tabular, f.tabTvw.SelectedTab)
        Assert.Equal("A00.1", f.txtDx.Text)
        ClickNode(f.tvwExternal, "bed W06")
        Assert.Equal("W06", f.txtDx.Text)
        ' A term without a code, a plus sign, and see / see also references.
        ClickNode(f.tvwAlpha, "femur, femoral")
        ' An X of -12 puts the cursor 12 pixels left of the node's text, on its plus sign. Neither
        ' this click nor the one on the term without a code changes txtDx or leaves the Alpha tab.
        ClickNode(f.tvwAlpha, "Cholera", -12)
        Assert.Same(f.Alpha, f.tabTvw.SelectedTab)
        Assert.Equal("W06", f.txtDx.Text)
        Assert.NotNull(FindNode(f.tvwAlpha.Nodes, "Enteric fever - see Typhoid"))
        Assert.NotNull(FindNode(f.tvwAlpha.Nodes, "Fracture, traumatic - see also Fracture, pathological"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ARowsClickFillsTheLabelsAndALabelsClickGoesToItsCode()
        Dim f As frmMain = StartMain()

        ClickNode(f.tvwNeo, "bone")
        Assert.Equal("C41.9 C79.51 -- D16.9 D48.0 D49.2", String.Join(" ", f.lblNeo0.Text, f.lblNeo1.Text, f.lblNeo2.Text, f.lblNeo3.Text, f.lblNeo4.Text, f.lblNeo5.Text))
        ' Clicking the "--" label keeps the Neoplasms tab, while a label holding a code goes to
        ' that code in Tabular.
        Raise(f.lblNeo2, "OnClick", EventArgs.Empty)
        Assert.Same(f.Neoplasms, f.tabTvw.SelectedTab)
        Raise(f.lblNeo3, "OnClick", EventArgs.Empty)
        Assert.Same(f.Tabular, f.tabTvw.SelectedTab)
        Assert.Equal("D16.9", f.txtDx.Text)
        ClickNode(f.tvwDrug, "beverage")
        Assert.Equal("T51.0X1 --", f.lblDrug0.Text & " " & f.lblDrug5.Text)
        Raise(f.lblDrug0, "OnClick", EventArgs.Empty)
        Assert.Equal("T51.0X1", f.txtDx.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ASearchFindsATermUnderItsParentAndLeavesTheRestOut()
        Dim f As frmMain = StartMain()

        f.txtSearch.Text = "TYPHOID"
        Raise(f.cmdSearch, "OnClick", EventArgs.Empty)
        ' The upper-case query still finds the lower-case term, which keeps its place two levels
        ' below the letter node "F".
        Assert.Equal("F", FindNode(f.tvwASearch.Nodes, "typhoid (abortive)").Parent.Parent.Text)
        Assert.Equal(2, f.tvwASearch.Nodes.Count)
        Assert.Null(FindNode(f.tvwASearch.Nodes, "meningitis"))
        Assert.Null(FindNode(f.tvwASearch.Nodes, "Enteric"))
        Assert.Equal(0, f.tvwESearch.Nodes.Count)
        Assert.NotNull(FindNode(f.tvwAlpha.Nodes, "Cholera"))
        f.Close()
    End Sub

End Class
