''' <summary>
''' Coded dates are six characters, CYMMDD. The first character carries the century and the tens
''' digit of the year: 0-9 for 19xx, A-J for 20xx, K-T for 21xx, and &amp; or ( for the 1880s and
''' 1890s. Example: B51225 is 12/25/2015.
''' </summary>
Public Class Dates

#Region "Public Common Time and Dates Routines"
    Public Shared Function YMD_MDY(ByVal datein As String) As String
        '* Will convert an input date from YYMMDD to MM/DD/YY to the 
        '* standard Date Format.

        Dim din As String
        din = datein.Trim
        If din.Length <> 6 Then
            ' Blank mask with the width of MM/DD/YY. Example: B51225 gives 12/25/15.
            Return "  /  /  "

        End If


        YMD_MDY = din.Substring(2, 2) & "/" & din.Substring(din.Length - 2, 2) & "/" & DateConvXlat(din.Substring(0, 2))


    End Function

    ''' <summary>
    ''' Returns the two-digit year for a coded YY pair, or an empty string when no rule matches.
    ''' Example: B5 gives 15, L3 gives 13, &amp;5 gives 85.
    ''' </summary>
    Private Shared Function DateConvXlat(ByVal yearin As String) As String

        '*------------------------------------------------------------------------
        '* Purpose: DateConvXlat  Convert LINC2k Date String to YY or YYY
        '* Notes:   I/O Variable
        '* Returns: DateConvXlat As String
        '* Inputs:  String yearin The 2 char year in YY or YY formatar
        '* Outputs: The 2 char year in YY or YY format
        '*------------------------------------------------------------------------
        Dim testyear As String

        testyear = ""

        '* Is it numeric
        If yearin <= "99" And yearin >= "00" Then
            testyear = yearin
        End If

        '* Is it an "A" thru "J" for 2xxx
        If yearin <= "J9" And yearin >= "A0" Then
            ' Asc shifts A (65) down 17 to 0 (48), so A through J become digits 0 through 9.
            testyear = Chr(Asc(yearin) - 17) & yearin.Substring(1, 1)
        End If

        '* Is it an "K" thru "T" for 21xx
        If yearin <= "T9" And yearin >= "K0" Then
            ' K (75) minus 27 is 48, so K through T also become 0 through 9; the caller supplies
            ' the century.
            testyear = Chr(Asc(yearin) - 27) & yearin.Substring(1, 1)
        End If

        '* Is it the "&" for 18xx
        If Left(yearin, 1) = "&" Then
            testyear = "8" & Right(yearin, 1)
        End If

        '* Is it the "(" for 19xx
        If Left(yearin, 1) = "(" Then
            testyear = "9" & Right(yearin, 1)
        End If


        Return testyear

    End Function

    ''' <summary>
    ''' Example: on 12/25/2015 this gives B51225.
    ''' </summary>
    Public Shared Function Date_YMD() As String
        '* Will return the current date in YYMMDD format.

        Date_YMD = cymd_ymd(Now.ToString("yyyyMMdd"))


    End Function

    Public Shared Function Date_YMD(ByVal MyDate As DateTime) As String
        '* Will convert a given DATE/TIME Value to Long Date Format.

        Date_YMD = cymd_ymd(MyDate.ToString("yyyyMMdd"))


    End Function


    ''' <summary>
    ''' The / in the format is the current culture's date separator, so the text has slashes only
    ''' where that separator is a slash.
    ''' </summary>
    Public Shared Function Date_MDCY() As String
        '* Will return the current date in MM/DD/YYYY format.

        Date_MDCY = Now.ToString("MM/dd/yyyy")


    End Function

    Public Shared Function Date_MDCY(ByVal MyDate As DateTime) As String
        '* Will convert a given DATE/TIME Value to Long Date Format.

        Date_MDCY = MyDate.ToString("MM/dd/yyyy")


    End Function

    ''' <summary>
    ''' Example: 9:30 PM gives 2130.
    ''' </summary>
    Public Shared Function Time_HHMM(ByVal MyTime As DateTime) As String
        '* Will return the current time in military HHmm format.

        Time_HHMM = MyTime.ToString("HHmm")
    End Function

    Public Shared Function Time_HHMM() As String
        '* Will return the current time in military HHmm format.

        Time_HHMM = Now.ToString("HHmm")
    End Function

    Public Shared Function YMD_MDCY(ByVal datein As String) As String
        '* Will convert an input date from YYMMDD to MM/DD/YY to the 
        '* standard Date Format.
        '* Added century date Check
        Dim din As String
        Dim cy As String

        din = datein.Trim
        If din.Length <> 6 Then
            ' Blank MM/DD/YYYY mask; IsDate rejects it, so the checks built on this return false
            ' or an empty string.
            Return "  /  /    "
        End If

        cy = YMD_CCYY(din)

        YMD_MDCY = din.Substring(2, 2) & "/" & din.Substring(din.Length - 2, 2) & "/" & cy

    End Function

    ''' <summary>
    ''' Only the first two characters are read, and at least two must remain after trimming or
    ''' Substring throws. An unrecognized first character returns an empty string. Example: B51225
    ''' gives 2015, &amp;51225 gives 1885.
    ''' </summary>
    Public Shared Function YMD_CCYY(ByVal datein As String) As String
        '* Will convert an Input Date as YYMMDD to the full CCYY

        Dim cent As String
        Dim din As String
        Dim yy As String

        din = datein.Trim
        cent = din.Substring(0, 1)
        yy = din.Substring(0, 2)
        Select Case cent
            Case "0" To "9"
                Return "19" & yy
            Case "A" To "J"
                Return "20" & DateConvXlat(yy)
            Case "K" To "T"
                Return "21" & DateConvXlat(yy)
            Case "&", "("
                Return "18" & DateConvXlat(yy)
        End Select

        Return ""

    End Function


    Public Shared Function MDY_YMD(ByVal datein As String) As String
        '* Convert Date from MM/DD/YY to DateConv format
        '* Converted so 2000 and later = A-Z for use with
        '* date ranges for virtual tables.
        Dim newcent As String

        ' Needs MM/DD/YY of at least eight characters. A tens digit 0-3 becomes A-D, so years
        ' 00-39 are coded as 2000-2039 and 40-99 stay 1940-1999. Example: 12/25/05 gives A51225.
        newcent = datein.Substring(6, 1)
        If newcent = "0" Then newcent = "A"
        If newcent = "1" Then newcent = "B"
        If newcent = "2" Then newcent = "C"
        If newcent = "3" Then newcent = "D"

        MDY_YMD = newcent & datein.Substring(7, 1) & datein.Substring(0, 2) & datein.Substring(3, 2)


    End Function


    Public Shared Function MDCY_YMD(ByVal datein As String) As String
        '* Will convert an input date from MM/DD/YY to the standard
        '* DateConv format.
        '* Convert MM/DD/CCYY to CYYMMDD using Date Convert Xlat
        '* Date convert Xlat added 3/15/2006
        Dim testcent As String
        Dim testyear As String

        ' Anything shorter than MM/DD/YYYY returns 010101, which decodes back to 01/01/1901.
        If datein.Length < 10 Then
            Return "010101"
        End If

        testcent = datein.Substring(6, 2)
        testyear = datein.Substring(8, 1)

        ' In the 1800s only the 8 and 9 decades have symbols, & and (.
        If testcent = "18" Then
            If testyear = "8" Then testyear = "&"
            If testyear = "9" Then testyear = "("
        End If

        ' Inverse of DateConvXlat: 0 (48) plus 17 is A, plus 27 is K. Example: 12/25/2015 gives
        ' B51225.
        If testcent = "20" Then testyear = Chr(Asc(testyear) + 17)
        If testcent = "21" Then testyear = Chr(Asc(testyear) + 27)
        MDCY_YMD = testyear & datein.Substring(9, 1) & datein.Substring(0, 2) & datein.Substring(3, 2)


    End Function

    Public Shared Function YMD_smm(ByVal datein As String) As String
        Dim editdate As String

        editdate = YMD_MDCY(datein)
        If IsDate(editdate) = False Then Return ""
        YMD_smm = CDate(editdate).ToString("MMM")
    End Function

    Public Shared Function YMD_lmm(ByVal datein As String) As String
        Dim editdate As String

        editdate = YMD_MDCY(datein)
        If IsDate(editdate) = False Then Return ""
        YMD_lmm = CDate(editdate).ToString("MMMM")
    End Function

    Public Shared Function YMD_sdt(ByVal datein As String) As String
        Dim din As String


        din = datein.Trim
        ' Example: B51225 gives Dec 25, 2015 with English month names.
        YMD_sdt = YMD_smm(din) & " " & din.Substring(din.Length - 2, 2) & ", " & YMD_CCYY(din)


    End Function

    Public Shared Function YMD_ldt(ByVal datein As String) As String
        Dim din As String


        din = datein.Trim
        YMD_ldt = YMD_lmm(din) & " " & din.Substring(din.Length - 2, 2) & ", " & YMD_CCYY(din)


    End Function

    ''' <summary>
    ''' Input is yyyyMMdd, as built by Date_YMD. Example: 20151225 gives B51225.
    ''' </summary>
    Public Shared Function cymd_ymd(ByVal datein As String) As String
        Dim testcent As String
        Dim testyear As String

        Dim din As String
        din = datein.Trim

        testcent = din.Substring(0, 2)
        testyear = din.Substring(2, 1)


        If testcent = "18" Then
            If testyear = "8" Then testyear = "&"
            If testyear = "9" Then testyear = "("
        End If

        If testcent = "20" Then testyear = Chr(Asc(testyear) + 17)
        If testcent = "21" Then testyear = Chr(Asc(testyear) + 27)

        cymd_ymd = testyear & din.Substring(3, 1) & din.Substring(4, 2) & din.Substring(din.Length - 2, 2)

    End Function

    ''' <summary>
    ''' Example: B51225 gives 20151225. Blank input returns eight spaces, the width of a yyyyMMdd
    ''' value.
    ''' </summary>
    Public Shared Function ymd_cymd(ByVal datein As String) As String
        '* NOTE: Unlike the other Date Conversion Routines, this Routine Converts TO
        '* Century Format and FROM Standard Format. The other Routines assume the OPPOSITE.
        Dim din As String

        din = datein.Trim
        If Len(din) = 0 Then Return "        "

        ymd_cymd = YMD_CCYY(din) & din.Substring(2, 2) & din.Substring(din.Length - 2, 2)


    End Function


    Public Shared Function ConvDate(ByVal S As String) As String
        Return ConvertDate(S)
    End Function


    Public Shared Function ConvDate(ByVal S As Object) As String
        '* S is to be a ObjectType variable from any control
        '* with a Date.

        Try
            ' Late bound: any object with a Text property works. A missing member or Nothing ends
            ' in the Catch and gives an empty string.
            Return ConvertDate(S.Text)
        Catch ex As Exception
            Return ""
        End Try

    End Function

    Public Shared Function ConvDate(ByVal S As DateTime) As String
        Return Date_YMD(S)
    End Function

    ''' <summary>
    ''' Accepts M/D/YY, MM/DD/YY, MM/DD/YYYY or a six-character coded date, and returns the coded
    ''' form or an empty string.
    ''' </summary>
    Private Shared Function ConvertDate(ByVal S As String) As String
        '* S is the Date to be Converted from
        '* Format MM/DD/YY to YYMMDD
        '* Format CC/YY/MM/DD to YYMMDD

        S = S.Trim

        If S.Length < 5 Then Return ""

        ' Pads a one-digit month, then a one-digit day, so the fixed offsets in MDY_YMD and
        ' MDCY_YMD line up. Example: 1/5/15 becomes 01/05/15. This has to run before the length
        ' test, because padding changes the length.
        If S.Substring(1, 1) = "/" Then S = "0" & S
        If S.Substring(4, 1) = "/" Then S = S.Substring(0, 3) & "0" & S.Substring(3)

        Select Case S.Length

            ' Coded dates never contain a slash, so the padding above leaves them untouched.
            Case 6 'IT IS ALREADY DC
                Return S

            Case 8
                Return MDY_YMD(S)

            Case 10
                Return MDCY_YMD(S)

            Case Else
                Return ""

        End Select
    End Function

    ''' <summary>
    ''' True when the coded date decodes to text IsDate accepts under the current culture.
    ''' </summary>
    Public Shared Function DC_DateCheck(ByVal S As String) As Boolean
        Return IsDate(YMD_MDCY(S))
    End Function

    ''' <summary>
    ''' Returns MM/DD/YYYY or an empty string. Text IsDate already accepts is normalized directly;
    ''' otherwise digit-only entries are split by length.
    ''' </summary>
    Public Shared Function DC_ParseDate(ByVal S As String) As String

        Dim M, D, Y As String

        Dim FirstDigit As String
        M = ""
        D = ""
        Y = ""
        S = S.Trim

        If IsDate(S) Then
            Return CDate(S).ToString("MM/dd/yyyy")
        End If

        Select Case S.Length
            ' MDYY. Example: 1515 is 01/05/2015.
            Case 4
                M = S.Substring(0, 1)
                D = S.Substring(1, 1)
                Y = S.Substring(2, 2)

            ' Five characters end in YY. A leading 0 means MMD; 13 means month 1 with day 3x; any
            ' other leading 1 gives no result; 2-9 means MDD. Example: 21515 is 02/15/2015.
            Case 5
                Y = S.Substring(3, 2)
                FirstDigit = S.Substring(0, 1)
                If FirstDigit = "0" Then
                    M = S.Substring(0, 2)
                    D = S.Substring(2, 1)
                ElseIf FirstDigit = "1" Then
                    If S.Substring(1, 1) = "3" Then
                        M = S.Substring(0, 1)
                        D = S.Substring(1, 2)
                    Else
                        M = ""
                        D = ""
                    End If

                Else
                    M = S.Substring(0, 1)
                    D = S.Substring(1, 2)

                End If


            ' Leading 0, 10, 11 or 12 mean MMDDYY; leading 2-9 or 13 mean MDYYYY; leading 14-19 mean
            ' MDYYYY when 18-20 follow, else MMDDYY. Example: 352015 is 03/05/2015, 132015 is
            ' 01/03/2015, 192026 is 01/09/2026.
            Case 6

                FirstDigit = S.Substring(0, 1)


                If FirstDigit = "0" Then
                    M = S.Substring(0, 2)
                    D = S.Substring(2, 2)
                    Y = S.Substring(4, 2)

                Else
                    If FirstDigit >= "2" AndAlso FirstDigit <= "9" Then
                        M = S.Substring(0, 1)
                        D = S.Substring(1, 1)
                        Y = S.Substring(2, 4)
                    Else
                        If FirstDigit = "1" Then
                            If S.Substring(1, 1) = "0" Then
                                M = S.Substring(0, 2)
                                D = S.Substring(2, 2)
                                Y = S.Substring(4, 2)


                            Else
                                If S.Substring(1, 1) = "1" Or S.Substring(1, 1) = "2" Then
                                    M = S.Substring(0, 2)
                                    D = S.Substring(2, 2)
                                    Y = S.Substring(4, 2)

                                Else
                                    If S.Substring(1, 1) = "3" Then
                                        M = S.Substring(0, 1)
                                        D = S.Substring(1, 1)
                                        Y = S.Substring(2, 4)
                                    Else
                                        If S.Substring(2, 2) < "18" Or S.Substring(2, 2) > "20" Then
                                            M = S.Substring(0, 2)
                                            D = S.Substring(2, 2)
                                            Y = S.Substring(4, 2)
                                        Else
                                            M = S.Substring(0, 1)
                                            D = S.Substring(1, 1)
                                            Y = S.Substring(2, 4)
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            M = ""
                            D = ""
                        End If
                    End If
                End If


            ' Seven characters end in YYYY; the month and day split follows the five-character
            ' rules.
            Case 7
                Y = S.Substring(3, 4)
                Select Case S.Substring(0, 1)
                    Case "0"
                        M = S.Substring(0, 2)
                        D = S.Substring(2, 1)
                    Case "1"
                        If S.Substring(1, 1) = "3" Then
                            M = S.Substring(0, 1)
                            D = S.Substring(1, 2)
                        Else
                            M = ""
                            D = ""
                        End If
                    Case Else
                        M = S.Substring(0, 1)
                        D = S.Substring(1, 2)
                End Select


            Case 8
                M = S.Substring(0, 2)
                D = S.Substring(2, 2)
                Y = S.Substring(4, 4)


            Case Else
                M = ""
                D = ""
                Y = ""

        End Select
        ' Two-digit years below 30 become 20xx and the rest 19xx. Example: 29 is 2029, 85 is 1985.
        If Y.Length = 2 Then
            If Val(Y) < 30 Then
                Y = "20" & Y
            Else
                Y = "19" & Y
            End If
        End If

        If IsDate(M & "/" & D & "/" & Y) Then
            Return CDate(M & "/" & D & "/" & Y).ToString("MM/dd/yyyy")
        End If

        Return ""
    End Function

    ''' <summary>
    ''' otfHH_MM_SS_AM, the ParseTime default, has no branch of its own and gives the same hh:mmt
    ''' output as otfHH_MMA.
    ''' </summary>
    Public Enum OutputTimeFormat
        otfHH_MM_SS_AM = 1
        otfHH_MMA = 2
        otfHH_MM = 3
        otfHH_MM_AM = 4
    End Enum

    Public Shared Function ParseTime(ByVal S As String, Optional ByVal OutputFormat As OutputTimeFormat = OutputTimeFormat.otfHH_MM_SS_AM) As String

        Dim Pos As Integer
        Dim SS_AM As String
        Dim SS_24 As String
        Dim Hour As String
        Dim Min As String

        S = Trim(S)
        ' Anything IsDate accepts is first reduced to four HHmm digits, so it takes the
        ' four-character branch below.
        If IsDate(S) Then
            S = CDate(S).ToString("HHmm")
        End If

        If Len(S) = 4 Then
            Pos = InStr(S, ":")

            Select Case Pos

                Case 2
                    Hour = "0" & Left(S, 1)
                    Min = Right(S, 2)

                Case 3
                    Hour = Left(S, 2)
                    Min = "0" & Right(S, 1)

                Case 0
                    Hour = Left(S, 2)
                    Min = Right(S, 2)

                Case Else
                    Return ""

            End Select

            SS_AM = "am"
            If Val(Hour) > 11 Then SS_AM = "pm"

            SS_24 = Hour & ":" & Min & " " & UCase(SS_AM)
            If IsDate(SS_24) = False Then Return ""
            Dim SS_Date As DateTime = CDate(SS_24)

            Select Case OutputFormat


                Case OutputTimeFormat.otfHH_MMA
                    SS_24 = SS_Date.ToString("hh:mmt")

                Case OutputTimeFormat.otfHH_MM
                    SS_24 = SS_Date.ToString("HH:mm")

                Case OutputTimeFormat.otfHH_MM_AM ' Display as xx:xx AM or xx:xx PM
                    SS_24 = SS_Date.ToString("hh:mm tt")

                Case Else
                    'Default to HH:MMA
                    SS_24 = SS_Date.ToString("hh:mmt")

            End Select

            Return SS_24

        End If

        ' Find first Alpha character
        Dim Meridiem As String = ""

        ' A meridiem letter cuts the string there, so 930p leaves 930. A letter in first position
        ' leaves the string whole.
        Pos = InStr(1, S, "a", CompareMethod.Text)
        If (Pos = Nothing) Then
            Pos = InStr(1, S, "p", CompareMethod.Text)
            If (Pos <> Nothing) Then
                Meridiem = "pm"
            End If
        Else
            Meridiem = "am"
        End If

        If Pos > 1 Then S = Left(S, Pos - 1)

        Select Case Len(S)
            Case 1
                Min = "00"
                Hour = S
            Case 2
                Min = "00"
                Hour = S
            Case 3
                ' With three digits, if the first two exceed 24 or the last two are at most 59,
                ' the text is read as H:MM, otherwise as HH:M. Example: 930 is 9:30, 115 is 1:15,
                ' 160 is 16:0.
                If Val(Left(S, 2)) > 24 Then
                    Min = Right(S, 2)
                    Hour = Left(S, 1)
                Else
                    If Val(Right(S, 2)) > 59 Then
                        Min = Right(S, 1)
                        Hour = Left(S, 2)
                    Else
                        Min = Right(S, 2)
                        Hour = Left(S, 1)
                    End If
                End If
            Case 4
                Min = Right(S, 2)
                Hour = Left(S, 2)
            Case Else
                Return ""
        End Select
        'if Meridiem was not set above, force it to "am" (for 11:pp), or "pm" (for 12:pp)
        If Meridiem = "" And CInt(Hour) < 13 Then
            Meridiem = "pm"

            Dim PMHour As Integer = CInt(Hour)
            If PMHour > 6 And PMHour < 12 Then
                Meridiem = "am"

            End If
        End If

        SS_24 = Hour & ":" & Min & " " & Meridiem

        If IsDate(SS_24) = False Then Return ""

        Dim T_24 As DateTime = CDate(SS_24)

        'Temp variable for output time string
        Dim TimeString As String

        Select Case OutputFormat


            Case OutputTimeFormat.otfHH_MMA
                ' The t specifier gives only the first letter of the designator, as in 09:30P.
                TimeString = T_24.ToString("hh:mmt")

            Case OutputTimeFormat.otfHH_MM
                TimeString = T_24.ToString("HH:mm")

            Case OutputTimeFormat.otfHH_MM_AM ' Display as xx:xx AM or xx:xx PM
                TimeString = T_24.ToString("hh:mm tt")

            Case Else
                'Default to HH:MMA
                TimeString = T_24.ToString("hh:mmt")

        End Select

        Return TimeString

    End Function

    ''' <summary>
    ''' Returns 24-hour HHmm text; lengths with no case below return an empty string.
    ''' </summary>
    Public Shared Function ConvTime(ByVal S As String) As String

        Dim Res As String = ""
        ' Upper-casing lets a lowercase a or p count.
        S = S.Trim.ToUpper

        Dim Len1 As Integer

        Len1 = S.Length

        If InStr(S, ":") <> 0 Then

            Select Case Len1

                Case 4
                    Res = "0" & S.Substring(0, 1) & S.Substring(2, 2)

                Case 5
                    If InStr(S, "A") <> 0 Then
                        Res = "0" & S.Substring(0, 1) & S.Substring(2, 2)
                    ElseIf InStr(S, "P") <> 0 Then
                        Res = (Val(S.Substring(0, 1)) + 12).ToString & S.Substring(2, 2)
                    Else
                        Res = S.Replace(":", "")
                    End If

                Case 6, 7, 8, 10, 11

                    ' Pads a one-digit hour, as in h:mm tt or h:mm:ss tt, so the hour is always the
                    ' first two characters.
                    If S.Substring(1, 1) = ":" Then S = "0" & S

                    Res = S.Substring(0, 2) & S.Substring(3, 2)
                    ' 12 with P or without a marker stays 12 and 12 with A becomes 00; any other hour
                    ' with P gains 12. Example: 12:15 AM gives 0015, 09:30 PM gives 2130.
                    If S.Substring(0, 2) = "12" Then
                        If InStr(S, "P") <> 0 Then
                            Res = "12" & S.Substring(3, 2)
                        ElseIf InStr(S, "A") <> 0 Then
                            Res = "00" & S.Substring(3, 2)
                        End If
                    Else
                        If InStr(S, "P") <> 0 Then
                            Res = (Val(S.Substring(0, 2)) + 12).ToString & S.Substring(3, 2)
                        Else
                            Res = S.Substring(0, 2) & S.Substring(3, 2)
                        End If
                    End If

            End Select

        Else

            Select Case Len1

                ' Without a colon, 9 gives 0900, 10 gives 1000, 930 gives 0930 and 930P gives
                ' 2130.
                Case 1
                    Res = "0" & S & "00"

                Case 2
                    Res = S & "00"

                Case 3
                    Res = "0" & S

                Case 4
                    Res = S

                    If InStr(S, "A") <> 0 Then
                        Res = "0" & S.Substring(0, 3)
                    Else
                        If InStr(S, "P") <> 0 Then Res = (Val(S.Substring(0, 1)) + 12).ToString & S.Substring(1, 2)

                    End If

                Case 5, 6, 7
                    ' A one-digit hour, as in 930PM, is padded so the hour is the first two
                    ' characters; 12 with P stays 12 and 12 with A becomes 00, as with a colon.
                    If Not IsNumeric(S.Substring(3, 1)) Then S = "0" & S
                    Res = Left(S, 4)
                    If S.Substring(0, 2) = "12" Then
                        If InStr(S, "A") <> 0 Then Res = "00" & S.Substring(2, 2)
                    ElseIf InStr(S, "P") <> 0 Then
                        Res = (Val(S.Substring(0, 2)) + 12).ToString & S.Substring(2, 2)

                    End If

            End Select

        End If

        Return Res.Replace(" ", "0")

    End Function

    ''' <summary>
    ''' Accepts anything ConvDate takes. Returns 1 for Sunday through 7 for Saturday, or 0 when the
    ''' date cannot be read.
    ''' </summary>
    Public Shared Function DCWeekDay(ByVal S As String) As Integer

        Dim J As String

        J = YMD_MDCY(ConvDate(S))
        If IsDate(J) Then
            Return Weekday(CDate(J), FirstDayOfWeek.Sunday)
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Full weekday name in the current culture, or an empty string.
    ''' </summary>
    Public Shared Function DCWeekDayText(ByVal S As String) As String

        Dim J As String

        J = YMD_MDCY(ConvDate(S))
        If IsDate(J) Then
            Return CDate(J).ToString("dddd")
        End If

        Return ""
    End Function
#End Region

End Class
