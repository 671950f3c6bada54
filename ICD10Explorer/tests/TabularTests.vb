''' <summary>
''' Drives the main form through its controls' event methods and checks what the other controls then
''' show. The areas covered are filling a section when it is expanded, the chapter, section, parent
''' and notes boxes for a clicked diagnosis, going to a typed code, the search tree with its history
''' list, and collapsing. GoToCode sets txtDx and then raises its validating event, which is how a
''' typed code is looked up. Each test opens its own form with StartMain and closes it at the end.
''' </summary>
Public Class TabularTests

    Private Shared Sub GoToCode(ByVal f As frmMain, ByVal Code As String)
        f.txtDx.Text = Code
        ' Setting Text alone does not run the lookup; a fresh CancelEventArgs goes with the raised
        ' validating event.
        Raise(f.txtDx, "OnValidating", New ComponentModel.CancelEventArgs)
    End Sub

    <Fact>
    Public Sub OpeningASectionAddsItsDiagnosesUnderTheirParents()
        Dim f As frmMain = StartMain()
        Dim ndeSection As TreeNode = FindNode(f.tvwTab.Nodes, "Section A00-A09.")

        ' An unopened section's first child is the "^NEW^" placeholder, and expanding the section
        ' swaps it for the section's diagnoses.
        Assert.Equal("^NEW^", ndeSection.Nodes(0).Text)
        ndeSection.Expand()
        Assert.Null(FindNode(ndeSection.Nodes, "^NEW^"))
        ' Diagnoses are nested under their parent category, so A00.0 is the first child of A00.
        Assert.Equal("A00.0 Cholera due to Vibrio cholerae 01, biovar cholerae", FindNode(ndeSection.Nodes, "A00 Cholera").Nodes(0).Text)
        ' The node's Tag holds an Icd10Diag.
        Assert.IsType(Of Icd10Diag)(FindNode(ndeSection.Nodes, "A01.00").Tag)
        f.Close()
    End Sub

    <Fact>
    Public Sub ClickingADiagnosisShowsItsParentsAndNotes()
        Dim f As frmMain = StartMain()

        FindNode(f.tvwTab.Nodes, "Section A00-A09.").Expand()
        ClickNode(f.tvwTab, "A01.00 ")
        Assert.Equal("A01.00", f.txtDx.Text)
        ' The chapter text keeps its trailing space.
        Assert.Equal("Chapter 1. (A00-B99) Certain infectious and parasitic diseases ", f.txtDxChapter.Text)
        Assert.StartsWith("A00-A09 Intestinal infectious diseases", f.txtDxSection.Text)
        ' The parent boxes fill from the top parent down, and any boxes left over stay empty.
        Assert.Equal({"A01 Typhoid and paratyphoid fevers", "A01.0 Typhoid fever", "", ""}, {f.txtDxSub1.Text, f.txtDxSub2.Text, f.txtDxSub3.Text, f.txtDxSub4.Text})
        ClickNode(f.tvwTab, "A00.0 ")
        ' Carriage returns are removed before comparing, so only the line feed between heading and
        ' term counts.
        Assert.Equal("Inclusion Term:" & vbLf & "Classical cholera", f.rtfNotes.Text.Replace(vbCr, ""))
        ' A chapter or section node leaves the diagnosis shown.
        ClickNode(f.tvwTab, "Section A00-A09.")
        Assert.Equal("A00.0", f.txtDx.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub GoesToATypedCode()
        Dim f As frmMain = StartMain()

        ' Starting on the Alpha tab checks that going to a code also switches to the Tabular tab.
        f.tabTvw.SelectedTab = f.Alpha
        GoToCode(f, "s72")
        Assert.Same(f.Tabular, f.tabTvw.SelectedTab)
        Assert.Equal("S72 Fracture of femur", f.tvwTab.SelectedNode.Text)
        ' A category with 7th characters lists them in the notes.
        Assert.Contains("7th Characters:" & vbLf & "A - initial encounter for closed fracture", f.rtfNotes.Text.Replace(vbCr, ""))
        GoToCode(f, "e11.65")
        Assert.Equal("E11.65", f.txtDx.Text)
        ' The second parent box holds E11.6, the category one level above the typed code.
        Assert.Equal("E11.6 Type 2 diabetes mellitus with other specified complications", f.txtDxSub2.Text)
        ' A seven-character code goes to its listed parent.
        GoToCode(f, "S72001A")
        Assert.Equal("S72.001", f.txtDx.Text)
        Assert.Equal("S72.00 Fracture of unspecified part of neck of femur", f.txtDxSub3.Text)
        CloseBoxes(Sub() GoToCode(f, "E11.99"))
        ' An unknown code produces a message that names the code and the year.
        Assert.Equal("Code Not Found: E11.99 is not an ICD-10 code of 2027.", LastBox)
        CloseBoxes(Sub() GoToCode(f, " "))
        ' A blank entry shows no message.
        Assert.Equal("", LastBox)
        f.Close()
    End Sub

    <Fact>
    Public Sub SearchKeepsThePathToEachMatchUntilCleared()
        Dim f As frmMain = StartMain()

        f.txtSearch.Text = "fever"
        Raise(f.cmdSearch, "OnClick", EventArgs.Empty)
        ' A search swaps the visible tree, so the tabular tree is hidden while results show.
        Assert.False(f.tvwTab.Visible)
        Assert.True(f.tvwTSearch.Visible)
        ' Top-level result nodes are chapters, compared up to their first period.
        Assert.Equal({"Chapter 1.", "Chapter 18."}, From n As TreeNode In f.tvwTSearch.Nodes Select n.Text.Substring(0, n.Text.IndexOf(".") + 1))
        f.tvwTSearch.ExpandAll()
        Assert.NotNull(FindNode(f.tvwTSearch.Nodes, "A01.1 Paratyphoid fever A"))
        Assert.NotNull(FindNode(f.tvwTSearch.Nodes, "R50.9 Fever, unspecified"))
        ' A category with no matching text under it is not part of the result.
        Assert.Null(FindNode(f.tvwTSearch.Nodes, "A00 Cholera"))
        ' Both words are required; the category above a match stays as its path.
        f.txtSearch.Text = "Typhoid  MENINGITIS"
        ' Pressing Enter in the search box runs the search just as the button does.
        Raise(f.txtSearch, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        f.tvwTSearch.ExpandAll()
        Assert.NotNull(FindNode(f.tvwTSearch.Nodes, "A01 Typhoid and paratyphoid fevers").Nodes.Find("A01.01", True)(0))
        ' A01.00 lacks "meningitis", so it drops out even though it sits under the same category.
        Assert.Null(FindNode(f.tvwTSearch.Nodes, "A01.00"))
        Assert.Null(FindNode(f.tvwTSearch.Nodes, "Chapter 18."))
        ' The history keeps each search in order and exactly as typed, including the case and the
        ' double space.
        Assert.Equal({"fever", "Typhoid  MENINGITIS"}, f.lstSearch.Items.Cast(Of String))

        ' Clearing shows the tabular tree again, empties the results and the box, and disables the
        ' search button.
        Raise(f.cmdClearSearch, "OnClick", EventArgs.Empty)
        Assert.True(f.tvwTab.Visible)
        Assert.False(f.tvwTSearch.Visible)
        Assert.Equal(0, f.tvwTSearch.Nodes.Count)
        Assert.Equal("", f.txtSearch.Text)
        Assert.False(f.cmdSearch.Enabled)

        ' An earlier search runs again from the list.
        f.lstSearch.SelectedIndex = 0
        Raise(f.lstSearch, "OnClick", EventArgs.Empty)
        Assert.Equal("fever", f.txtSearch.Text)
        ' The re-run gives the same two chapters as the first "fever" search.
        Assert.Equal(2, f.tvwTSearch.Nodes.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub CollapseClosesEveryNodeOfTheShownTree()
        Dim f As frmMain = StartMain()

        f.tvwTab.ExpandAll()
        Raise(f.cmdCollapse, "OnClick", EventArgs.Empty)
        ' Only the top-level nodes are checked for being expanded.
        Assert.Empty(From n As TreeNode In f.tvwTab.Nodes Where n.IsExpanded)
        f.Close()
    End Sub

End Class
