Module modStdPrint
    'Printing module that centers 1 title
    Public PrtHeader As clsPrintHeading 'Print Heading object

    Public PrtBottom As Integer                 'Maximum PrtY value
    Public PrtFont As Font                      'Main printer font (always monospaced)
    Public PrtLH As Single                      'Line height for PrtFont
    Public PrtY As Single                       'Current line
    Public HardMargins As Printing.Margins
    Public HardRect As Rectangle
    Public PageRect As Rectangle

    Private mReportDate As Date

    Private Const PHYSICALOFFSETX As Int32 = 112
    Private Const PHYSICALOFFSETY As Int32 = 113
    Private Const HORZRES As Int32 = 8
    Private Const VERTRES As Int32 = 10
    Private Const HORZSIZE As Int32 = 4
    Private Const VERTSIZE As Int32 = 6

    Public LM As Integer = 10               'Left Margin
    Public TM As Integer = 52               'Top   Margin

    Public PrtFontSize As Single = 10 'Font size for PrtFont
    Private ReportBarHeight As Integer = 15
    Private Page As Integer = 1

    Public Declare Function GetDeviceCaps Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' Tries sizes from MaximumFontSize downward in steps of 1/100 of the range. Keeps the first
    ''' size at which LineWidth characters fit in PrintWidth, sets PrtFont and PrtFontSize, and
    ''' returns that size.
    ''' </summary>
    Public Function SetPrinterFontSize(ByVal g As Graphics,
              ByVal LineWidth As Integer,
              ByVal PrintWidth As Integer,
              Optional ByVal FontName As String = "Courier New",
              Optional ByVal MaximumFontSize As Single = 12,
              Optional ByVal MinimumFontSize As Single = 6) As Single
        Dim ff As Single
        Dim maxff, minff As Single
        Dim size As SizeF

        ' A range of 12 to 6 gives steps of 0.06, so up to 101 sizes are tried.
        ff = (MaximumFontSize - MinimumFontSize) / 100
        maxff = MaximumFontSize
        minff = MinimumFontSize

        For fSize As Single = maxff To minff Step -ff
            ' The font of the size tried before is disposed.
            If fSize < maxff Then PrtFont.Dispose()
            PrtFont = New Font(FontName, fSize)
            ' A row of X's measures a full line, which holds for a monospaced font.
            size = g.MeasureString(New String("X", LineWidth), PrtFont)
            If size.Width < PrintWidth Then Exit For
        Next
        ' If no size fits, the last size tried is kept. Accumulated float steps can land just
        ' below the minimum, so the size is clamped.
        If PrtFont.Size < MinimumFontSize Then PrtFont = New Font(FontName, MinimumFontSize)

        PrtFontSize = PrtFont.Size

        Return PrtFont.Size
    End Function


    ''' <summary>
    ''' Draws the frame, bars, centred title and subtitle, the page, date and practice lines and the
    ''' column captions. It leaves PrtY below them and advances PrtHeader.Page. With offset it draws
    ''' a separator band at the current PrtY instead of a page frame and leaves out page, date and
    ''' practice.
    ''' </summary>
    Public Sub Print_Heading(ByVal g As Graphics, ByVal PrtHeader As clsPrintHeading, Optional ByVal Landscape As Boolean = False, Optional ByVal offset As Boolean = False)
        'Subroutine for printing a standard 1 line centered heading.
        Static HideReportBar As Boolean
        Static RetrievedHideValue As Boolean

        Dim t As Font = New Font("Arial Black", 11, FontStyle.Bold Or FontStyle.Italic)

        Dim fntSize As Single
        Dim reportTitleSize As SizeF
        Dim sr As IO.StreamReader
        Dim s As String

        'First time this procedure was called 
        If Not RetrievedHideValue Then
            ' The config line is read only once per run. A missing file, a line shorter than 67
            ' characters or any other failure leaves the bars shown.
            RetrievedHideValue = True
            Try
                sr = New IO.StreamReader(EVDATO.General.DataPath + "cnfg" + EVDATO.General.Practice + ".txt")
                s = sr.ReadLine
                sr.Close()
                HideReportBar = (s.Substring(66, 1) = "Y")
            Catch ex As Exception
                HideReportBar = False
            End Try
        End If

        ' ReportBarHeight is module-level, so once it is zeroed it stays 0 for every later page.
        If HideReportBar Then ReportBarHeight = 0
        ' The bottom bar is drawn from PrtBottom, so body text has to stop above it.
        PrtBottom = PageRect.Height - ReportBarHeight - 1

        If PrtHeader.Page < 1 Then PrtHeader.Page = 1 'Fix up bad values
        If mReportDate = Nothing Then mReportDate = Now()

        'Draw a frame around the report.
        If Not offset Then
            g.DrawRectangle(Pens.Black, 0 + LM, 0 + TM, PageRect.Width - 2 * LM, PageRect.Height - TM - 1)

            'Draw 2 bar across the report
            If Not HideReportBar Then
                g.FillRectangle(Brushes.Black, 0 + LM, 0 + TM, PageRect.Width - 2 * LM, ReportBarHeight)
                g.FillRectangle(Brushes.Black, 0 + LM, PrtBottom, PageRect.Width - 2 * LM, ReportBarHeight)
            End If

            'Start printing at top + 1
            PrtY = ReportBarHeight + TM + 1
        Else
            PrtY += 5
            g.FillRectangle(Brushes.Black, 0 + LM, PrtY, PageRect.Width - 2 * LM, 5)
            PrtY += 6
        End If


        ' Rebuilds the body font as Courier New at PrtFontSize, replacing any face chosen in
        ' SetPrinterFontSize.
        PrtFont = New Font("Courier New", PrtFontSize, FontStyle.Regular)

        Dim pageSize, OffsetToRightPage As Single
        pageSize = 0
        OffsetToRightPage = 0
        ' Reserves room for the Date text on the left and the Page text on the right so the title
        ' is centred between them; offset mode reserves none.
        If Not offset Then
            s = "Page: " & PrtHeader.Page
            Dim tsize As SizeF = g.MeasureString(s, PrtFont)
            OffsetToRightPage = LM + VERTRES + CInt(tsize.Width)
            s = "Date    : " & PrtHeader.RptDate.ToString("MM/dd/yyyy")
            tsize = g.MeasureString(s, PrtFont)
            pageSize = LM + 5 + CInt(tsize.Width)
        End If

        'set font size Based on pageSize, OffsetToRightPage
        'We want it bigger for landscape but smaller for portrait
        fntSize = If(Landscape, PrtFontSize * 1.4, PrtFontSize * 1.2)
        ' PrtFontSize 10 gives 14 in landscape and 12 in portrait, and the result is never below
        ' 11.
        If fntSize < 11 Then fntSize = 11 'Minimum font size

        Dim totHeight As Single     'Height of all heading lines

        'Draw a 2 line centered heading.
        Dim lineHeight As Single    'For repeated measurement
        Do
            t = New Font("Arial Black", fntSize, FontStyle.Bold Or FontStyle.Italic)
            reportTitleSize = g.MeasureString(PrtHeader.Title, t)

            ' Shrinks the title font by 10% each pass until the title fits the free width less
            ' four spaces.
            If reportTitleSize.Width <= PageRect.Width - pageSize - OffsetToRightPage - g.MeasureString("    ", t).Width Then Exit Do
            fntSize *= 0.9
        Loop

        ' Centred in the free band: pageSize + (free width - title width) / 2.
        g.DrawString(PrtHeader.Title, t, Brushes.Black,
                      New PointF(pageSize + CInt((PageRect.Width - pageSize - OffsetToRightPage - CInt(reportTitleSize.Width)) / 2), PrtY))

        lineHeight = reportTitleSize.Height
        totHeight = PrtY + lineHeight

        ' Without offset the subtitle line is always laid out, even when empty, so the heading
        ' height stays the same. Measuring " " keeps that height non-zero.
        If PrtHeader.SubTitle.Length <> 0 Or Not offset Then
            ' Portrait takes 83% of the fitted title size rounded to whole points, so 12 gives 10.
            fntSize = CInt(If(Landscape, PrtFontSize * 1.2, fntSize * 0.83))
            t = New Font(t.FontFamily.Name, fntSize, t.Style)

            reportTitleSize = g.MeasureString(If(PrtHeader.SubTitle = "", " ", PrtHeader.SubTitle), t)

            g.DrawString(PrtHeader.SubTitle, t, Brushes.Black,
                          New PointF(pageSize + CInt((PageRect.Width - pageSize - OffsetToRightPage - CInt(reportTitleSize.Width)) / 2), totHeight))


            totHeight += CInt(reportTitleSize.Height)
        End If

        PrtFontSize = PrtFont.Size  'The font size has already been determined

        'Print the Page number and when.
        If Not offset Then
            s = "Page: " & PrtHeader.Page
            Dim size As SizeF = g.MeasureString(s, PrtFont)
            'Center the first line in the centered heading
            PrtY = CInt(PrtY + (lineHeight - CInt(size.Height)) / 2)
            ' Keeps the title clear of the reserved right area: LM plus 10 (the VERTRES value)
            ' plus the width of the Page text.
            g.DrawString(s, PrtFont, Brushes.Black, New PointF(PageRect.Width - CInt(size.Width) - 2 * LM, PrtY))

            g.DrawString("Date    : " & PrtHeader.RptDate.ToString("MM/dd/yyyy"), PrtFont, Brushes.Black, New PointF(LM + 5, PrtY))
            PrtY += CInt(size.Height)  'This is where we'd put a second title line
            ' The Practice line sits beside the subtitle and is not added to totHeight.
            g.DrawString("Practice: " & PrtHeader.PracNo, PrtFont, Brushes.Black, New PointF(LM + 5, PrtY))
        End If

        'Draw a line below the title.
        g.DrawLine(Pens.Black, LM, totHeight, PageRect.Width - LM, totHeight)
        ' PrtY restarts below the rule, whatever the page, date and practice lines used.
        PrtY = totHeight + 1  'Prevent repeated heading page bug

        'Print column headings on the 3 line.
        Dim t2 As Integer = 0   'Nbr of header lines printed
        Dim t1 As Single        'Top of col headings
        Dim t3 As Single        'For vertical line of col headings

        If PrtHeader.SuppressCaptions Then GoTo NoCaptions
        ' Caption lines advance by PrtLH, which this sub does not set, so it must be set before
        ' calling.
        If PrtHeader.Columns1.Length Then
            g.DrawString(PrtHeader.Columns1, PrtFont, Brushes.Black, New PointF(LM + 5, PrtY))
            t2 += 1
            PrtY += PrtLH
        End If

        If PrtHeader.Columns2.Length Then
            g.DrawString(PrtHeader.Columns2, PrtFont, Brushes.Black, New PointF(LM + 5, PrtY))
            t2 += 1
            PrtY += PrtLH
            ' Columns3 is printed only when Columns2 is present.
            If PrtHeader.Columns3.Length Then
                g.DrawString(PrtHeader.Columns3, PrtFont, Brushes.Black, New PointF(LM + 5, PrtY))
                t2 += 1
                PrtY += PrtLH
            End If
        End If

NoCaptions:

        'Draw a line under the columns headings.
        t1 = totHeight
        t3 = t1 + t2 * PrtLH
        ' The rule is drawn only if a caption line printed. PrtY then starts a quarter line below
        ' it.
        If t2 > 0 Then g.DrawLine(Pens.Black, LM, t3, PageRect.Width - LM, t3)
        PrtY = t3 + PrtLH / 4
        ' Each call advances the number for the next heading.
        PrtHeader.Page += 1
    End Sub


    ''' <summary>
    ''' Returns the printable area in hundredths of an inch, placed at the printer's physical offset
    ''' from the paper edge.
    ''' </summary>
    Public Function GetHardRectangle(ByVal hDC As IntPtr) As Rectangle
        Dim myMargins As New Printing.Margins(0, 0, 0, 0)
        Dim xPhysOffset, yPhysOffset As Single
        Dim xPhysRes, yPhysRes As Single
        Dim xPhysSize, yPhysSize As Single
        Dim xResPerInch, yResPerInch As Single

        ' Read the necessary GDI capabilities.
        xPhysOffset = GetDeviceCaps(hDC, PHYSICALOFFSETX)
        yPhysOffset = GetDeviceCaps(hDC, PHYSICALOFFSETY)
        ' HORZRES and VERTRES are in device pixels; HORZSIZE and VERTSIZE are in millimetres.
        xPhysRes = GetDeviceCaps(hDC, HORZRES)
        yPhysRes = GetDeviceCaps(hDC, VERTRES)
        xPhysSize = GetDeviceCaps(hDC, HORZSIZE) / 25.4F ' (convert mm to inches)
        yPhysSize = GetDeviceCaps(hDC, VERTSIZE) / 25.4F ' (convert mm to inches)

        ' Convert printer device constants to dots per inch.
        xResPerInch = xPhysRes / xPhysSize
        yResPerInch = yPhysRes / yPhysSize

        ' Calculate the left and top margin in 1/100 inch.
        myMargins.Left = xPhysOffset / xResPerInch * 100
        ' A 100-pixel offset at 600 dpi gives 16.67, which is stored in the integer Margins as 17.
        myMargins.Top = yPhysOffset / yResPerInch * 100

        ' Calculate the right and bottom margins (in 1/100 inch) relative to the top left corner of the page.
        myMargins.Bottom = myMargins.Top + yPhysSize * 100
        ' Right and Bottom hold edge coordinates, not margins, which is what ConvertMarginToRect
        ' needs.
        myMargins.Right = myMargins.Left + xPhysSize * 100

        ' Return the calculated hard rectangle.
        Return ConvertMarginToRect(myMargins)

    End Function
    ''' <summary>
    ''' Width = Right - Left and height = Bottom - Top.
    ''' </summary>
    Public Function ConvertMarginToRect(ByVal x As Printing.Margins) As Rectangle
        Return New Rectangle(x.Left, x.Top, x.Right - x.Left, x.Bottom - x.Top)
    End Function

    Public Function PrintWordWrappedText(ByVal g As Graphics,
                                    ByVal s As String,
                                    ByVal StartX As Integer,
                                    ByVal WidthInInches As Single,
                                    ByVal wwFont As Font,
                                    Optional ByVal Printing As Boolean = True,
                                    Optional ByVal SkipLines As Integer = 0,   'Used when wordwrapped field contains a line underneeth it
                                    Optional ByVal MaxLines As Integer = Int16.MaxValue) As Integer

        Dim Ln As String = ""
        Dim i As Integer
        Dim k As Integer
        Dim StartPos As Integer
        Dim Pcnt As Integer
        Dim LogNbr As Integer        'Keep track of which line number should be output

        ' Each CR becomes a space and each LF gets a space after it. A CRLF break therefore splits
        ' out as a lone vbLf token that ends the line, while an LF straight after a word stays
        ' part of that word.
        Dim t As String = s.Replace(vbCr, " ").Replace(vbLf, vbLf + " ")
        Dim WordArray() As String = t.Split(New Char() {" "c})
        ' Printer Graphics measures in hundredths of an inch by default, so 3.5 inches gives a
        ' MaxWidth of 350.
        Dim MaxWidth As Integer = WidthInInches * 100

        For i = 0 To UBound(WordArray)
            ' A vbLf token ends the line even when Ln is empty, which gives a blank line.
            If WordArray(i) = vbLf Then
                If Printing Then
                    LogNbr += 1
                    ' Lines up to SkipLines and past MaxLines are counted but not drawn, and they
                    ' do not move PrtY.
                    If LogNbr > SkipLines And LogNbr <= MaxLines Then
                        g.DrawString(Ln, wwFont, Brushes.Black, New PointF(StartX, PrtY))
                        PrtY += wwFont.Height   'Printer line height
                    End If
                End If
                Pcnt += 1
                Ln = ""
            Else
                'Fix bug if next item too big
                If g.MeasureString(WordArray(i), wwFont).Width > MaxWidth Then
                    'Take a part of the string that does fit
                    For k = WordArray(i).Length To 1 Step -1
                        ' Stops at the longest prefix that fits after the text already in Ln.
                        If g.MeasureString(Ln, wwFont).Width +
                          g.MeasureString(WordArray(i).Substring(0, k), wwFont).Width <=
                        MaxWidth Then Exit For

                    Next
                    If Printing Then
                        LogNbr += 1
                        If LogNbr > SkipLines And LogNbr <= MaxLines Then
                            g.DrawString(Ln + WordArray(i).Substring(0, k), wwFont, Brushes.Black, New PointF(StartX, PrtY))
                            PrtY += wwFont.Height   'Printer line height
                        End If
                    End If
                    Pcnt += 1
                    Ln = ""

                    WordArray(i) = WordArray(i).Substring(k)
                    ' The rest of the cut word goes back into the array and is processed again, so
                    ' a word wider than the line is spread over as many lines as it needs.
                    i -= 1 'Get all of the text
                Else
                    If g.MeasureString(Ln, wwFont).Width + g.MeasureString(WordArray(i), wwFont).Width > MaxWidth Then
                        If Printing Then
                            LogNbr += 1
                            If LogNbr > SkipLines And LogNbr <= MaxLines Then
                                g.DrawString(Ln, wwFont, Brushes.Black, New PointF(StartX, PrtY))
                                PrtY += wwFont.Height   'Printer line height
                            End If
                        End If
                        Pcnt += 1
                        Ln = ""
                    End If
                    ' The trailing space stays in Ln and is measured together with the next word.
                    Ln += WordArray(i) + " "
                End If
            End If
        Next i
        ' Flushes the last partial line; a line of only spaces is not counted.
        If Trim(Ln) <> "" Then
            If Printing Then
                LogNbr += 1
                If LogNbr > SkipLines And LogNbr <= MaxLines Then
                    g.DrawString(Ln, wwFont, Brushes.Black, New PointF(StartX, PrtY))
                    PrtY += wwFont.Height   'Printer line height
                End If
            End If
            Pcnt += 1
        End If

        ' Pcnt counts every wrapped line whether or not it was drawn, so a call with Printing
        ' False returns the line count without drawing.
        PrintWordWrappedText = Pcnt
    End Function
    ''' <summary>
    ''' Returns the last Length characters; Substring throws if Length is negative or longer than
    ''' the string.
    ''' </summary>
    Public Function JRight(ByVal strWork As String, ByVal Length As Integer) As String
        Return strWork.Substring(strWork.Length - Length, Length)
    End Function
End Module
