' Usage: EVDATOExample date [data folder]
' Converts the date with Dates, reads the REPORTS feature from Secu{PortNumber}.txt in the data
' folder (General.DataPath, the working folder by default) and prints a report heading's delimited form.
Module Program

    Sub Main(ByVal args() As String)
        Dim Typed As String
        Dim Parsed As String
        Dim Heading As PrinterHeading

        ' Typed dates are month first.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Typed = If(args.Length > 0, args(0), Dates.Date_MDCY())
        If args.Length > 1 Then General.DataPath = args(1).TrimEnd("/"c, "\"c) & IO.Path.DirectorySeparatorChar

        Parsed = Dates.DC_ParseDate(Typed)
        If Parsed = "" Then
            Console.WriteLine("Not a date: " & Typed)
            Environment.Exit(1)
        End If
        Console.WriteLine("Date:     " & Parsed & " is coded " & Dates.MDCY_YMD(Parsed) & ", weekday " & Dates.DCWeekDay(Parsed))
        Console.WriteLine("Security: REPORTS is " & Security.AccessFeatureLevel("REPORTS").ToString() & " in " & General.DataPath)

        Heading = New PrinterHeading("Ledger Report", "Services from " & Parsed, "Account  Date", "", "", 1, General.Practice)
        Console.WriteLine("Heading:  " & Heading.DelimitedData)
    End Sub

End Module
