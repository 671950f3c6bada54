''' <summary>
''' What a section and a diagnosis of the tabular list have in common: where they stand, their
''' texts and the diagnoses under them, keyed by code.
''' </summary>
Public Class ICD10DX
    Public ChapterNumber As Integer
    Public Section As String = ""
    Public Desc As String = ""
    Public Includes As String = ""
    Public Excludes1 As String = ""
    Public Excludes2 As String = ""
    Public Notes As String = ""
    Public CodeFirst As String = ""
    Public UseAdditionalCode As String = ""
    Public CodeAlso As String = ""
    Public InclusionTerm As String = ""
    Public Diags As New Collection
End Class

Public Class ICD10Section
    Inherits ICD10DX
    Public Range As String = ""
End Class

Public Class Icd10Diag
    Inherits ICD10DX
    Public Code As String = ""
    Public SevenChrNote As String = ""
    Public SevenChrDef As String = ""
End Class

Public Class ICD10Chapter
    Public Number As Integer
    Public Desc As String = ""
    Public Notes As String = ""
    Public Includes As String = ""
    Public Excludes1 As String = ""
    Public Excludes2 As String = ""
    Public UseAdditionalCode As String = ""
    Public Sections As New Collection
End Class
