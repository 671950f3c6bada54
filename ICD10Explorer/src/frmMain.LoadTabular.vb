' Reads the current year's tabular XML file and passes each chapter element to ProcessChapter. It
' then builds tree nodes from chapter collections. On a plain load it clears and rebuilds the main
' tree from Chapters; during a search it fills the search tree from SearchChapters.
Option Strict On
Option Explicit On
Imports System.Xml


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


    Private Sub LoadTabular()

        ' For example, CurrYear 2020 opens DataLocation + "ICD2020_tabular.xml".
        Dim Reader As New XmlTextReader(DataLocation + "ICD" + CurrYear.ToString + "_tabular.xml")
        Dim ChapterNode As TreeNode
        Dim SectionNode As TreeNode
        Dim Chapter As ICD10Chapter
        Dim Section As ICD10Section

        Reader.WhitespaceHandling = WhitespaceHandling.None

        ' Clearing happens only when not searching, so the main tree and Chapters survive a
        ' search.
        If SearchText = "" Then
            tvwTab.Nodes.Clear()
            Chapters.Clear()
        End If

        Do While Not Reader.EOF
            Reader.Read()
            ' read tag elements
            If Reader.NodeType = XmlNodeType.Element Then
                ' Matching is case-insensitive, and elements other than CHAPTER are skipped.
                Select Case Reader.Name.ToUpper
                    Case "CHAPTER" : Call ProcessChapter(Reader)


                End Select
            End If
        Loop

        Reader.Close()

        If SearchText = "" Then
            AddTabularNotes()
            For Each Chapter In Chapters
                ChapterNode = AddChapterNodes(tvwTab, Chapter)
                For Each Section In Chapter.Sections
                    SectionNode = AddSectionNodes(tvwTab, ChapterNode, Section)
                Next
            Next
        Else
            For Each Chapter In SearchChapters
                ChapterNode = AddChapterNodes(tvwTSearch, Chapter)
                For Each Section In Chapter.Sections
                    SectionNode = AddSectionNodes(tvwTSearch, ChapterNode, Section)
                Next
            Next
        End If


    End Sub


End Class
