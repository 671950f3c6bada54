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
        ShowYear(GetDefaultYear())
    End Sub

    ''' <summary>
    ''' Makes Year the ICD year of the window: the readers and the descriptions follow it, the
    ''' tabs are loaded for it and the title and the ICD Year menu show it.
    ''' </summary>
    Private Sub ShowYear(ByVal Year As Integer)
        CurrYear = Year
        Dg10.SelectedYear = CurrYear
        I10Gem.SelectedYear = CurrYear
        I09Gem.SelectedYear = CurrYear
        LoadDescriptions(CurrYear)
        LoadTabular()
        LoadIndexes()
        LoadNewCodes()
        Me.Text = "ICD-10 Explorer - ICD Year " & CurrYear
        mnuICDYearLast.Checked = (CurrYear = GetDefaultYear() - 1)
        mnuICDYearCurrent.Checked = (CurrYear = GetDefaultYear())
        mnuICDYearNext.Checked = (CurrYear = GetDefaultYear() + 1)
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

    Private Sub ICDYear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuICDYearLast.Click, mnuICDYearCurrent.Click, mnuICDYearNext.Click
        Dim Year As Integer

        Year = GetDefaultYear()
        If sender Is mnuICDYearLast Then Year -= 1
        If sender Is mnuICDYearNext Then Year += 1
        If Not IO.File.Exists(DataLocation & "ICD" & Year & "_tabular.xml") Then
            MsgBox("ICD year " & Year & " is not installed.", MsgBoxStyle.Exclamation, "ICD Year")
            Exit Sub
        End If
        ' LoadTabular fills the search tree while a search is in progress, so the search ends first.
        ClearSearch()
        ShowYear(Year)
    End Sub

    ''' <summary>
    ''' Lists in tvwNew the codes of CurrYear's code file that the year before's lacks. With no
    ''' file for the year before, the New tab is taken out until a year that has one.
    ''' </summary>
    Private Sub LoadNewCodes()
        Dim OldCodes As Dictionary(Of String, String())

        tvwNew.Nodes.Clear()
        rtfNew.Clear()
        If IO.File.Exists(DataLocation & DescriptionFile(CurrYear - 1)) <> NewTabVisible Then
            If NewTabVisible Then
                SaveNewTab = tabNew
                tabTvw.TabPages.Remove(tabNew)
            Else
                tabTvw.TabPages.Add(SaveNewTab)
            End If
            NewTabVisible = Not NewTabVisible
        End If
        If Not NewTabVisible Then Exit Sub
        OldCodes = ReadCodeFile(DataLocation & DescriptionFile(CurrYear - 1))
        For Each kvp As KeyValuePair(Of String, String()) In ReadCodeFile(DataLocation & DescriptionFile(CurrYear))
            If Not OldCodes.ContainsKey(kvp.Key) Then tvwNew.Nodes.Add(FormatICD10(kvp.Key) & " " & kvp.Value(2)).Tag = kvp.Key
        Next
    End Sub

    Private Sub tvwNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwNew.Click
        Dim Node As TreeNode

        ' The click selects its node only after this event, so the node is found under the mouse.
        Node = tvwNew.GetNodeAt(tvwNew.PointToClient(Control.MousePosition))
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
