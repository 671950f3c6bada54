' TEMPORARY, dropped at merge: stand-ins for the go-to-code and the search of issue 3, so that
' the index tabs can be built and tested before that work is merged.
Partial Public Class frmMain

    Private Sub FindTabDx(ByVal Code As String)
        tabTvw.SelectedTab = Tabular
        txtDx.Text = UCase(Replace(Code, "-", ""))
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        SearchText = txtSearch.Text
        SearchTerms = Split(SearchText)
        tvwASearch.Nodes.Clear()
        tvwESearch.Nodes.Clear()
        tvwNSearch.Nodes.Clear()
        tvwDSearch.Nodes.Clear()
        LoadIndexes()
        tvwAlpha.Visible = False
        tvwASearch.Visible = True
        tvwNeo.Visible = False
        tvwNSearch.Visible = True
    End Sub

End Class
