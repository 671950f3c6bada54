Imports System.IO
Imports EVDATO.General

''' <summary>
''' The readers of the ICD files that the forms share, and the helpers around them. The files are
''' read from the working folder.
''' </summary>
Public Module modICD10

    Public Dg10 As New I10Dg10
    Public Dg9 As New I10Dg09
    Public I09Gem As New I10Gem09
    Public I10Gem As New I10Gem10
    ''' <summary>
    ''' Every code of one year's ICD{yy}.txt, keyed without its dot, valued short &amp; "][" &amp; long.
    ''' </summary>
    Public DX10Descs As New Dictionary(Of String, String)

    ''' <summary>
    ''' The ICD year of a coded CYMMDD date; October 1 starts the next one, so B51001 is in 2016.
    ''' </summary>
    Public Function GetICDYear(ByVal CodedDate As String) As Integer
        Dim Year As Integer

        Year = CInt(Dates.YMD_CCYY(CodedDate))
        If Val(CodedDate.Trim.Substring(2, 2)) >= 10 Then Year += 1
        Return Year
    End Function

    ''' <summary>
    ''' The ICD year in effect today, or, when its tabular list is not installed, the latest earlier
    ''' year whose tabular list is, back to 2016, the first ICD-10-CM year.
    ''' </summary>
    Public Function GetDefaultYear() As Integer
        Dim Year As Integer

        Year = GetICDYear(Dates.Date_YMD())
        For X As Integer = Year To 2016 Step -1
            If YearInstalled(X) Then Return X
        Next
        Return Year
    End Function

    ''' <summary>
    ''' True when the year's tabular list, ICD{yyyy}_tabular.xml, is installed.
    ''' </summary>
    Friend Function YearInstalled(ByVal Year As Integer) As Boolean
        Return File.Exists("ICD" & Year & "_tabular.xml")
    End Function

    ''' <summary>
    ''' A code without a dot gets one after its third character when it is longer than three, so
    ''' S72001A gives S72.001A.
    ''' </summary>
    Public Function FormatICD10(ByVal Code As String) As String
        Code = Code.Trim
        If Code.Length > 3 And Code.IndexOf(".") = -1 Then Code = Code.Substring(0, 3) & "." & Code.Substring(3)
        Return Code
    End Function

    ''' <summary>
    ''' Fills DX10Descs from the year's ICD{yy}.txt; a missing file leaves it empty.
    ''' </summary>
    Public Sub LoadDescriptions(ByVal Year As Integer)
        DX10Descs.Clear()
        For Each kvp As KeyValuePair(Of String, String()) In ReadCodeFile(DescriptionFile(Year))
            DX10Descs.Add(kvp.Key, kvp.Value(1) & "][" & kvp.Value(2))
        Next
    End Sub

    ''' <summary>
    ''' The long description of an ICD-10 code from DX10Descs, "" when unknown.
    ''' </summary>
    Public Function GetDx10Desc(ByVal Code As String) As String
        Dim Desc As String = ""

        If DX10Descs.TryGetValue(Code.Replace(".", "").Trim, Desc) Then Return Split(Desc, "][")(1)
        Return ""
    End Function

    ''' <summary>
    ''' The ICD-10 approximations of an ICD-9 code for I09Gem's year, one cluster after another with
    ''' "Or" between them: its first code with its description, each further code of a
    ''' combination after "With ", and "(Exact Match)" when every code of the cluster is exact. A
    ''' no-map entry gives "NoDx" and a code with no entry "".
    ''' </summary>
    Public Function GetFormattedGemData9To10(ByVal Code As String) As String
        Dim Gem As New Gem09To10
        Dim Lines As New List(Of String)
        Dim ExactMatch As Boolean
        Dim X As Integer

        Gem.SelectedYear = I09Gem.SelectedYear
        Gem.ICD09Code = Code.Replace(".", "").Trim
        For Each Cluster As Cluster In Gem.ClusterGroups(0).Clusters
            If Lines.Count > 0 Then Lines.Add("Or")
            ExactMatch = True
            For X = 0 To Cluster.DxCodes.Count - 1
                If Cluster.DxCodes(X).Code.ToUpper = "NODX" Then
                    Lines.Add("NoDx")
                Else
                    Lines.Add(If(X = 0, "", "With ") & FormatICD10(Cluster.DxCodes(X).Code) & " " & GetDx10Desc(Cluster.DxCodes(X).Code))
                End If
                ExactMatch = ExactMatch And Cluster.DxCodes(X).ExactMatch
            Next
            If ExactMatch Then Lines.Add("(Exact Match)")
        Next
        Return String.Join(vbNewLine, Lines)
    End Function

    ''' <summary>
    ''' The name of a year's code file: ICD27.txt for 2027 or 27.
    ''' </summary>
    Friend Function DescriptionFile(ByVal Year As Integer) As String
        Return "ICD" & JRight(Year.ToString, 2) & ".txt"
    End Function

    ''' <summary>
    ''' Reads a file of tab-separated code lines, keyed by the code without its dot; each value
    ''' holds at least four fields. A missing file gives no codes.
    ''' </summary>
    Friend Function ReadCodeFile(ByVal FileName As String) As Dictionary(Of String, String())
        Dim Codes As New Dictionary(Of String, String())
        Dim Fields() As String

        If Not File.Exists(FileName) Then Return Codes
        For Each Line As String In File.ReadAllLines(FileName)
            Fields = Split(Line & vbTab & vbTab & vbTab, vbTab)
            Fields(0) = Fields(0).Replace(".", "").Trim
            If Fields(0) <> "" Then Codes(Fields(0)) = Fields
        Next
        Return Codes
    End Function

End Module

''' <summary>
''' A reader of one ICD year's file. A two-digit year means 20xx; the file is loaded on first use,
''' for GetDefaultYear() unless a year was set, and again after the year changes.
''' </summary>
Public MustInherit Class I10YearFile
    Private cSelectedYear As Integer = 0
    Private FileLoaded As Boolean = False

    Public Property SelectedYear() As Integer
        Get
            Return cSelectedYear
        End Get
        Set(ByVal value As Integer)
            Dim OldYear As Integer = cSelectedYear
            cSelectedYear = value
            If cSelectedYear < 100 Then cSelectedYear += 2000
            If OldYear <> cSelectedYear Then FileLoaded = False
        End Set
    End Property

    Protected Sub LoadYear()
        If cSelectedYear = 0 Then cSelectedYear = GetDefaultYear()
        If Not FileLoaded Then
            Load(cSelectedYear)
            FileLoaded = True
        End If
    End Sub

    Protected MustOverride Sub Load(ByVal Year As Integer)
End Class

''' <summary>
''' ICD-10 codes of ICD{yy}.txt: code without dot, short and long description, seventh-character
''' note.
''' </summary>
Public Class I10Dg10
    Inherits I10YearFile

    Public Code As String = ""
    Public ShortDescription As String = ""
    Public Description As String = ""
    Public SevenCharNote As String = ""
    Private Codes As Dictionary(Of String, String())

    Protected Overrides Sub Load(ByVal Year As Integer)
        Codes = ReadCodeFile(DescriptionFile(Year))
    End Sub

    ''' <summary>
    ''' Reads a code, dots ignored; False, with every field emptied, when the code is not there.
    ''' </summary>
    Public Function Read(ByVal Key As String) As Boolean
        Dim Fields() As String = Nothing

        LoadYear()
        If Not Codes.TryGetValue(AdjustedCode(Key), Fields) Then Fields = New String() {"", "", "", ""}
        Code = Fields(0)
        ShortDescription = Fields(1)
        Description = Fields(2)
        SevenCharNote = Fields(3)
        Return Code <> ""
    End Function

    Public Function AdjustedCode(ByVal Code As String) As String
        Return Code.Trim.ToUpper.Replace(".", "")
    End Function
End Class

''' <summary>
''' ICD-9 codes of ICD9.txt: code without dot, short and long description.
''' </summary>
Public Class I10Dg09
    Public ShortDescription As String = ""
    Public LongDescription As String = ""
    Private Codes As Dictionary(Of String, String())

    Public Function Read(ByVal Key As String) As Boolean
        Dim Fields() As String = Nothing

        If Codes Is Nothing Then Codes = ReadCodeFile("ICD9.txt")
        Read = Codes.TryGetValue(Key.Replace(".", "").Trim.ToUpper, Fields)
        If Not Read Then Fields = New String() {"", "", "", ""}
        ShortDescription = Fields(1)
        LongDescription = Fields(2)
    End Function
End Class

''' <summary>
''' ICD-10 to ICD-9 mappings of ICD{yyyy}_Gem10.txt, sorted by ICD-10 code: ICD-10 code in columns
''' 0-7, ICD-9 code in 8-13, then the flags approximate (14), no map (15), combination (16),
''' scenario (17) and choice list (18).
''' </summary>
Public Class I10Gem10
    Inherits I10YearFile

    Private Recs As New List(Of String)
    Private RecPtr As Integer = 0
    Private FileRec As String = Space(19)

    Protected Overrides Sub Load(ByVal Year As Integer)
        Dim FileName As String = "ICD" & Year & "_Gem10.txt"

        Recs.Clear()
        If File.Exists(FileName) Then Recs.AddRange(File.ReadAllLines(FileName))
    End Sub

    ''' <summary>
    ''' Positions at the first record whose ICD-10 code is not less than Key (dots ignored), so that
    ''' GetNextGemLine reads it first; True only when that code equals Key.
    ''' </summary>
    Public Function Read(ByVal Key As String) As Boolean
        LoadYear()
        Key = Key.Replace(".", "").Trim
        RecPtr = 0
        Do While RecPtr < Recs.Count AndAlso String.CompareOrdinal(Recs(RecPtr).PadRight(8).Substring(0, 8).Trim, Key) < 0
            RecPtr += 1
        Loop
        Return RecPtr < Recs.Count AndAlso Recs(RecPtr).PadRight(8).Substring(0, 8).Trim = Key
    End Function

    ''' <summary>
    ''' Steps on to the next record in file order; False past the end.
    ''' </summary>
    Public Function GetNextGemLine() As Boolean
        If RecPtr >= Recs.Count Then Return False
        FileRec = (Recs(RecPtr) & Space(19)).Substring(0, 19)
        RecPtr += 1
        Return True
    End Function

    Public ReadOnly Property Dx10() As String
        Get
            Return FileRec.Substring(0, 8).Trim
        End Get
    End Property
    Public ReadOnly Property Dx09() As String
        Get
            Return FileRec.Substring(8, 6).Trim
        End Get
    End Property
    Public ReadOnly Property Approximate() As Boolean
        Get
            Return FileRec.Substring(14, 1) = "1"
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
End Class
