' Translates a diagnosis code into clusters of codes from another code set, using mapping records
' kept as fixed-width lines. Gem09To10 and Gem10To09 do the same work in opposite directions.
' Setting their code property reads the matching records through I09Gem or I10Gem. Each record is
' filed under its scenario, then its choice list. CombineChoices then expands each scenario into
' every combination that takes one code from each choice list. I10Gem09 loads a year's mapping
' file into memory, keyed by the first five characters of each line, and then hands back one key's
' lines one at a time through properties that slice out fixed columns.
Imports EVDATO.General

''' <summary>
''' Holds one scenario's choice lists, sorted by choice-list code so that CombineChoices can walk
''' them in a fixed order.
''' </summary>
Public Class Scenario
    Public Code As String
    Public ChoiceLists As New SortedDictionary(Of String, ChoiceList)
End Class

Public Class ChoiceList
    Public Code As String
    Public DxCodes As New List(Of DxCode)
End Class

Public Class DxCode
    Public Code As String = ""
    Public ExactMatch As Boolean = False
End Class

''' <summary>
''' One complete combination, with one code taken from each choice list of a scenario, in
''' choice-list order.
''' </summary>
Public Class Cluster
    Public ExactMatch As Boolean = False
    Public DxCodes As New List(Of DxCode)
End Class

Public Class ClusterGroup
    Public Code As String
    Public Clusters As New List(Of Cluster)
End Class

Public Class Gem09To10
    Private cDx09 As String = ""
    ''' <summary>
    ''' Assigning a code rebuilds Scenarios and ClusterGroups at once, so set SelectedYear before
    ''' this property if a non-default year is wanted.
    ''' </summary>
    Public Property ICD09Code() As String
        Get
            Return cDx09
        End Get
        Set(ByVal value As String)
            cDx09 = value
            ProcessDx09()
        End Set
    End Property

    Private Sub ProcessDx09()
        If cSelectedYear = 0 Then cSelectedYear = GetDefaultYear()
        ' The year is pushed to the reader on every run; a reader that uses the I10Gem09 setter
        ' only drops its cache when the year actually changes.
        I09Gem.SelectedYear = cSelectedYear

        Dim ChoiceList As ChoiceList
        Dim Cg As New ClusterGroup
        Dim DxCode As DxCode
        Dim Scenario As Scenario

        ' Results from any earlier code are discarded, so after a run both collections describe
        ' only the current code.
        ClusterGroups.Clear()
        Scenarios.Clear()

        Cg.Code = cDx09
        ' Only the lookup key loses its dots; Cg.Code keeps the code exactly as it was assigned.
        Dim Key As String = cDx09.Replace(".", "")
        I09Gem.Read(Key)
        ' Records for one key are read until the first line whose source code differs from the
        ' key, which like the file's codes has no dot.
        Do While I09Gem.GetNextGemLine()
            If I09Gem.Dx09 <> Key.Trim Then Exit Do
            DxCode = New DxCode
            DxCode.Code = I09Gem.Dx10
            DxCode.ExactMatch = Not I09Gem.Approximate
            ' Records are grouped first by scenario and then by choice list, creating each level
            ' the first time it is seen, and codes are appended in file order.
            If Not Scenarios.ContainsKey(I09Gem.Scenario) Then
                Scenario = New Scenario
                Scenario.Code = I09Gem.Scenario
                ChoiceList = New ChoiceList
                ChoiceList.Code = I09Gem.ChoiceList
                ChoiceList.DxCodes.Add(DxCode)
                Scenario.ChoiceLists.Add(ChoiceList.Code, ChoiceList)
                Scenarios.Add(Scenario.Code, Scenario)
            Else
                Scenario = Scenarios.Item(I09Gem.Scenario)
                If Not Scenario.ChoiceLists.ContainsKey(I09Gem.ChoiceList) Then
                    ChoiceList = New ChoiceList
                    ChoiceList.Code = I09Gem.ChoiceList
                    ChoiceList.DxCodes.Add(DxCode)
                    Scenarios.Item(I09Gem.Scenario).ChoiceLists.Add(ChoiceList.Code, ChoiceList)
                Else
                    ChoiceList = Scenario.ChoiceLists.Item(I09Gem.ChoiceList)
                    ChoiceList.DxCodes.Add(DxCode)
                End If
            End If
        Loop
        ' SortedDictionary makes scenarios expand in key order, so all of one scenario's clusters
        ' are added before the next scenario's.
        For Each kvp As KeyValuePair(Of String, Scenario) In Scenarios
            Scenario = kvp.Value
            CombineChoices(Cg, Scenario, 0, New Cluster)
        Next
        ClusterGroups.Add(Cg)
    End Sub
    ''' <summary>
    ''' Recursively builds the Cartesian product of a scenario's choice lists; Level is the index
    ''' into the sorted choice-list keys, and SoFar holds the codes already picked at lower levels.
    ''' For example, lists "1" with two codes and "2" with three codes give 2 × 3 = 6 clusters of
    ''' two codes each. Every scenario built by ProcessDx09 has at least one list with at least one
    ''' code, so index 0 exists.
    ''' </summary>
    Private Sub CombineChoices(ByVal clg As ClusterGroup, ByVal sc As Scenario, ByVal Level As Integer, ByVal SoFar As Cluster)
        Dim Cluster As Cluster
        ' The sorted keys are copied into an array so that a level number can pick a choice list
        ' by position.
        Dim ChoiceList(sc.ChoiceLists.Count - 1) As String
        Dim i As Integer = 0
        For Each kvp As KeyValuePair(Of String, ChoiceList) In sc.ChoiceLists
            ChoiceList(i) = kvp.Key
            i += 1
        Next
        For Each DxCode1 As DxCode In sc.ChoiceLists.Item(ChoiceList(Level)).DxCodes
            Cluster = New Cluster
            ' Each branch gets its own new list, so sibling combinations do not share or overwrite
            ' each other's picks, although the DxCode objects themselves are shared.
            For Each DxCode2 As DxCode In SoFar.DxCodes
                Cluster.DxCodes.Add(DxCode2)
            Next
            Cluster.DxCodes.Add(DxCode1)
            ' A cluster is stored only once it holds one code from every choice list; shorter
            ' clusters are passed down a level.
            If Level < sc.ChoiceLists.Count - 1 Then
                CombineChoices(clg, sc, Level + 1, Cluster)
            Else
                clg.Clusters.Add(Cluster)
            End If
        Next
    End Sub

    Public Scenarios As New SortedDictionary(Of String, Scenario)
    Public ClusterGroups As New List(Of ClusterGroup)

    Private cSelectedYear As Integer = 0
    Public Property SelectedYear() As Integer
        Get
            Return cSelectedYear
        End Get
        Set(ByVal value As Integer)
            cSelectedYear = value
            ' A two-digit year is taken as 2000-based, so 18 becomes 2018; values of 100 or more
            ' are stored as given.
            If cSelectedYear < 100 Then cSelectedYear += 2000
        End Set
    End Property
    Public Sub New()
        If cSelectedYear = 0 Then cSelectedYear = GetDefaultYear()
    End Sub
End Class

Public Class Gem10To09
    Private cDx10 As String = ""
    Public Scenarios As New SortedDictionary(Of String, Scenario)
    Public ClusterGroups As New List(Of ClusterGroup)
    Public Sub New()
    End Sub
    Public Property ICD10Code() As String
        Get
            Return cDx10
        End Get
        Set(ByVal value As String)
            ' The code is normalised here, with dots removed and spaces trimmed, before
            ' processing, so it matches the undotted codes in the records.
            cDx10 = value.Replace(".", "").Trim
            ProcessDx10()
        End Set
    End Property

    Private Sub ProcessDx10()
        Dim ChoiceList As ChoiceList
        Dim Cg As ClusterGroup
        Dim DxCode As DxCode
        Dim Scenario As Scenario

        ' The first pass treats the entered code as a prefix and collects each distinct full code
        ' that starts with it. The scan stops at the first record that does not start with that
        ' prefix, so matches are expected to lie next to each other.
        Dim Dx10s As New List(Of String)
        I10Gem.Read(cDx10)
        Do While I10Gem.GetNextGemLine()
            If Left(I10Gem.Dx10, cDx10.Length) <> cDx10 Then Exit Do
            If Not Dx10s.Contains(I10Gem.Dx10) Then Dx10s.Add(I10Gem.Dx10)
        Loop

        ClusterGroups.Clear()
        For Each Key As String In Dx10s
            ' Scenarios is reset for each full code, so after the loop it holds only the last
            ' code's scenarios, while ClusterGroups holds one group per code in the order they
            ' were found.
            Scenarios.Clear()
            Cg = New ClusterGroup
            Cg.Code = Key

            I10Gem.Read(Key)
            Do While I10Gem.GetNextGemLine()
                If I10Gem.Dx10 <> Key Then Exit Do
                DxCode = New DxCode
                DxCode.Code = I10Gem.Dx09
                DxCode.ExactMatch = Not I10Gem.Approximate
                If Not Scenarios.ContainsKey(I10Gem.Scenario) Then
                    Scenario = New Scenario
                    Scenario.Code = I10Gem.Scenario
                    ChoiceList = New ChoiceList
                    ChoiceList.Code = I10Gem.ChoiceList
                    ChoiceList.DxCodes.Add(DxCode)
                    Scenario.ChoiceLists.Add(ChoiceList.Code, ChoiceList)
                    Scenarios.Add(Scenario.Code, Scenario)
                Else
                    Scenario = Scenarios.Item(I10Gem.Scenario)
                    If Not Scenario.ChoiceLists.ContainsKey(I10Gem.ChoiceList) Then
                        ChoiceList = New ChoiceList
                        ChoiceList.Code = I10Gem.ChoiceList
                        ChoiceList.DxCodes.Add(DxCode)
                        Scenarios.Item(I10Gem.Scenario).ChoiceLists.Add(ChoiceList.Code, ChoiceList)
                    Else
                        ChoiceList = Scenario.ChoiceLists.Item(I10Gem.ChoiceList)
                        ChoiceList.DxCodes.Add(DxCode)
                    End If
                End If
            Loop
            For Each kvp As KeyValuePair(Of String, Scenario) In Scenarios
                Scenario = kvp.Value
                CombineChoices(Cg, Scenario, 0, New Cluster)
            Next
            ClusterGroups.Add(Cg)
        Next
    End Sub
    Private Sub CombineChoices(ByVal clg As ClusterGroup, ByVal sc As Scenario, ByVal Level As Integer, ByVal SoFar As Cluster)
        Dim Cluster As Cluster
        Dim ChoiceList(sc.ChoiceLists.Count - 1) As String
        Dim i As Integer = 0
        For Each kvp As KeyValuePair(Of String, ChoiceList) In sc.ChoiceLists
            ChoiceList(i) = kvp.Key
            i += 1
        Next
        For Each DxCode1 As DxCode In sc.ChoiceLists.Item(ChoiceList(Level)).DxCodes
            Cluster = New Cluster
            For Each DxCode2 As DxCode In SoFar.DxCodes
                Cluster.DxCodes.Add(DxCode2)
            Next
            Cluster.DxCodes.Add(DxCode1)
            If Level < sc.ChoiceLists.Count - 1 Then
                CombineChoices(clg, sc, Level + 1, Cluster)
            Else
                clg.Clusters.Add(Cluster)
            End If
        Next
    End Sub
End Class

''' <summary>
''' Serves mapping records from a yearly text file that is loaded whole on first use. Each key maps
''' to the run of consecutive lines that share that key.
''' </summary>
Public Class I10Gem09
    Private FILEbuf1 As String
    Private FileOpened As Boolean
    Private cFilePath As String

    Private FileRec As String = Space(19)
    Private FileName As String = ""
    Private DxList As List(Of String) = Nothing
    Private ListCtr As Integer = 0

    Private Dxs As New Dictionary(Of String, List(Of String))

    ''' <summary>
    ''' With an empty path the file name is resolved against the process's current directory.
    ''' </summary>
    Public Sub New()
        cFilePath = ExePath
        cFilePath = ""
        Initialize()
    End Sub
    Public Sub New(ByVal Path As String)
        cFilePath = Path
        Initialize()
    End Sub
    Private Sub Initialize()
        If cSelectedYear = 0 Then cSelectedYear = GetDefaultYear()
    End Sub

    Public Sub MDOpen()
        OpenFile()
    End Sub
    Public Sub MDOpen(ByVal FilePath As String)
        cFilePath = FilePath
        OpenFile()
    End Sub
    Private Sub OpenFile()
        Dim Key As String = ""
        Dim FileKey As String = ""
        Dim FilePath As String
        Dim SR As System.IO.StreamReader
        Dim Buffer As String
        Dim Recs As New List(Of String)

        If cSelectedYear = 0 Then cSelectedYear = GetDefaultYear()

        ' The file name is built from the full year, for example 2018 gives ICD2018_Gem09.txt.
        FileName = "ICD" & cSelectedYear.ToString & "_Gem09.txt"

        FilePath = cFilePath & FileName
        SR = New System.IO.StreamReader(FilePath)
        Do Until SR.EndOfStream
            Buffer = SR.ReadLine
            ' The grouping key is the first five characters, trimmed, while Dx09 reads six; lines
            ' whose sixth character differs still fall under one key.
            FileKey = Left(Buffer, 5).Trim
            If Key = "" Then
                Key = FileKey
                Recs = New List(Of String)
            End If
            ' A key change closes the current group. A key that appears again later throws on Add,
            ' the error is swallowed, and only its first run of lines is kept.
            If FileKey <> Key Then
                Try
                    Dxs.Add(Key, Recs)
                Catch
                End Try
                Recs = New List(Of String)
                Key = FileKey
            End If
            Recs.Add(Buffer)
        Loop
        ' The last group has no following key change, so it is added here; an empty file adds
        ' nothing.
        If Recs.Count > 0 Then Dxs.Add(Key, Recs)

        SR.Close()
        FileOpened = True
    End Sub
    ''' <summary>
    ''' After Close, the next Read reloads the file from disk.
    ''' </summary>
    Public Sub Close()
        Try
            Dxs.Clear()
        Catch
        End Try
        Dxs = New Dictionary(Of String, List(Of String))
        FileOpened = False
    End Sub
    ''' <summary>
    ''' Opens the file on first use, strips dots and spaces from the key, and rewinds the cursor. On
    ''' a miss DxList stays Nothing, so GetNextGemLine returns False at once.
    ''' </summary>
    Public Function Read(ByVal Key As String) As Boolean
        If FileOpened = False Then MDOpen(cFilePath)
        Key = Replace(Key, ".", "").Trim
        DxList = Nothing
        ListCtr = 0
        If Dxs.ContainsKey(Key) Then
            DxList = Dxs.Item(Key)
            Read = True
        Else
            Read = False
        End If
    End Function

    Public Function GetNextGemLine() As Boolean
        If IsNothing(DxList) Then Return False
        If ListCtr = DxList.Count Then Return False
        ' Each line is padded or cut to exactly 19 characters so the fixed-column properties never
        ' run past the end. For example, a 12-character line gets 7 spaces, so its flags read
        ' False and Scenario and ChoiceList come back as a space.
        FileRec = (DxList(ListCtr) & Space(19)).Substring(0, 19)
        ListCtr += 1
        Return True
    End Function

    Private Sub InitializeRecord()
    End Sub
    Private Sub FinalizeRecord()
    End Sub

    ''' <summary>
    ''' Column layout: 0–5 is the source code, 6–13 the target code, 14–16 the one-character flags,
    ''' 17 the scenario and 18 the choice list.
    ''' </summary>
    Public ReadOnly Property Dx09() As String
        Get
            Return FileRec.Substring(0, 6).Trim
        End Get
    End Property
    Public ReadOnly Property Dx10() As String
        Get
            Return FileRec.Substring(6, 8).Trim
        End Get
    End Property
    Public ReadOnly Property Approximate() As Boolean
        Get
            ' Only the character "1" counts as set; a space or any other character reads as False.
            If FileRec.Substring(14, 1) = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property NoMap() As Boolean
        Get
            If FileRec.Substring(15, 1) = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property Combination() As Boolean
        Get
            If FileRec.Substring(16, 1) = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property Scenario() As String
        Get
            Return FileRec.Substring(17, 1)
        End Get
    End Property
    Public ReadOnly Property ChoiceList() As String
        Get
            Return FileRec.Substring(18, 1)
        End Get
    End Property

    Private cSelectedYear As Integer = 0
    Public Property SelectedYear() As Integer
        Get
            Return cSelectedYear
        End Get
        Set(ByVal value As Integer)
            ' Changing the year empties the cache so the next Read loads the other year's file;
            ' setting the same year keeps what is loaded.
            Dim OldYear As Integer = cSelectedYear
            cSelectedYear = value
            If cSelectedYear < 100 Then cSelectedYear += 2000
            If OldYear <> cSelectedYear Then
                Dxs.Clear()
                FileOpened = False
            End If
        End Set
    End Property
    Public Property DataBuffer() As String
        Get
            Return FileRec
        End Get
        Set(ByVal value As String)
            ' Stored with the same 19-character padding or cutting as GetNextGemLine, so the
            ' column properties work on a value set by hand.
            FileRec = (value & Space(19)).Substring(0, 19)
        End Set
    End Property
    ''' <summary>
    ''' The index argument is ignored, and the getter returns the untrimmed first five characters of
    ''' the current record.
    ''' </summary>
    Public Property Key(Optional ByVal tmpIndex As Integer = -1) As String
        Get
            Return FileRec.Substring(0, 5)
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
