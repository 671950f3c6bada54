' Reads ICD-10 tabular XML with one forward-only XmlTextReader into chapter, section and diagnosis
' objects, and renders chapters and sections as TreeView nodes. ProcessChapter is entered with the
' reader on a chapter element and hands each section element to ProcessSection, which hands each
' diag element to ProcessDiag, which recurses for nested diags. Because all of them share the
' reader, each level must consume nodes up to its own closing tag before returning. GetNotes and
' ProcessSeventhCharDef collapse note elements into line-separated strings. The form-level
' SearchText decides whether everything is kept or only branches leading to diagnoses that match
' the search.
Imports System.Xml

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private blnFlag As Boolean

    ''' <summary>
    ''' Builds a fixed "Instructional Notations" help branch at the root of tvwTab. Each explanation
    ''' is wrapped by WordwrapText to fit the heading's depth. The first wrapped line becomes the
    ''' heading's child, and every later line becomes a child of that first line, so continuation
    ''' text is nested under its opening line. WordwrapText must return at least one line, or arr(1)
    ''' fails.
    ''' </summary>
    Private Sub AddTabularNotes()
        Dim fontBold As Font
        Dim ndeNew As TreeNode
        Dim ndeInstr As TreeNode = Nothing
        Dim ndeHeading As TreeNode
        Dim arr As Collection
        Dim i As Integer

        ' The bold font is based on tvwAlpha's font, and only the top notations node uses it.
        fontBold = New Font(tvwAlpha.Font, FontStyle.Bold)

        'Conventions
        ndeInstr = tvwTab.Nodes.Add("Instructional Notations.     ")
        ndeInstr.NodeFont = fontBold

        'Includes
        ndeHeading = ndeInstr.Nodes.Add("Includes:")
        ' A Visual Basic Collection is 1-based, so arr(1) is the first wrapped line. The loop from
        ' 2 adds nothing when the text fits on one line.
        arr = WordwrapText("The word 'Includes' appears immediately under certain categories to further define, or give examples of, the content of the category.", tvwTab, ndeHeading.Level)
        ndeNew = ndeHeading.Nodes.Add(arr(1))
        For i = 2 To arr.Count
            ndeNew.Nodes.Add(arr(i))
        Next

        'Excludes
        ndeHeading = ndeInstr.Nodes.Add("Excludes Notes:")
        arr = WordwrapText("The ICD-10-CM has two types of excludes notes. Each note has a different definition for use but they are both similar in that they indicate that codes excluded" & _
            " from each other are independent of each other.", tvwTab, ndeHeading.Level)
        ndeNew = ndeHeading.Nodes.Add(arr(1))
        For i = 2 To arr.Count
            ndeNew.Nodes.Add(arr(i))
        Next


        ndeHeading = ndeInstr.Nodes.Add("Excludes1:")
        arr = WordwrapText("A type 1 Excludes note is a pure excludes. It means 'NOT CODED HERE!' An Excludes1 note indicates that the code excluded should never be used at the same time as the " & _
            "code above the Excludes1 note. An Excludes1 is used when two conditions cannot occur together, such as a congenital form versus an acquired form of the same condition.", tvwTab, ndeHeading.Level)
        ndeNew = ndeHeading.Nodes.Add(arr(1))
        For i = 2 To arr.Count
            ndeNew.Nodes.Add(arr(i))
        Next

        ndeHeading = ndeInstr.Nodes.Add("Excludes2:")
        arr = WordwrapText("A type 2 excludes note represents 'Not included here'. An excludes2 note indicates that the condition excluded is not part of the condition it is excluded from but a patient may have both conditions at the same time. When an Excludes2 note appears under " & _
                           "a code it is acceptable to use both the code and the excluded code together.", tvwTab, ndeHeading.Level)
        ndeNew = ndeHeading.Nodes.Add(arr(1))
        For i = 2 To arr.Count
            ndeNew.Nodes.Add(arr(i))
        Next

        'Code First/Use additional notes
        ndeHeading = ndeInstr.Nodes.Add("Code First/Use Additional Code notes (etiology/manifestation paired codes)")
        arr = WordwrapText("Certain conditions have both an underlying etiology and multiple body system manifestations due to the underlying etiology. For such conditions the ICD-10-CM has a" & _
            " coding convention that requires the underlying condition be sequenced first followed by the manifestation. Wherever such a combination exists there is a 'use additional code' note at the etiology code, and a 'code first' note at the manifestation code. These instructional notes indicate the proper sequencing " & _
            "order of the codes, etiology followed by manifestation.", tvwTab, ndeHeading.Level)
        ndeNew = ndeHeading.Nodes.Add(arr(1))
        For i = 2 To arr.Count
            ndeNew.Nodes.Add(arr(i))
        Next

        ' This is a second paragraph under the same heading, so its first line becomes a sibling
        ' of the previous paragraph's first line.
        arr = WordwrapText("In most cases the manifestation codes will have in the code title, 'in diseases classified elsewhere.' Codes with this title are a component of the etiology/ " & _
            "manifestation convention. The code title indicates that it is a manifestation code. 'In diseases classified(elsewhere) ' codes are never permitted to be used as first listed or principal diagnosis " & _
            "codes. They must be used in conjunction with an underlying condition code and they must be listed following the underlying condition.", tvwTab, ndeHeading.Level)
        ndeNew = ndeHeading.Nodes.Add(arr(1))
        For i = 2 To arr.Count
            ndeNew.Nodes.Add(arr(i))
        Next

        'Code Also
        ndeHeading = ndeInstr.Nodes.Add("Code Also:")
        arr = WordwrapText("A code also note instructs that 2 codes may be required to fully describe a condition but the sequencing of the two codes is discretionary, depending on the severity " & _
            "of the conditions and the reason for the encounter.", tvwTab, ndeHeading.Level)
        ndeNew = ndeHeading.Nodes.Add(arr(1))
        For i = 2 To arr.Count
            ndeNew.Nodes.Add(arr(i))
        Next

        '7th character note
        ndeHeading = ndeInstr.Nodes.Add("7th characters and placeholder X")
        arr = WordwrapText("For codes less than 6 characters that require a 7th character a placeholder X should be assigned for all characters less than 6. The 7th character must always be the 7th character of a code", tvwTab, ndeHeading.Level)
        ndeNew = ndeHeading.Nodes.Add(arr(1))
        For i = 2 To arr.Count
            ndeNew.Nodes.Add(arr(i))
        Next

    End Sub

    ''' <summary>
    ''' The chapter object is filled field by field while the reader moves forward. Every Section
    ''' element found inside the chapter is parsed on the spot into ndeChapter.Sections. The chapter
    ''' is stored only after the loop ends.
    ''' </summary>
    Private Sub ProcessChapter(ByVal xr As XmlTextReader)
        'Implied name of the xml text reader is that it is focused on a chapter node. This function will process
        'each chapter node until it reaches a new chapter node.
        Dim ndeChapter As New ICD10Chapter
        Dim tmpdesc As String

        ' The exit test looks only at the node's name and not its type, so any node named CHAPTER
        ' ends the loop, whether it is a start or an end tag.
        Do Until xr.EOF = True
            'Read the next node in the stream
            xr.Read()
            'Exit when finished with chapter node
            If xr.Name.ToUpper = "CHAPTER" Then Exit Do

            Select Case xr.NodeType
                Case XmlNodeType.Element
                    'Get the elements required to describe a chapter. Al but section,  are not repeatable.

                    Select Case xr.Name.ToUpper
                        Case "NAME"
                            ' Moves onto the element's text child. Val takes the leading numeric
                            ' part of that text and gives 0 when there is none.
                            xr.Read()
                            ndeChapter.Number = Val(xr.Value)

                        Case "DESC"
                            xr.Read()
                            'The last 9 characters of the description are moved to the front.
                            tmpdesc = xr.Value
                            ' For example, "ABCDEFGHIJKL" becomes "DEFGHIJKL ABC". A description
                            ' shorter than 9 characters makes Substring throw.
                            ndeChapter.Desc = tmpdesc.Substring(tmpdesc.Length - 9) & " " & tmpdesc.Substring(0, tmpdesc.Length - 9)

                        Case "NOTES"
                            ' The reader sits on the start tag here. GetNotes reads through to the
                            ' matching name, so the loop resumes after this element.
                            ndeChapter.Notes = GetNotes(xr)

                        Case "INCLUDES"
                            ndeChapter.Includes = GetNotes(xr)

                        Case "USEADDITIONALCODE"
                            ndeChapter.UseAdditionalCode = GetNotes(xr)

                        Case "EXCLUDES1"
                            ndeChapter.Excludes1 = GetNotes(xr)

                        Case "EXCLUDES2"
                            ndeChapter.Excludes2 = GetNotes(xr)

                        Case "SECTION"
                            'Since the section node can appear reepeatedly it is different from the others.
                            ProcessSection(xr, ndeChapter)
                    End Select

            End Select
        Loop

        'Add chapters to list of chapters
        If SearchText = "" Then
            ' The key is the chapter number as text. Adding a duplicate number to the Collection
            ' raises an error.
            Chapters.Add(ndeChapter, ndeChapter.Number.ToString)
        Else
            ' In search mode, a chapter is kept only if at least one of its sections survived
            ' filtering.
            If ndeChapter.Sections.Count > 0 Then SearchChapters.Add(ndeChapter, ndeChapter.Number.ToString)
        End If


    End Sub

    ''' <summary>
    ''' Parses one section element into a new ICD10Section and adds it to the given chapter. The
    ''' reader must be on the section start tag, because the id attribute is read before any Read
    ''' call.
    ''' </summary>
    Private Sub ProcessSection(ByVal xr As XmlTextReader, ByVal Chapter As ICD10Chapter)
        Dim ndeSection As New ICD10Section
        Dim tmpdesc As String
        ' The count of trailing characters to drop from the description. For example, a
        ' 7-character range gives 9, so a 20-character description keeps its first 11 characters.
        Dim RangeWidth As Integer

        'Get the range from the section id attribute
        ndeSection.Range = xr.GetAttribute("id")
        'The range is displayed along with 2 spaces as part of the description but we don't want to always display
        RangeWidth = ndeSection.Range.Length + 2
        'Get the chapter number
        ndeSection.ChapterNumber = Chapter.Number
        'This key is for sorting
        ndeSection.Section = ndeSection.Range

        ' As in ProcessChapter, any node named SECTION ends the loop. Diag children are consumed
        ' whole by ProcessDiag, so their inner nodes never reach this test.
        Do Until xr.EOF = True
            'Read the next node in the stream
            xr.Read()
            'Exit when finished with section node
            If xr.Name.ToUpper = "SECTION" Then Exit Do

            Select Case xr.NodeType
                Case XmlNodeType.Element
                    '"Range", "Name", "Desc", "Diag", "Includes", "Excludes1", "Excludes2", "Notes"
                    Select Case xr.Name.ToUpper
                        Case "DESC"
                            xr.Read()
                            tmpdesc = xr.Value
                            ' The description must be at least RangeWidth characters long, or
                            ' Substring throws.
                            ndeSection.Desc = tmpdesc.Substring(0, tmpdesc.Length - RangeWidth)
                        Case "DIAG"
                            ' The section is passed as the parent, so top-level diagnoses land in
                            ' ndeSection.Diags and copy its chapter number and Section key.
                            ProcessDiag(xr, ndeSection)
                        Case "INCLUDES"
                            ndeSection.Includes = GetNotes(xr)
                        Case "EXCLUDES1"
                            ndeSection.Excludes1 = GetNotes(xr)
                        Case "EXCLUDES2"
                            ndeSection.Excludes2 = GetNotes(xr)
                        Case "NOTES"
                            ndeSection.Notes = GetNotes(xr)
                        Case "CODEFIRST"
                            ndeSection.CodeFirst = GetNotes(xr)
                        Case "USEADDITIONALCODE"
                            ndeSection.UseAdditionalCode = GetNotes(xr)
                        Case "CODEALSO"
                            ndeSection.CodeAlso = GetNotes(xr)
                        Case "INCLUSIONTERM"
                            ndeSection.InclusionTerm = GetNotes(xr)
                    End Select
            End Select
        Loop
        'Add sections to list of sections. If this is not a search page then simply add do it. otherwise
        If SearchText = "" Then
            ' The key is the range string, and a duplicate range raises an error on Add.
            Chapter.Sections.Add(ndeSection, ndeSection.Range)
        Else
            ' In search mode, only sections that still hold at least one diagnosis are kept.
            If ndeSection.Diags.Count > 0 Then Chapter.Sections.Add(ndeSection, ndeSection.Range)
        End If


    End Sub

    ''' <summary>
    ''' Parses one diag element into an Icd10Diag and adds it to dx, which is either a section or an
    ''' enclosing diagnosis. The chapter number and Section key are copied from the parent, so
    ''' nested diagnoses carry the same values.
    ''' </summary>
    Private Sub ProcessDiag(ByVal xr As XmlTextReader, ByVal dx As ICD10DX)
        Dim ndeDiag As New Icd10Diag

        ndeDiag.ChapterNumber = dx.ChapterNumber
        ndeDiag.Section = dx.Section
        Do Until xr.EOF = True
            'Read the next node in the stream
            xr.Read()

            Select Case xr.NodeType
                Case XmlNodeType.EndElement
                    ' Unlike the chapter and section loops, this one checks for an end tag. Nested
                    ' diagnoses also open with a DIAG element, and a name-only test would stop at
                    ' their start tag.
                    If xr.Name.ToUpper = "DIAG" Then Exit Do

                Case XmlNodeType.Element
                    Select Case xr.Name.ToUpper
                        Case "NAME"
                            xr.Read()
                            ndeDiag.Code = xr.Value
                        Case "DESC"
                            xr.Read()
                            ndeDiag.Desc = xr.Value
                        Case "DIAG"
                            ' The recursive call consumes the nested diag up to its own closing
                            ' tag, so this loop goes on with the next sibling.
                            ProcessDiag(xr, ndeDiag)
                        Case "INCLUDES"
                            ndeDiag.Includes = GetNotes(xr)
                        Case "EXCLUDES1"
                            ndeDiag.Excludes1 = GetNotes(xr)
                        Case "EXCLUDES2"
                            ndeDiag.Excludes2 = GetNotes(xr)
                        Case "NOTES"
                            ndeDiag.Notes = GetNotes(xr)
                        Case "CODEFIRST"
                            ndeDiag.CodeFirst = GetNotes(xr)
                        Case "USEADDITIONALCODE"
                            ndeDiag.UseAdditionalCode = GetNotes(xr)
                        Case "CODEALSO"
                            ndeDiag.CodeAlso = GetNotes(xr)
                        Case "INCLUSIONTERM"
                            ndeDiag.InclusionTerm = GetNotes(xr)
                        Case "SEVENCHRNOTE"
                            ndeDiag.SevenChrNote = GetNotes(xr)
                        Case "SEVENCHRDEF"
                            ' The seventh-character definitions become one "char - text" line per
                            ' extension.
                            ndeDiag.SevenChrDef = ProcessSeventhCharDef(xr)
                    End Select

            End Select
        Loop
        'Add diags to list of diags. If this is not a search page then simply add do it. otherwise
        'Only add it if it matches the search criteria.
        If SearchText = "" Then
            ' The key is the diagnosis code, and a duplicate code under the same parent raises an
            ' error.
            dx.Diags.Add(ndeDiag, ndeDiag.Code)
        Else
            ' Children are added before the parent decides, so a diagnosis survives if any
            ' descendant matched or its own description matches. This keeps the whole path to each
            ' match. Or does not short-circuit, so MatchesSearchText is called even when children
            ' survived.
            If ndeDiag.Diags.Count > 0 Or MatchesSearchText(ndeDiag.Desc) = True Then
                dx.Diags.Add(ndeDiag, ndeDiag.Code)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Joins the text of every text node until a node with the starting element's name appears,
    ''' which is normally its closing tag. The name match is case-sensitive, unlike the upper-cased
    ''' tests elsewhere. An element with no text returns "".
    ''' </summary>
    Private Function GetNotes(ByVal xr As XmlTextReader) As String
        Dim ElementName As String = xr.Name
        Dim notes As String = ""


        Do Until xr.EOF = True
            'Read the next node in the stream
            xr.Read()
            ' A nested element with the same name as the start element would also stop the loop
            ' here.
            If xr.Name = ElementName Then Exit Do

            Select Case xr.NodeType
                Case XmlNodeType.Text
                    ' Each piece gets a CRLF after it, so "a" and "b" become "a", CRLF, "b", CRLF.
                    ' The final two characters are then cut off, leaving "a", CRLF, "b".
                    notes = notes & xr.Value & vbCrLf
            End Select
        Loop

        'Takout the last carriage return character before returning
        If notes.Length > 0 Then notes = notes.Substring(0, notes.Length - 2)
        Return notes
    End Function
    ''' <summary>
    ''' Builds one line per extension element in the form "char - text". For example, char "A" with
    ''' text "xyz" gives "A - xyz". Lines are separated by CRLF, with the trailing one removed, and
    ''' the loop stops at the SEVENCHRDEF end tag.
    ''' </summary>
    Private Function ProcessSeventhCharDef(ByVal xr As XmlTextReader) As String
        Dim extension As String = ""
        Dim results As String = ""

        Do Until xr.EOF = True
            'Read the next node in the stream
            xr.Read()
            Select Case xr.NodeType
                Case XmlNodeType.EndElement
                    If xr.Name.ToUpper = "SEVENCHRDEF" Then Exit Do

                Case XmlNodeType.Element
                    If xr.Name.ToUpper = "EXTENSION" Then
                        extension = xr.GetAttribute("char")
                        ' Moves onto the extension's text node. The attribute has to be read
                        ' before this call, while the reader is still on the element.
                        xr.Read()
                        results = results & extension & " - " & xr.Value & vbCrLf
                    End If
            End Select
        Loop

        If results.Length > 0 Then results = results.Substring(0, results.Length - 2)
        Return results

    End Function

    ''' <summary>
    ''' Adds a chapter as a root node of tvw and returns it. The heading is wrapped at level 0 with
    ''' continuation lines as its children. Each non-empty note field then gets a labelled branch
    ''' through AddNodes, in a fixed order.
    ''' </summary>
    Private Function AddChapterNodes(ByRef tvw As TreeView, ByRef chapter As ICD10Chapter) As TreeNode
        Dim arr As Collection
        Dim ndeChapter As TreeNode
        Dim str As String
        Dim i As Integer

        'Save chapter
        str = "Chapter " & chapter.Number & ". " & chapter.Desc
        arr = WordwrapText(str, tvw, 0)
        ndeChapter = tvw.Nodes.Add(arr(1))
        ' The node name "CHAPTER n" gives it a key that TreeNodeCollection lookups by key can use.
        ndeChapter.Name = "CHAPTER " & chapter.Number
        For i = 2 To arr.Count
            ndeChapter.Nodes.Add(arr(i))
        Next

        If chapter.Notes <> "" Then
            AddNodes(tvw, ndeChapter, chapter.Notes, "Notes", True)
        End If

        If chapter.Includes <> "" Then
            AddNodes(tvw, ndeChapter, chapter.Includes, "Includes", True)
        End If

        If chapter.Excludes1 <> "" Then
            AddNodes(tvw, ndeChapter, chapter.Excludes1, "Excludes1", True)
        End If

        If chapter.Excludes2 <> "" Then
            AddNodes(tvw, ndeChapter, chapter.Excludes2, "Excludes2", True)
        End If

        If chapter.UseAdditionalCode <> "" Then
            AddNodes(tvw, ndeChapter, chapter.UseAdditionalCode, "Use Additional Code", True)
        End If

        Return ndeChapter
    End Function

    ''' <summary>
    ''' Adds a section node under tnd and returns it. The heading is wrapped for tnd's depth,
    ''' continuation lines become its children, and non-empty note fields follow as labelled
    ''' branches in a fixed order.
    ''' </summary>
    Private Function AddSectionNodes(ByRef tvw As TreeView, ByVal tnd As TreeNode, ByVal section As ICD10Section) As TreeNode
        Dim arr As Collection
        Dim ndeSection As TreeNode
        Dim str As String
        Dim i As Integer

        'Save section
        str = "Section " & section.Range & ". " & section.Desc

        arr = WordwrapText(str, tvw, tnd.Level)
        ndeSection = tnd.Nodes.Add(arr(1))
        ndeSection.Name = "SECTION " & section.Range
        ' Storing the section object in Tag keeps its data, including its Diags, reachable from
        ' the tree node.
        ndeSection.Tag = section
        'Add a dummy child
        ndeSection.Nodes.Add("^NEW^")

        ' The "^NEW^" placeholder was added first, so it is always the first child, ahead of the
        ' continuation lines and the note branches.
        For i = 2 To arr.Count
            ndeSection.Nodes.Add(arr(i))
        Next

        If section.InclusionTerm <> "" Then
            AddNodes(tvw, ndeSection, section.InclusionTerm, "Inclusion Term", True)
        End If

        If section.Notes <> "" Then
            AddNodes(tvw, ndeSection, section.Notes, "Notes", True)
        End If

        If section.Includes <> "" Then
            AddNodes(tvw, ndeSection, section.Includes, "Includes", True)
        End If

        If section.Excludes1 <> "" Then
            AddNodes(tvw, ndeSection, section.Excludes1, "Excludes1", True)
        End If

        If section.Excludes2 <> "" Then
            AddNodes(tvw, ndeSection, section.Excludes2, "Excludes2", True)
        End If

        If section.UseAdditionalCode <> "" Then
            AddNodes(tvw, ndeSection, section.UseAdditionalCode, "Use Additional Code", True)
        End If

        If section.CodeFirst <> "" Then
            AddNodes(tvw, ndeSection, section.CodeFirst, "Code First", True)
        End If

        If section.CodeAlso <> "" Then
            AddNodes(tvw, ndeSection, section.CodeAlso, "Code Also", True)
        End If

        Return ndeSection
    End Function


End Class
