''' <summary>
''' Holds the settings for a printed report heading and packs them into one delimited string, or
''' unpacks them from one, through DelimitedData. The getter joins nine fields with "^^": a marker
''' that is "^*SC" when captions are suppressed and "^*" otherwise, then the values in a fixed
''' order. Columns2 and Columns3 share one field joined by "^&amp;^", so Columns2 "A" and Columns3
''' "B" become "A^&amp;^B"; a blank Columns3 leaves just "A". The setter reads the fields back by
''' position and changes RptDate only when its field parses as a date. Page is not in the string, so
''' it keeps its value.
''' </summary>
Public Class clsPrintHeading

    Public Property Title As String = ""
    Public Property SubTitle As String = ""
    Public Property Columns1 As String = ""
    Public Property Columns2 As String = ""
    Public Property Columns3 As String = ""
    Public Property Width As Integer = 110    'Sets width for truncating data
    Public Property PracNo As String = ""
    ''We'll try bor a simple port number here
    Public Property PortNumber As Integer = 1
    Public Property RptDate As Date = Now()
    Public Property SuppressCaptions As Boolean = False
    Public Property Page As Integer = 1

    Public Property DelimitedData() As String
        Get
            Dim mColumns3 As String
            mColumns3 = If(Columns3.Trim = "", Columns2, Columns2 + "^&^" + Columns3)

            Return If(SuppressCaptions, "^*SC", "^*") + "^^" + Title + "^^" + SubTitle + "^^" + Columns1 + "^^" + mColumns3 + "^^" + CStr(Width) + "^^" + PracNo + "^^" + CStr(PortNumber) + "^^" + CStr(RptDate)
        End Get

        Set(ByVal value As String)
            Dim strArray() As String

            strArray = Split(value, "^^")

            SuppressCaptions = (strArray(0) = "^*SC")
            Title = strArray(1)
            SubTitle = strArray(2)
            Columns1 = strArray(3)
            Width = strArray(5)
            PracNo = strArray(6)
            PortNumber = strArray(7)

            If IsDate(strArray(8)) Then RptDate = strArray(8)

            strArray = Split(strArray(4), "^&^")
            Columns2 = strArray(0)
            Columns3 = ""
            If UBound(strArray) = 1 Then Columns3 = strArray(1)
        End Set
    End Property

End Class
