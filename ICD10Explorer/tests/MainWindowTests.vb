''' <summary>
''' Exercises frmMain apart from its index: the ICD year menu, the list of new codes, the ICD-9
''' lookup with its ICD-10 approximations, the licence commands, and returning the shown code in a
''' file. Windows opened during a click are answered by Answering's timer, and BoxText tells message
''' boxes from other windows.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub ChangesTheYearToAnInstalledOneOnly()
        Dim f As frmMain = StartMain()
        Dim Boxes As New List(Of String)

        f.txtSearch.Text = "fever"
        Raise(f.cmdSearch, "OnClick", EventArgs.Empty)
        f.tabTvw.SelectedTab = f.tabNew
        ' Last picks an installed year. Next names one that is not, so its message is the only box
        ' and the year chosen by Last stays in force.
        Answering(Sub(Frm)
                      Boxes.Add(BoxText(Frm))
                      Frm.Close()
                  End Sub, Sub()
                               Raise(f.mnuICDYearLast, "OnClick", EventArgs.Empty)
                               Raise(f.mnuICDYearNext, "OnClick", EventArgs.Empty)
                           End Sub)
        Assert.Equal({"ICD year 2028 is not installed."}, Boxes)
        ' The form and the three shared year readers change together, and DX10Descs is reloaded
        ' for that year, which has no E11A.
        Assert.Equal({2026, 2026, 2026, 2026}, {f.CurrYear, Dg10.SelectedYear, I10Gem.SelectedYear, I09Gem.SelectedYear})
        Assert.Contains("2026", f.Text)
        Assert.True(f.mnuICDYearLast.Checked And Not f.mnuICDYearCurrent.Checked)
        Assert.Equal("", GetDx10Desc("E11A"))
        Assert.False(CType(FindNode(f.tvwTab.Nodes, "Section I10-I1A.").Tag, ICD10Section).Diags.Contains("I1A"))
        ' tabNew was selected and is removed for this year, so the selection falls to Tabular.
        Assert.False(f.tabTvw.TabPages.Contains(f.tabNew))
        Assert.Same(f.Tabular, f.tabTvw.SelectedTab)
        ' The search is cleared, and 2026 has no index files.
        Assert.True(f.tvwTab.Visible And Not f.tvwTSearch.Visible)
        Assert.Equal(0, f.tvwAlpha.Nodes.Count + f.tvwExternal.Nodes.Count + f.tvwNeo.Nodes.Count + f.tvwDrug.Nodes.Count)
        Raise(f.mnuICDYearCurrent, "OnClick", EventArgs.Empty)
        Assert.True(CType(FindNode(f.tvwTab.Nodes, "Section I10-I1A.").Tag, ICD10Section).Diags.Contains("I1A"))
        Assert.True(f.tabTvw.TabPages.Contains(f.tabNew) And f.mnuICDYearCurrent.Checked)
        f.Close()
    End Sub

    <Fact>
    Public Sub ListsTheNewCodesAndShowsTheClickedOne()
        Dim f As frmMain = StartMain()

        ' Each node's Tag holds the code without its dot, and its Text holds the dotted code and
        ' its description.
        Assert.Equal({"E11A E11.A Type 2 diabetes mellitus without complications in remission", "I1A I1A Other hypertension", "I1A0 I1A.0 Resistant hypertension"}, f.tvwNew.Nodes.Cast(Of TreeNode).Select(Function(n) n.Tag & " " & n.Text))
        ClickNode(f.tvwNew, "I1A.0 ")
        Assert.StartsWith("Resistant hypertension", f.rtfNew.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub LooksUpAnICD9CodeWithItsApproximations()
        Dim f As frmMain = StartMain()

        f.tabTvw.SelectedTab = f.ICD9
        f.txtICD9.Focus()
        f.txtICD9.Text = "250.40"
        Raise(f.cmdGoICD9, "OnClick", EventArgs.Empty)
        Assert.Equal({"25040", "DMII renl nt st uncntrld", "Diabetes with renal manifestations, type II or unspecified type, not stated as uncontrolled"}, {f.lblIcd9.Text, f.lblShort.Text, f.lblLong.Text})
        ' GetFormattedGemData9To10 gives one combination cluster here: the first code, then "With
        ' " and the second. No "(Exact Match)" line follows, because the cluster is not all exact.
        Assert.Equal({"E11.29 Type 2 diabetes mellitus with other diabetic kidney complication", "With N18.9 Chronic kidney disease, unspecified"}, f.rtfICD9.Lines)
        f.txtICD9.Select(0, 0)
        f.txtICD9.Focus()
        ' Focusing the box again selects all six characters of "250.40".
        Assert.Equal(6, f.txtICD9.SelectionLength)
        f.txtICD9.Text = "999"
        ' Changing the text clears the previous answer at once, before Go is pressed.
        Assert.Equal({"", "", ""}, {f.lblShort.Text, f.lblLong.Text, f.rtfICD9.Text})
        Raise(f.cmdGoICD9, "OnClick", EventArgs.Empty)
        Assert.Equal("Unknown ICD-9 code.", f.lblShort.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub RefusesActivationAndTrialExtension()
        Dim f As frmMain = StartMain()
        Dim Boxes As New List(Of String)

        Answering(Sub(Frm)
                      If BoxText(Frm) Is Nothing Then
                          ' Windows without message-box text are the activation and extension
                          ' prompts. The extension gets an empty code, activation gets a key, and
                          ' then the first button is pressed.
                          Frm.Controls.OfType(Of TextBox).First.Text = If(Frm.Text = "Extend Trial", "", "ABC-123")
                          Frm.Controls.OfType(Of Button).First.PerformClick()
                      Else
                          Boxes.Add(BoxText(Frm))
                          Frm.Close()
                      End If
                  End Sub, Sub()
                               Raise(f.mnuActDeact, "OnClick", EventArgs.Empty)
                               Raise(f.cmdExtendTrial, "OnClick", EventArgs.Empty)
                           End Sub)
        ' In all, one box appears, holding the refusal that LicenceServer.Request returns for
        ' every request, and the trial label stays shown.
        Assert.Equal({"The licence server refused the request."}, Boxes)
        Assert.True(f.lblTrialVersion.Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub ReturnsTheCodeShownToTheCaller()
        Dim f As frmMain = StartMain()
        Dim Returned As String = General.DataPath & "ICD10ExplorerSelected1.txt"
        Dim Boxes As Integer

        ' Deleting the file first keeps one left by an earlier run from passing the final check.
        File.Delete(Returned)
        Answering(Sub(Frm)
                      Boxes += 1
                      Frm.Close()
                  End Sub, Sub() Raise(f.cmdReturnSelected, "OnClick", EventArgs.Empty))
        Assert.Equal(1, Boxes)
        f.txtDx.Text = "S72.001A"
        Raise(f.cmdReturnSelected, "OnClick", EventArgs.Empty)
        ' The file holds exactly the dotted code, and afterwards frmMain is no longer visible.
        Assert.Equal("S72.001A", File.ReadAllText(Returned))
        Assert.False(f.Visible)
    End Sub

End Class
