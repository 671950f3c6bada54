<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private isActivated As Boolean
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent creates every control declared below; until it runs, each of those
    ''' fields is Nothing, so nothing may come before it here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally lets the base form release its window and resources even if disposing the
        ' component container throws.
        Try
            ' disposing is False when called from the finalizer, where other managed objects must
            ' not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tvwASearch As System.Windows.Forms.TreeView
    Friend WithEvents tvwESearch As System.Windows.Forms.TreeView
    Friend WithEvents tvwNSearch As System.Windows.Forms.TreeView
    Friend WithEvents tvwDSearch As System.Windows.Forms.TreeView
    Friend WithEvents cmdClearSearch As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdReturnSelected As System.Windows.Forms.Button
    Friend WithEvents lstSearch As System.Windows.Forms.ListBox
    Friend WithEvents lblTrialVersion As System.Windows.Forms.Label
    Friend WithEvents cmdExtendTrial As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpBar1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuActDeact As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdGoICD9 As System.Windows.Forms.Button
    Friend WithEvents mnuICDYear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuICDYearCurrent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuICDYearNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuICDYearLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabNew As System.Windows.Forms.TabPage
    Friend WithEvents tvwNew As System.Windows.Forms.TreeView
    Friend WithEvents lblNewNotes As System.Windows.Forms.Label
    Friend WithEvents rtfNew As System.Windows.Forms.RichTextBox
    Friend WithEvents mnuReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRptLedger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRptTicket As System.Windows.Forms.ToolStripMenuItem
#End Region

    ''' <summary>
    ''' These are Microsoft.VisualBasic Collections, which index from 1, unlike the 0-based List
    ''' further down.
    ''' </summary>
    Private Chapters As New Collection
    Private ALetters As New Collection
    Private ELetters As New Collection
    Private DLetters As New Collection
    Private NLetters As New Collection

    ''' <summary>
    ''' These mirror the five collections above, one per tree kind, as separate instances, so
    ''' clearing one set leaves the other intact.
    ''' </summary>
    Private SearchChapters As New Collection
    Private SearchALetters As New Collection
    Private SearchELetters As New Collection
    Private SearchDLetters As New Collection
    Private SearchNLetters As New Collection

    Private InSearch As Boolean
    ''' <summary>
    ''' FoundDx and FoundNd are Nothing until assigned, so code reading them must check first.
    ''' </summary>
    Private FoundDx As Icd10Diag
    Private FoundNd As TreeNode
    Private Dx10s As New List(Of String)
    ''' <summary>
    ''' Both arrays are Nothing until assigned, and UBound or For Each on them before then throws.
    ''' </summary>
    Private AlphaSearch() As String
    Private SearchText As String = ""
    Private SearchTerms() As String
    ''' <summary>
    ''' The bound of 6 gives seven entries, indices 0 through 6.
    ''' </summary>
    Private TabColor(6) As Color
    Private FindTabDxInProgress As Boolean
    Private MouseUpX As Integer
    Private MouseUpY As Integer
    Private MouseButton As MouseButtons
    Private NodeJustExpanded As Boolean
    Private SelectionMode As Boolean
    Private LookupMode As Boolean
    Private SaveNewTab As TabPage
    Private NewTabVisible As Boolean = True


    Private DataLocation As String = ""

    ''' <summary>
    ''' The ICD year the window shows.
    ''' </summary>
    Friend CurrYear As Integer

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TabColor = New Color() {Color.SteelBlue, Color.SeaGreen, Color.IndianRed, Color.DarkOrchid, Color.DarkOrange, Color.Goldenrod, Color.CadetBlue}
        pnl1.BackColor = TabColor(0)
        ShowYear(GetDefaultYear())
    End Sub

    ''' <summary>
    ''' Makes Year the ICD year of the window: the readers and the descriptions follow it, the
    ''' tabs are loaded for it and the title and the ICD Year menu show it.
    ''' </summary>
    Private Sub ShowYear(ByVal Year As Integer)
        Dim DefaultYear As Integer = GetDefaultYear()

        CurrYear = Year
        Dg10.SelectedYear = CurrYear
        I10Gem.SelectedYear = CurrYear
        I09Gem.SelectedYear = CurrYear
        LoadDescriptions(CurrYear)
        LoadTabular()
        LoadIndexes()
        LoadNewCodes()
        Me.Text = "ICD-10 Explorer - ICD Year " & CurrYear
        mnuICDYearLast.Checked = (CurrYear = DefaultYear - 1)
        mnuICDYearCurrent.Checked = (CurrYear = DefaultYear)
        mnuICDYearNext.Checked = (CurrYear = DefaultYear + 1)
    End Sub

    ''' <summary>
    ''' Splits Text at word boundaries into lines that fit tvw's width at node level Level. The
    ''' collection is 1-based and holds at least one line.
    ''' </summary>
    Private Function WordwrapText(ByVal Text As String, ByVal tvw As TreeView, ByVal Level As Integer) As Collection
        Dim Lines As New Collection
        Dim Line As String = ""
        Dim Word As String
        Dim Width As Integer

        ' A node at Level is indented Level + 1 times, and its plus sign takes about one more.
        Width = tvw.ClientSize.Width - tvw.Indent * (Level + 2)
        For Each Word In Text.Split(" "c)
            If Line <> "" AndAlso TextRenderer.MeasureText(Line & " " & Word, tvw.Font).Width > Width Then
                Lines.Add(Line)
                Line = Word
            Else
                Line = If(Line = "", Word, Line & " " & Word)
            End If
        Next
        Lines.Add(Line)
        Return Lines
    End Function

    ''' <summary>
    ''' Adds a Caption node under Parent and, under it, each line of Text, word-wrapped when Wrap
    ''' is True, with the rest of a wrapped line nested under its first part.
    ''' </summary>
    Private Sub AddNodes(ByVal tvw As TreeView, ByVal Parent As TreeNode, ByVal Text As String, ByVal Caption As String, ByVal Wrap As Boolean)
        Dim ndeCaption As TreeNode
        Dim ndeLine As TreeNode
        Dim arr As Collection
        Dim i As Integer

        ndeCaption = Parent.Nodes.Add(Caption)
        For Each Line As String In Split(Text, vbCrLf)
            If Wrap Then
                arr = WordwrapText(Line, tvw, ndeCaption.Level + 1)
            Else
                arr = New Collection
                arr.Add(Line)
            End If
            ndeLine = ndeCaption.Nodes.Add(arr(1))
            For i = 2 To arr.Count
                ndeLine.Nodes.Add(arr(i))
            Next
        Next
    End Sub

    ''' <summary>
    ''' True when Text holds every word of SearchTerms, ignoring case.
    ''' </summary>
    Private Function MatchesSearchText(ByVal Text As String) As Boolean
        For Each Term As String In SearchTerms
            If Text.IndexOf(Term, StringComparison.CurrentCultureIgnoreCase) = -1 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Opening a section of tvwTab or tvwTSearch replaces its dummy child with its diagnoses.
    ''' </summary>
    Private Sub tvwTab_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvwTab.BeforeExpand, tvwTSearch.BeforeExpand
        If e.Node.Nodes.Count = 0 OrElse e.Node.Nodes(0).Text <> "^NEW^" Then Exit Sub
        e.Node.Nodes(0).Remove()
        AddDiagNodes(e.Node.Nodes, e.Node.Tag)
    End Sub

    ''' <summary>
    ''' Adds a node "code description" for each diagnosis of dx, each nested one under its parent.
    ''' </summary>
    Private Sub AddDiagNodes(ByVal Nodes As TreeNodeCollection, ByVal dx As ICD10DX)
        Dim ndeDiag As TreeNode

        For Each Diag As Icd10Diag In dx.Diags
            ndeDiag = Nodes.Add(Diag.Code, Diag.Code & " " & Diag.Desc)
            ndeDiag.Tag = Diag
            AddDiagNodes(ndeDiag.Nodes, Diag)
        Next
    End Sub

    Private Sub tvwTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwTab.Click, tvwTSearch.Click
        Dim nde As TreeNode = ClickedNode(sender)

        If nde IsNot Nothing AndAlso TypeOf nde.Tag Is Icd10Diag Then ShowDiag(nde)
    End Sub

    ''' <summary>
    ''' Shows the diagnosis of a node: its code, chapter, section, the diagnoses above it from the
    ''' category down, and its notes.
    ''' </summary>
    Private Sub ShowDiag(ByVal nde As TreeNode)
        Dim Diag As Icd10Diag = nde.Tag
        Dim Chapter As ICD10Chapter
        Dim Parents As New List(Of String)
        Dim Subs() As TextBox = {txtDxSub1, txtDxSub2, txtDxSub3, txtDxSub4}
        Dim Headings() As String = {"Includes", "Excludes1", "Excludes2", "Notes", "Code First", "Use Additional Code", "Code Also", "Inclusion Term", "7th Character note", "7th Characters"}
        Dim Texts() As String = {Diag.Includes, Diag.Excludes1, Diag.Excludes2, Diag.Notes, Diag.CodeFirst, Diag.UseAdditionalCode, Diag.CodeAlso, Diag.InclusionTerm, Diag.SevenChrNote, Diag.SevenChrDef}
        Dim Notes As String = ""
        Dim i As Integer

        txtDx.Text = Diag.Code
        Chapter = Chapters(CStr(Diag.ChapterNumber))
        txtDxChapter.Text = "Chapter " & Chapter.Number & ". " & Chapter.Desc
        Do While TypeOf nde.Parent.Tag Is Icd10Diag
            nde = nde.Parent
            Parents.Insert(0, nde.Text)
        Loop
        txtDxSection.Text = nde.Parent.Tag.Range & " " & nde.Parent.Tag.Desc
        For i = 0 To 3
            Subs(i).Text = If(i < Parents.Count, Parents(i), "")
        Next
        For i = 0 To Texts.Length - 1
            If Texts(i) <> "" Then Notes &= Headings(i) & ":" & vbCrLf & Texts(i) & vbCrLf & vbCrLf
        Next
        rtfNotes.Text = Notes.TrimEnd
    End Sub

    Private Sub txtDx_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDx.Validating
        If Not FindTabDxInProgress Then FindTabDx(txtDx.Text)
    End Sub

    ''' <summary>
    ''' Goes to a code, with or without its dot, in any case, on the Tabular tab: opens its section,
    ''' selects it and shows it. A valid code longer than any listed one, such as a seven-character
    ''' code or an index code ending in "-", goes to its nearest listed parent; a code that is not
    ''' in the year's list gives a message.
    ''' </summary>
    Private Sub FindTabDx(ByVal Code As String)
        Dim Key As String
        Dim ndeSection As TreeNode

        Key = Dg10.AdjustedCode(Code).Replace("-", "")
        If Key = "" Then Exit Sub
        FindTabDxInProgress = True
        FoundDx = FindDiag(Chapters, Key)
        If FoundDx Is Nothing AndAlso Dg10.Read(Key) Then
            Do While FoundDx Is Nothing And Key.Length > 3
                Key = Key.Substring(0, Key.Length - 1)
                FoundDx = FindDiag(Chapters, Key)
            Loop
        End If
        If FoundDx Is Nothing Then
            MessageBox.Show(FormatICD10(Dg10.AdjustedCode(Code)) & " is not an ICD-10 code of " & CurrYear & ".", "Code Not Found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            tabTvw.SelectedTab = Tabular
            tvwTSearch.Visible = False
            tvwTab.Visible = True
            ndeSection = tvwTab.Nodes.Find("SECTION " & FoundDx.Section, True)(0)
            ndeSection.Expand()
            FoundNd = ndeSection.Nodes.Find(FoundDx.Code, True)(0)
            tvwTab.SelectedNode = FoundNd
            FoundNd.EnsureVisible()
            ShowDiag(FoundNd)
        End If
        FindTabDxInProgress = False
    End Sub

    ''' <summary>
    ''' The diagnosis whose code without its dot is Key, among the chapters or diagnoses in Items
    ''' and everything under them; Nothing when there is none.
    ''' </summary>
    Private Function FindDiag(ByVal Items As Collection, ByVal Key As String) As Icd10Diag
        For Each Item As Object In Items
            If TypeOf Item Is Icd10Diag AndAlso Item.Code.Replace(".", "") = Key Then Return Item
            FindDiag = FindDiag(If(TypeOf Item Is ICD10Chapter, Item.Sections, Item.Diags), Key)
            If FindDiag IsNot Nothing Then Exit Function
        Next
        Return Nothing
    End Function

    Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        RunSearch(txtSearch.Text)
    End Sub

    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then RunSearch(txtSearch.Text)
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        cmdSearch.Enabled = txtSearch.Text.Trim <> ""
    End Sub

    Private Sub txtSearch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.GotFocus
        txtSearch.SelectAll()
    End Sub

    ''' <summary>
    ''' Fills the search trees with what holds every word of Text, with the path to each match, and
    ''' shows them in place of the full trees until the search is cleared.
    ''' </summary>
    Private Sub RunSearch(ByVal Text As String)
        If Text.Trim = "" Then Exit Sub
        SearchText = Text.Trim
        SearchTerms = SearchText.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        SearchChapters.Clear()
        ShowSearchTrees(True)
        LoadTabular()
        LoadIndexes()
        If Not lstSearch.Items.Contains(SearchText) Then lstSearch.Items.Add(SearchText)
    End Sub

    Private Sub cmdClearSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearSearch.Click
        ClearSearch()
    End Sub

    Private Sub ClearSearch()
        SearchText = ""
        ShowSearchTrees(False)
        txtSearch.Text = ""
    End Sub

    ''' <summary>
    ''' Empties the search trees and shows them, or the full trees, on their tabs.
    ''' </summary>
    Private Sub ShowSearchTrees(ByVal Searching As Boolean)
        Dim Trees() As TreeView = {tvwTab, tvwAlpha, tvwExternal, tvwNeo, tvwDrug}
        Dim SearchTrees() As TreeView = {tvwTSearch, tvwASearch, tvwESearch, tvwNSearch, tvwDSearch}
        Dim i As Integer

        InSearch = Searching
        For i = 0 To Trees.Length - 1
            SearchTrees(i).Nodes.Clear()
            SearchTrees(i).Visible = Searching
            Trees(i).Visible = Not Searching
        Next
    End Sub

    Private Sub lstSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSearch.Click
        If lstSearch.SelectedItem IsNot Nothing Then txtSearch.Text = lstSearch.SelectedItem : RunSearch(txtSearch.Text)
    End Sub

    Private Sub lstSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lstSearch.KeyDown
        If lstSearch.SelectedItem Is Nothing Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                lstSearch_Click(sender, e)
            Case Keys.Delete
                lstSearch.Items.Remove(lstSearch.SelectedItem)
        End Select
    End Sub

    Private Sub cmdCollapse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCollapse.Click
        For Each Ctl As Control In tabTvw.SelectedTab.Controls
            If TypeOf Ctl Is TreeView AndAlso Ctl.Visible Then CType(Ctl, TreeView).CollapseAll()
        Next
    End Sub

    Private Sub tabTvw_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabTvw.SelectedIndexChanged
        If tabTvw.SelectedIndex >= 0 Then pnl1.BackColor = TabColor(tabTvw.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Loads the Alpha, External, Neoplasms and Drug tabs for CurrYear: their trees, or, in a
    ''' search, their search trees.
    ''' </summary>
    Private Sub LoadIndexes()
        LoadIndex("index", If(SearchText = "", tvwAlpha, tvwASearch))
        LoadIndex("eindex", If(SearchText = "", tvwExternal, tvwESearch))
        LoadIndex("neoplasm", If(SearchText = "", tvwNeo, tvwNSearch))
        LoadIndex("drug", If(SearchText = "", tvwDrug, tvwDSearch))
    End Sub

    ''' <summary>
    ''' Fills tvw from this year's ICD{yyyy}_{Name}.xml: a node for each letter, its main terms
    ''' under it and each term under its parent. A term shows its title with its code, kept in
    ''' its Tag, or its see / see also reference; a table row keeps its six codes in its Tag, "--"
    ''' where it has none. In a search only the terms whose titles (kept in Name) match stay, with
    ''' the path down to them. A missing file leaves tvw empty.
    ''' </summary>
    Private Sub LoadIndex(ByVal Name As String, ByVal tvw As TreeView)
        Dim FileName As String = DataLocation & "ICD" & CurrYear & "_" & Name & ".xml"
        Dim Reader As XmlTextReader
        Dim nde As TreeNode = Nothing
        Dim ndeParent As TreeNode
        Dim Col As Integer

        tvw.Nodes.Clear()
        If Not IO.File.Exists(FileName) Then Exit Sub
        Reader = New XmlTextReader(FileName)
        Reader.WhitespaceHandling = WhitespaceHandling.None

        Do While Not Reader.EOF
            Reader.Read()
            Select Case Reader.NodeType
                Case XmlNodeType.Element
                    Select Case Reader.Name.ToUpper
                        Case "LETTER", "MAINTERM", "TERM"
                            ' The XML nests each term in its parent, so the open node is the parent.
                            nde = If(nde Is Nothing, tvw.Nodes, nde.Nodes).Add("")
                        Case "TITLE"
                            ' The file's own title comes before the first letter.
                            If nde IsNot Nothing Then
                                Reader.Read()
                                nde.Name = Reader.Value
                                nde.Text = Reader.Value
                            End If
                        Case "CODE"
                            Reader.Read()
                            nde.Tag = Reader.Value
                            nde.Text = nde.Text & " " & Reader.Value
                        Case "SEE"
                            Reader.Read()
                            nde.Text = nde.Text & " - see " & Reader.Value
                        Case "SEEALSO"
                            Reader.Read()
                            nde.Text = nde.Text & " - see also " & Reader.Value
                        Case "CELL"
                            If nde.Tag Is Nothing Then nde.Tag = New String() {"--", "--", "--", "--", "--", "--"}
                            Col = Reader.GetAttribute("col")
                            Reader.Read()
                            nde.Tag(Col - 2) = Reader.Value
                    End Select

                Case XmlNodeType.EndElement
                    Select Case Reader.Name.ToUpper
                        Case "LETTER", "MAINTERM", "TERM"
                            ' In a search a term stays when its title matches or a term under it
                            ' stayed.
                            ndeParent = nde.Parent
                            If SearchText <> "" AndAlso nde.Nodes.Count = 0 AndAlso Not MatchesSearchText(nde.Name) Then nde.Remove()
                            nde = ndeParent
                    End Select
            End Select
        Loop

        Reader.Close()
    End Sub

    ''' <summary>
    ''' Goes to the code of the clicked index term on the Tabular tab; a term without a code
    ''' changes nothing.
    ''' </summary>
    Private Sub tvwAlpha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwAlpha.Click, tvwASearch.Click, tvwATemp.Click, tvwExternal.Click, tvwESearch.Click, tvwETemp.Click
        Dim nde As TreeNode

        nde = ClickedNode(sender)
        If nde IsNot Nothing AndAlso nde.Tag <> "" Then FindTabDx(nde.Tag)
    End Sub

    ''' <summary>
    ''' Shows the six codes of the clicked table row in the labels of its tab, lblNeo0 to lblNeo5
    ''' or lblDrug0 to lblDrug5, "--" where it has none.
    ''' </summary>
    Private Sub tvwNeo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwNeo.Click, tvwNSearch.Click, tvwDrug.Click, tvwDSearch.Click
        Dim nde As TreeNode
        Dim Codes() As String
        Dim i As Integer

        nde = ClickedNode(sender)
        If nde Is Nothing Then Exit Sub
        Codes = nde.Tag
        For i = 0 To 5
            sender.Parent.Controls(If(sender.Parent Is Neoplasms, "lblNeo", "lblDrug") & i).Text = If(Codes Is Nothing, "--", Codes(i))
        Next
    End Sub

    ''' <summary>
    ''' Goes to the label's code on the Tabular tab; "--" or an empty label does nothing.
    ''' </summary>
    Private Sub lblNeo0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNeo0.Click, lblNeo1.Click, lblNeo2.Click, lblNeo3.Click, lblNeo4.Click, lblNeo5.Click, lblDrug0.Click, lblDrug1.Click, lblDrug2.Click, lblDrug3.Click, lblDrug4.Click, lblDrug5.Click
        If sender.Text <> "--" And sender.Text <> "" Then FindTabDx(sender.Text)
    End Sub

    ''' <summary>
    ''' The node whose text was clicked in tvw, or Nothing for a click beside the text or on a
    ''' plus sign. A tree raises Click before it selects the clicked node, so the node is found
    ''' under the mouse.
    ''' </summary>
    Private Function ClickedNode(ByVal tvw As TreeView) As TreeNode
        Dim Hit As TreeViewHitTestInfo

        Hit = tvw.HitTest(tvw.PointToClient(MousePosition))
        If Hit.Location = TreeViewHitTestLocations.Label Then Return Hit.Node
        Return Nothing
    End Function

    Private Sub ICDYear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuICDYearLast.Click, mnuICDYearCurrent.Click, mnuICDYearNext.Click
        Dim Year As Integer

        Year = GetDefaultYear()
        If sender Is mnuICDYearLast Then Year -= 1
        If sender Is mnuICDYearNext Then Year += 1
        If Not YearInstalled(Year) Then
            MsgBox("ICD year " & Year & " is not installed.", MsgBoxStyle.Exclamation, "ICD Year")
            Exit Sub
        End If
        ' LoadTabular fills the search tree while a search is in progress, so the search ends first.
        ClearSearch()
        ShowYear(Year)
    End Sub

    ''' <summary>
    ''' Lists in tvwNew the codes of DX10Descs, which ShowYear has just loaded for CurrYear, that
    ''' the year before's code file lacks. With no file for the year before, the New tab is taken
    ''' out until a year that has one.
    ''' </summary>
    Private Sub LoadNewCodes()
        Dim OldCodes As Dictionary(Of String, String())

        tvwNew.Nodes.Clear()
        rtfNew.Clear()
        If IO.File.Exists(DataLocation & DescriptionFile(CurrYear - 1)) <> NewTabVisible Then
            If NewTabVisible Then
                SaveNewTab = tabNew
                If tabTvw.SelectedTab Is tabNew Then tabTvw.SelectedTab = Tabular
                tabTvw.TabPages.Remove(tabNew)
            Else
                tabTvw.TabPages.Add(SaveNewTab)
            End If
            NewTabVisible = Not NewTabVisible
        End If
        If Not NewTabVisible Then Exit Sub
        OldCodes = ReadCodeFile(DataLocation & DescriptionFile(CurrYear - 1))
        For Each kvp As KeyValuePair(Of String, String) In DX10Descs
            If Not OldCodes.ContainsKey(kvp.Key) Then tvwNew.Nodes.Add(FormatICD10(kvp.Key) & " " & GetDx10Desc(kvp.Key)).Tag = kvp.Key
        Next
    End Sub

    Private Sub tvwNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwNew.Click
        Dim Node As TreeNode

        Node = ClickedNode(tvwNew)
        If Node Is Nothing Then Exit Sub
        Dg10.Read(Node.Tag)
        rtfNew.Text = Dg10.Description & vbNewLine & Dg10.SevenCharNote
    End Sub

    Private Sub txtICD9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtICD9.GotFocus
        txtICD9.SelectAll()
    End Sub

    Private Sub txtICD9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtICD9.TextChanged
        lblIcd9.Text = ""
        lblShort.Text = ""
        lblLong.Text = ""
        rtfICD9.Clear()
    End Sub

    Private Sub txtICD9_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtICD9.Validating
        If txtICD9.Text.Trim = "" Then Exit Sub
        lblIcd9.Text = Replace(txtICD9.Text, ".", "").Trim.ToUpper
        If Not Dg9.Read(lblIcd9.Text) Then
            lblShort.Text = "Unknown ICD-9 code."
            Exit Sub
        End If
        lblShort.Text = Dg9.ShortDescription
        lblLong.Text = Dg9.LongDescription
        rtfICD9.Text = GetFormattedGemData9To10(lblIcd9.Text)
    End Sub

    Private Sub cmdGoICD9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGoICD9.Click
        ' Taking the focus from txtICD9 validates it, which looks the code up.
        cmdGoICD9.Focus()
    End Sub

    Private Sub mnuRptLedger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRptLedger.Click
        Dim Report As New frmLedgerReport

        Report.ShowDialog()
        Report.Dispose()
    End Sub

    Private Sub mnuRptTicket_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRptTicket.Click
        Dim Report As New frmChgTicketReport

        Report.CurrYear = CurrYear
        Report.ShowDialog()
        Report.Dispose()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        MsgBox(My.Application.Info.Title & vbCrLf & "Version " & My.Application.Info.Version.ToString & vbCrLf & "ICD Year " & CurrYear, MsgBoxStyle.Information, "About")
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        MsgBox("The tabs show the tabular list, the alphabetic and external cause indexes, the neoplasm and drug tables, ICD-9 codes with their ICD-10 approximations, and the codes new in this ICD year." & vbCrLf & vbCrLf & _
               "Type a code in the code box to go to it in the tabular list; Return Selected hands the code shown there back to the program that started this one." & vbCrLf & vbCrLf & _
               "Search finds the words you type in the tab shown; Clear Search ends the search." & vbCrLf & vbCrLf & _
               "ICD Year chooses the year before, this year or the next one, when installed." & vbCrLf & vbCrLf & _
               "Reports prints the ledger diagnosis report and the charge ticket validation report.", MsgBoxStyle.Information, "Help")
    End Sub

    Private Sub Licence_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuActDeact.Click, cmdExtendTrial.Click
        Dim Code As String
        Dim Server As New LicenceServer

        If sender Is cmdExtendTrial Then
            Code = InputBox("Enter the trial extension code:", "Extend Trial")
        Else
            Code = InputBox("Enter the activation key:", "Activate/Deactivate")
        End If
        If Code.Trim = "" Then Exit Sub
        MsgBox(Server.Request(If(sender Is cmdExtendTrial, "Extend", "Activate"), Code.Trim), MsgBoxStyle.Exclamation, "ICD-10 Explorer")
    End Sub

    Private Sub cmdReturnSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReturnSelected.Click
        If txtDx.Text.Trim = "" Then
            MsgBox("Choose a diagnosis code first.", MsgBoxStyle.Information, "Return Selected")
            Exit Sub
        End If
        IO.File.WriteAllText(General.DataPath & "ICD10ExplorerSelected" & General.PortNumber & ".txt", txtDx.Text.Trim)
        Me.Close()
    End Sub

End Class
