''' <summary>
''' Checks that PrinterHeading's DelimitedData reads back into an equal heading, and that the Print
''' module draws headings, wraps and truncates text on an in-memory bitmap. Print keeps shared
''' fields such as PrtY, PageRect and PrtLH. The tests set these fields before a call and read PrtY
''' afterwards to see how many lines the call used. Other tests share the same Print state, so each
''' test here resets what it relies on.
''' </summary>
Public Class PrintTests

    <Theory>
    <InlineData("C3", False)>
    <InlineData("", False)>
    <InlineData("C3", True)>
    Public Sub DelimitedDataReadsBack(columns3 As String, suppress As Boolean)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim h As New PrinterHeading("Title", "Sub", "C1", "C2", columns3, 4, "9") With {
            .Width = 132, .PortNumber = 3, .SuppressCaptions = suppress, .RptDate = New Date(2015, 12, 25, 10, 30, 0)}
        ' Assigning DelimitedData to an empty heading parses the text back into the heading's
        ' fields.
        Dim r As New PrinterHeading With {.DelimitedData = h.DelimitedData}
        ' The delimited text begins with a marker that gains "SC" when captions are suppressed.
        Assert.StartsWith(If(suppress, "^*SC^^", "^*^^"), h.DelimitedData)
        ' The "^&^" part appears only when Columns3 has text.
        Assert.Equal(columns3 <> "", h.DelimitedData.Contains("^&^"))
        Assert.Equal({"Title", "Sub", "C1", "C2", columns3, "9"}, {r.Title, r.SubTitle, r.Columns1, r.Columns2, r.Columns3, r.PracNo})
        ' The reread Page is expected to be 1, whatever the heading it was copied from held.
        Assert.Equal({132, 3, 1}, {r.Width, r.PortNumber, r.Page})
        Assert.Equal(h.RptDate, r.RptDate)
        Assert.Equal(suppress, r.SuppressCaptions)
    End Sub

    <Fact>
    Public Sub HeadingDrawsAndMovesPrtY()
        Using bmp As New Bitmap(850, 1100), g = Graphics.FromImage(bmp), f As New Font("Courier New", 10)
            Dim h As New PrinterHeading("Ledger Report", "", "C1", "C2", "C3", 1, "9")
            Dim full As Single
            g.Clear(Color.White)
            ' Print_Heading uses PageRect and PrtLH, so both are set before the first call.
            Print.PageRect = New Rectangle(0, 0, 850, 1100)
            Print.PrtLH = f.GetHeight(g)
            Print.Print_Heading(g, h)
            full = Print.PrtY
            ' The heading must leave PrtY below the top margin plus two lines, and it moves Page
            ' from 1 to 2.
            Assert.True(full > Print.TM + 2 * Print.PrtLH)
            Assert.Equal(2, h.Page)
            ' The black bars at the top and the bottom of the page.
            Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(Print.LM + 5, Print.TM + 5).ToArgb())
            Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(Print.LM + 5, Print.PrtBottom + 5).ToArgb())
            Assert.True(Print.PrtBottom < 1100)
            ' Starting two line heights above PrtBottom, two more lines fit but three do not.
            Print.PrtY = Print.PrtBottom - 2 * Print.PrtLH
            Assert.True(Print.Room_to_Print(2))
            Assert.False(Print.Room_to_Print(3))
            ' Columns3 prints only under Columns2; suppressed captions print none.
            h.Columns2 = ""
            Print.Print_Heading(g, h)
            ' Clearing Columns2 also drops Columns3, so the heading is two lines shorter. The last
            ' argument compares to two decimal places because PrtY is a Single.
            Assert.Equal(full - 2 * Print.PrtLH, Print.PrtY, 2)
            h.SuppressCaptions = True
            Print.Print_Heading(g, h)
            ' Suppressing captions removes the remaining Columns1 line, so the heading is three
            ' lines shorter than the full one.
            Assert.Equal(full - 3 * Print.PrtLH, Print.PrtY, 2)
            ' A continued heading goes below the text already printed.
            Print.Print_Heading(g, h, False, True)
            Assert.True(Print.PrtY > full - 3 * Print.PrtLH + 11)
        End Using
    End Sub

    <Fact>
    Public Sub WordWrapCountsAndMovesPrtY()
        Using bmp As New Bitmap(850, 1100), g = Graphics.FromImage(bmp), f As New Font("Courier New", 10)
            Dim text = "The quick brown fox jumps over the lazy dog and keeps on running far away"
            Dim n As Integer
            Print.PrtY = 100
            ' PrtY is expected to grow by exactly n font line heights, and the third argument
            ' widens the text: 2 needs fewer lines than 1.
            n = Print.PrintWordWrappedText(g, text, 10, 2, f)
            Assert.InRange(n, 2, 20)
            Assert.Equal(100 + n * f.GetHeight(g), Print.PrtY, 2)
            ' Not printing counts the same lines and leaves PrtY alone; a narrower width needs more lines.
            Assert.Equal(n, Print.PrintWordWrappedText(g, text, 10, 2, f, False))
            Assert.True(Print.PrintWordWrappedText(g, text, 10, 1, f, False) > n)
            Assert.Equal(100 + n * f.GetHeight(g), Print.PrtY, 2)
            ' SkipLines 1 and MaxLines 2 draw only the second line but count them all.
            Print.PrtY = 0
            Assert.Equal(n, Print.PrintWordWrappedText(g, text, 10, 2, f, True, 1, 2))
            ' Only one line is drawn, so PrtY moves from 0 by one line height.
            Assert.Equal(f.GetHeight(g), Print.PrtY, 2)
            ' A word longer than the line is split over lines.
            Assert.InRange(Print.PrintWordWrappedText(g, New String("W"c, 60), 10, 1, f, False), 2, 60)
        End Using
    End Sub

    ''' <summary>
    ''' CRLF and LF both break lines, and the empty line between them counts, so "A", a blank line
    ''' and "B" give 3. Empty text and a width too narrow for any character give 0.
    ''' </summary>
    <Theory>
    <InlineData("A" & vbCrLf & vbCrLf & "B", 2, 3)>
    <InlineData("A" & vbLf & vbLf & "B", 2, 3)>
    <InlineData("", 2, 0)>
    <InlineData("A B", 0.01, 0)>
    Public Sub WordWrapLineBreaksAndLimits(text As String, inches As Single, lines As Integer)
        Using bmp As New Bitmap(100, 100), g = Graphics.FromImage(bmp), f As New Font("Courier New", 10)
            Assert.Equal(lines, Print.PrintWordWrappedText(g, text, 0, inches, f, False))
        End Using
    End Sub

    <Fact>
    Public Sub TruncateToWidth()
        Using bmp As New Bitmap(100, 100), g = Graphics.FromImage(bmp), f As New Font("Courier New", 10)
            ' Truncation keeps the longest prefix that fits the width. A width of 0 still keeps
            ' one character, and empty text stays empty.
            Assert.Equal("ABC", Print.TruncateStringToPrintWidth(g, "ABCDEFGH", f, g.MeasureString("ABC", f).Width))
            Assert.Equal("ABCDEFGH", Print.TruncateStringToPrintWidth(g, "ABCDEFGH", f, 10000))
            Assert.Equal("A", Print.TruncateStringToPrintWidth(g, "ABCDEFGH", f, 0))
            Assert.Equal("", Print.TruncateStringToPrintWidth(g, "", f, 0))
        End Using
    End Sub

End Class
