''' <summary>
''' Checks the state the program starts in and the shared lookups behind it: the year the main form
''' opens on, the fallback default year, description loading per year, the Dg10 and Dg9 readers, and
''' mapping in both directions between ICD-10 and ICD-9 codes. The readers are shared objects, so
''' each test first calls UseSampleData and sets the SelectedYear it needs. CodeFilesOfEachYear puts
''' Dg10 back to 2027 before it ends.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ShowsTheTabularListOfTheCurrentYear()
        Dim f As frmMain = StartMain()
        Dim ndeNote As TreeNode

        Assert.Equal(2027, f.CurrYear)
        Assert.Contains("2027", f.Text)
        Assert.NotNull(FindNode(f.tvwTab.Nodes, "Chapter 1. (A00-B99) Certain infectious"))
        Assert.NotNull(FindNode(f.tvwTab.Nodes, "Section I10-I1A."))
        ' A long note is wrapped at word boundaries to the tree's width, its rest nested under it.
        ndeNote = FindNode(f.tvwTab.Nodes, "Excludes1:").Nodes(0)
        Assert.StartsWith("A type 1 Excludes note", ndeNote.Text)
        Assert.NotEmpty(ndeNote.Nodes)
        For Each nde As TreeNode In ndeNote.Nodes
            ' Each wrapped piece must measure between 1 pixel and the tree's client width in the
            ' tree's font, so an empty piece or an overlong one fails.
            Assert.InRange(TextRenderer.MeasureText(nde.Text, f.tvwTab.Font).Width, 1, f.tvwTab.ClientSize.Width)
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub ICDYears()
        Dim Folder As String = Path.Combine(Path.GetTempPath, "icdyears")

        Assert.Equal({2015, 2016}, {GetICDYear("B50930"), GetICDYear("B51001")})
        ' Without this year's tabular list, the latest earlier one that is installed.
        Directory.CreateDirectory(Folder)
        ' The file is empty, so the expected 2026 rests on the file's name, not its contents.
        File.WriteAllText(Path.Combine(Folder, "ICD2026_tabular.xml"), "")
        ' The working directory is moved to the folder that holds that file before GetDefaultYear
        ' runs.
        Directory.SetCurrentDirectory(Folder)
        Assert.Equal(2026, GetDefaultYear())
        UseSampleData()
        ' Worked cases: "S72001A" gains a dot after its third character, "I10" has only three
        ' characters and stays as it is, and the already dotted "A00.0" comes back unchanged.
        Assert.Equal({"S72.001A", "I10", "A00.0"}, {FormatICD10("S72001A"), FormatICD10("I10"), FormatICD10("A00.0")})
    End Sub

    <Fact>
    Public Sub CodeFilesOfEachYear()
        UseSampleData()
        LoadDescriptions(2027)
        ' Keys have no dot, and a stored value joins the short and the long text with "][", as
        ' E11A shows.
        Assert.Equal("Type 2 diabetes w/o complications in remission][Type 2 diabetes mellitus without complications in remission", DX10Descs("E11A"))
        Assert.Equal("Essential (primary) hypertension", GetDx10Desc("I10"))
        LoadDescriptions(2026)
        ' E11.A is absent from 2026, and a missing code gives an empty string rather than an
        ' error.
        Assert.Equal("", GetDx10Desc("E11.A"))
        LoadDescriptions(2030)
        ' A year with no data leaves the dictionary empty, so each load replaces the previous
        ' year's entries instead of adding to them.
        Assert.Empty(DX10Descs)

        ' A two-digit year is accepted here, and a four-digit one below.
        Dg10.SelectedYear = 27
        ' Input in lower case and with a dot still reads, and Code comes back in upper case
        ' without the dot.
        Assert.True(Dg10.Read("s72.001a"))
        Assert.Equal({"S72001A", "Fx unsp part of neck of right femur, initial encounter for c"}, {Dg10.Code, Dg10.ShortDescription})
        Assert.True(Dg10.Read("S72") AndAlso Dg10.SevenCharNote.Contains("7th character"))
        Dg10.SelectedYear = 2026
        Assert.False(Dg10.Read("E11.A"))
        ' A failed Read blanks every field, so nothing from the earlier S72 read is left behind.
        Assert.Equal("", Dg10.Code & Dg10.ShortDescription & Dg10.Description & Dg10.SevenCharNote)

        Assert.True(Dg9.Read("401.9"))
        Assert.Equal("Unspecified essential hypertension", Dg9.LongDescription)
        Assert.False(Dg9.Read("999"))
        ' Dg10 goes back to 2027 for any test that reads it afterwards.
        Dg10.SelectedYear = 2027
    End Sub

    <Fact>
    Public Sub MapsAnICD10CodeAndTheCodesUnderItToICD9Clusters()
        Dim Map As New Gem10To09
        ' One string per group, with the ICD-10 code followed by each cluster's ICD-9 codes in
        ' brackets, e.g. "E1129 [25040]".
        Dim Groups As Func(Of String()) = Function() Map.ClusterGroups.Select(Function(g) g.Code & " " & String.Join(" ", g.Clusters.Select(Function(c) "[" & String.Join(",", c.DxCodes.Select(Function(d) d.Code)) & "]"))).ToArray

        UseSampleData()
        I10Gem.SelectedYear = 2027
        Map.ICD10Code = "A0101"
        Assert.Equal({"A0101 [0020]"}, Groups())
        ' A category expands to every code under it, each code as its own group.
        Map.ICD10Code = "E11"
        Assert.Equal({"E1121 [25040]", "E1129 [25040]", "E1165 [25080]", "E119 [25000]", "E11A [25000]"}, Groups())
        ' A dotted code is accepted and gives only its own group.
        Map.ICD10Code = "E11.29"
        Assert.Equal({"E1129 [25040]"}, Groups())
        ' A code with no mapping gives no groups at all.
        Map.ICD10Code = "Z99"
        Assert.Empty(Groups())
    End Sub

    <Fact>
    Public Sub ApproximationsOfICD9Codes()
        UseSampleData()
        I09Gem.SelectedYear = 2027
        ' The formatted text includes descriptions, so that year's descriptions are loaded first.
        LoadDescriptions(2027)
        Assert.Equal("A00.0 Cholera due to Vibrio cholerae 01, biovar cholerae" & vbNewLine & "(Exact Match)", GetFormattedGemData9To10("001.0"))
        ' The second code of a combination is put on a new line after "With".
        Assert.Equal("E11.29 Type 2 diabetes mellitus with other diabetic kidney complication" & vbNewLine & "With N18.9 Chronic kidney disease, unspecified", GetFormattedGemData9To10("25040"))
        ' Alternatives are separated by a line holding only "Or".
        Assert.Equal("S72.001A Fracture of unspecified part of neck of right femur, initial encounter for closed fracture" & vbNewLine & "Or" & vbNewLine &
                     "S72.002A Fracture of unspecified part of neck of left femur, initial encounter for closed fracture", GetFormattedGemData9To10("82000"))
        Assert.Equal("NoDx", GetFormattedGemData9To10("E0009"))
        ' "NoDx" marks a code mapped to no diagnosis, while an unknown code gives an empty string.
        Assert.Equal("", GetFormattedGemData9To10("9999"))
        ' The dotted "250.40" is accepted, and its first cluster holds both codes of the
        ' combination.
        Assert.Equal({"E1129", "N189"}, New Gem09To10 With {.ICD09Code = "250.40"}.ClusterGroups(0).Clusters(0).DxCodes.Select(Function(d) d.Code))
        ' A closed reader loads its file again on the next lookup, for any year.
        I09Gem.Close()
        I09Gem.SelectedYear = 2026
        Assert.Equal("NoDx", GetFormattedGemData9To10("E0009"))
    End Sub

End Class
