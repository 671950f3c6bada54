''' <summary>
''' Checks the Dates module's conversions between typed MM/dd/yyyy dates, six-character coded dates
''' and CCYYMMDD text, and its parsers for typed dates, typed times and weekdays. Each test calls
''' Dates directly and compares the result with fixed strings. The constructor sets the culture
''' before every test, because the expected strings assume it.
''' </summary>
Public Class DatesTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the culture is set again before every test
    ''' method runs.
    ''' </summary>
    Public Sub New()
        ' Dates reads and writes MM/dd/yyyy through IsDate and CDate.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
    End Sub

    ' One row per century code: & and ( (1880s, 1890s), digits (19xx), A-J (20xx), K-T (21xx).
    <Theory>
    <InlineData("12/25/1885", "&51225")>
    <InlineData("07/04/1899", "(90704")>
    <InlineData("12/25/1985", "851225")>
    <InlineData("01/01/2000", "A00101")>
    <InlineData("01/01/2100", "K00101")>
    Public Sub CodedDatesBothWays(typed As String, coded As String)
        Assert.Equal(coded, Dates.MDCY_YMD(typed))
        ' Builds CCYYMMDD from the typed date, so "12/25/1985" becomes "19851225", which must code
        ' to the same "851225" as the typed form.
        Assert.Equal(coded, Dates.cymd_ymd(Right(typed, 4) & Left(typed, 2) & Mid(typed, 4, 2)))
        Assert.Equal(typed, Dates.YMD_MDCY(coded))
        Assert.Equal(Right(typed, 4), Dates.YMD_CCYY(coded))
    End Sub

    <Fact>
    Public Sub CodedDatesRejectBadInput()
        ' The rows fix what comes back from input of the wrong shape: a typed date without
        ' two-digit fields, a five-character code, and a code starting with a character that is
        ' not a century code.
        Assert.Equal("010101", Dates.MDCY_YMD("1/1/15"))
        Assert.Equal("  /  /    ", Dates.YMD_MDCY("B5122"))
        Assert.Equal("", Dates.YMD_CCYY("X51225"))
    End Sub

    ''' <summary>
    ''' Digit-only rows show the expected split by length. "072529" gives 2029 but "102530" gives
    ''' 1930, so the two-digit year cut-off lies between 29 and 30. An impossible month or day, such
    ''' as "141515" or "13252015", gives "".
    ''' </summary>
    <Theory>
    <InlineData("1/5/15", "01/05/2015")>
    <InlineData("1515", "01/05/2015")>
    <InlineData("01515", "01/05/2015")>
    <InlineData("13115", "01/31/2015")>
    <InlineData("21515", "02/15/2015")>
    <InlineData("11515", "")>
    <InlineData("072529", "07/25/2029")>
    <InlineData("102530", "10/25/1930")>
    <InlineData("122585", "12/25/1985")>
    <InlineData("132015", "01/03/2015")>
    <InlineData("352015", "03/05/2015")>
    <InlineData("141515", "")>
    <InlineData("192026", "01/09/2026")>
    <InlineData("0152015", "01/05/2015")>
    <InlineData("1312015", "01/31/2015")>
    <InlineData("1252015", "")>
    <InlineData("2152015", "02/15/2015")>
    <InlineData("12252015", "12/25/2015")>
    <InlineData("13252015", "")>
    <InlineData("123", "")>
    <InlineData("abcd", "")>
    Public Sub ParseDate(typed As String, expected As String)
        Assert.Equal(expected, Dates.DC_ParseDate(typed))
    End Sub

    ''' <summary>
    ''' Formats 1 and 2 expect hh:mm with a trailing A or P, format 3 expects 24-hour hh:mm, and
    ''' format 4 expects hh:mm AM/PM. Too many digits give "".
    ''' </summary>
    <Theory>
    <InlineData("9:30 PM", 1, "09:30P")>
    <InlineData("9:30 PM", 3, "21:30")>
    <InlineData("9:30 PM", 4, "09:30 PM")>
    <InlineData("2130", 2, "09:30P")>
    <InlineData("930", 2, "09:30A")>
    <InlineData("115", 2, "01:15P")>
    <InlineData("160", 3, "16:00")>
    <InlineData("9", 2, "09:00A")>
    <InlineData("12", 2, "12:00P")>
    <InlineData("9a", 4, "09:00 AM")>
    <InlineData("12345", 2, "")>
    Public Sub ParseTime(typed As String, format As Integer, expected As String)
        Assert.Equal(expected, Dates.ParseTime(typed, format))
    End Sub

    ''' <summary>
    ''' The result is always four-digit 24-hour time. 12 AM maps to hour 00, while 12 PM and times
    ''' with no suffix keep the hour as typed.
    ''' </summary>
    <Theory>
    <InlineData("9:30", "0930")>
    <InlineData("9:30P", "2130")>
    <InlineData("9:30a", "0930")>
    <InlineData("12:15", "1215")>
    <InlineData("12:15 AM", "0015")>
    <InlineData("12:30 PM", "1230")>
    <InlineData("09:30 PM", "2130")>
    <InlineData("9:30:00 PM", "2130")>
    <InlineData("9:30 PM", "2130")>
    <InlineData("12:15:00", "1215")>
    <InlineData("9", "0900")>
    <InlineData("10", "1000")>
    <InlineData("930", "0930")>
    <InlineData("930P", "2130")>
    <InlineData("930A", "0930")>
    <InlineData("1030P", "2230")>
    <InlineData("1230P", "1230")>
    <InlineData("1230A", "0030")>
    <InlineData("930PM", "2130")>
    <InlineData("123456789", "")>
    Public Sub ConvTime(typed As String, expected As String)
        Assert.Equal(expected, Dates.ConvTime(typed))
    End Sub

    ''' <summary>
    ''' Typed and coded dates are both accepted. Input that is not a date gives 0 rather than an
    ''' error.
    ''' </summary>
    <Theory>
    <InlineData("12/25/2015", 6)>
    <InlineData("1/5/15", 2)>
    <InlineData("L51225", 4)>
    <InlineData("13/45/2015", 0)>
    <InlineData("x", 0)>
    Public Sub WeekDay(typed As String, expected As Integer)
        Assert.Equal(expected, Dates.DCWeekDay(typed))
    End Sub

End Class
