Imports System.Drawing
Imports System.Drawing.Printing

Public Class Print

    Private Declare Function GetDeviceCaps Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal nIndex As Integer) As Integer
    Private Const PHYSICALOFFSETX As Integer = 112
    Private Const PHYSICALOFFSETY As Integer = 113
    Private Const HORZRES As Integer = 8
    Private Const VERTRES As Integer = 10
    Private Const HORZSIZE As Integer = 4
    Private Const VERTSIZE As Integer = 6
    Public Shared LM As Integer = 10
    Public Shared TM As Integer = 52
    Public Shared PrtBottom As Integer
    Public Shared PrtFont As Drawing.Font
    Public Shared PrtFontSize As Single = 10
    Private Shared ReportBarHeight As Integer = 15
    Public Shared PrtLH As Single
    Public Shared PrtY As Single
    Public Shared HardRect As Rectangle
    Public Shared PageRect As Rectangle
    Private Shared mReportDate As Date
    Private Shared WorkingCopy As Boolean '/*25282*/
    Private Shared StationFileRead As Boolean '/*25073*/

    ''' <summary>
    ''' PrintWidth must be in the units g.MeasureString returns. A string of LineWidth "X"
    ''' characters stands for any line only because the font is monospaced.
    ''' </summary>
    Public Shared Function SetPrinterFontSize(ByVal g As Graphics, _
                                             ByVal LineWidth As Integer, _
                                             ByVal PrintWidth As Integer, _
                                             Optional ByVal FontName As String = "Courier New", _
                                             Optional ByVal MaximumFontSize As Single = 12, _
                                             Optional ByVal MinimumFontSize As Single = 6) As Single
        'This function tried font sizes from MaximumFontSize to Minimumfontsize
        'until the font that it tries first allows LineWidth characters to print in
        'PrintWidth inches.  It returns the result in the PrtFont shared variable 
        'and passes back the font size as the return value.

        Dim i As Single
        Dim increment As Single
        Dim s As SizeF

        ' 101 sizes are tried from the largest down; 12 to 6 steps by 0.06 (12, 11.94, ...). If
        ' none fits, the smallest size tried is kept even though the line is wider than
        ' PrintWidth.
        increment = (MaximumFontSize - MinimumFontSize) / 100
        For i = MaximumFontSize To MinimumFontSize Step increment * -1
            ' The font of the size tried before is disposed.
            If i < MaximumFontSize Then PrtFont.Dispose()
            PrtFont = New Drawing.Font(FontName, i)
            s = g.MeasureString(New String("X", LineWidth), PrtFont)
            If s.Width < PrintWidth Then Exit For
        Next
        If PrtFont.Size < MinimumFontSize Then
            PrtFont = New Drawing.Font(FontName, MinimumFontSize)
        End If
        PrtFontSize = PrtFont.Size
        SetPrinterFontSize = PrtFont.Size

    End Function

    ''' <summary>
    ''' PageRect and PrtLH must be set before the call. PrtLH is 0 unless assigned, and the Practice
    ''' line and caption lines are spaced by it. On return PrtY is the first body line and Page has
    ''' been advanced, so one heading object can be passed for every page.
    ''' </summary>
    Public Shared Sub Print_Heading(ByVal g As Drawing.Graphics, _
                              ByVal PrtHeader As PrinterHeading, _
                              Optional ByVal Landscape As Boolean = False, _
                              Optional ByVal offset As Boolean = False)
        'Writes a standard printer heading for a column-delimmited report.

        Dim LineIndex As Single
        Dim LineOneEnd As Single
        Dim NumberOfLines As Integer
        Dim BottomOfHeadingBox As Single
        Dim TitleFont As New Drawing.Font("Arial Black", 11, FontStyle.Bold Or FontStyle.Italic)
        Dim TitleHeight As Single
        Dim TitleSize As Single

        ' The station file is read only once per process, using the PracNo of the first heading.
        ' The flag is set before the read so a missing, empty or short file is not retried.
        ' WorkingCopy is true when the 67th character of the first line is "Y"; a first line under
        ' 67 characters gives False.
        If Not StationFileRead Then '/*25073*/
            StationFileRead = True
            Try
                Dim SR As New IO.StreamReader(DataPath & "cnfg" & PrtHeader.PracNo & ".txt") '/*25282*/
                Dim Source As String = SR.ReadLine
                SR.Close()
                WorkingCopy = Source.Substring(66, 1) = "Y"
            Catch ex As Exception
                WorkingCopy = False
            End Try
        End If
        ' ReportBarHeight is shared, so once it is zeroed the black bars stay off and PrtBottom
        ' moves down for every later heading.
        If WorkingCopy Then ReportBarHeight = 0 '/*25282*/

        ' PrtBottom sits just above the bottom bar; Room_to_Print tests against it.
        PrtBottom = PageRect.Height - ReportBarHeight - 1

        If PrtHeader.Page < 1 Then PrtHeader.Page = 1
        If mReportDate = Nothing Then mReportDate = Now
        If Not offset Then
            'If we are not adding an offset, then this is the first part of the
            'report and I know that my starting point is TM (top margin).

            g.DrawRectangle(Pens.Black, 0 + LM, 0 + TM, PageRect.Width - 2 * LM, PageRect.Height - TM - 1)
            If Not WorkingCopy Then '/*25282*/
                g.FillRectangle(Brushes.Black, _
                                0 + LM, _
                                0 + TM, _
                                PageRect.Width - 2 * LM, _
                                ReportBarHeight)
                g.FillRectangle(Brushes.Black, _
                                0 + LM, _
                                PrtBottom, _
                                PageRect.Width - 2 * LM, _
                                ReportBarHeight)
            End If
            PrtY = ReportBarHeight + TM + 1
        Else
            'If we are adding an offset, then just print a blackened bar.
            PrtY += 5
            g.FillRectangle(Brushes.Black, _
                            0 + LM, _
                            PrtY, _
                            PageRect.Width - 2 * LM, _
                            5)
            PrtY += 6
        End If
        ' PrtFont is rebuilt as Courier New at PrtFontSize, so another FontName chosen in
        ' SetPrinterFontSize does not carry into the heading or into later text printed with
        ' PrtFont.
        PrtFont = New Drawing.Font("Courier New", PrtFontSize, FontStyle.Regular)

        Dim wwS As SizeF
        Dim HeadingText As String
        Dim left As Single = 0
        Dim right As Single = 0
        ' left and right reserve room for the date and page texts so the title is centred between
        ' them. With offset both stay 0 and the title is centred on the full width.
        If Not offset Then
            HeadingText = "Page: " & PrtHeader.Page
            wwS = g.MeasureString(HeadingText, PrtFont)
            right = LM + VERTRES + wwS.Width
            HeadingText = "Date    : " & PrtHeader.RptDate.ToString("MM/dd/yyyy")
            wwS = g.MeasureString(HeadingText, PrtFont)
            left = LM + 5 + wwS.Width
        End If

        ' A 10 point body starts the title at 12 points, or 14 in landscape; an 8 point body gives
        ' 9.6, raised to 11.
        TitleSize = If(Landscape, PrtFontSize * 1.4, PrtFontSize * 1.2)
        If TitleSize < 11 Then TitleSize = 11

        'Decrease the size of the title font until it fits in the available space.
        Do
            TitleFont = New Drawing.Font("Arial Black", TitleSize, FontStyle.Bold Or FontStyle.Italic)
            wwS = g.MeasureString(PrtHeader.Title, TitleFont)
            If wwS.Width <= PageRect.Width - left - right - (g.MeasureString("    X", TitleFont).Width - g.MeasureString("X", PrtFont).Width) Then Exit Do
            TitleSize *= 0.9
        Loop

        With PrtHeader
            g.DrawString(.Title, _
                        TitleFont, _
                        Brushes.Black, _
                        New PointF(left + CInt((PageRect.Width - left - right - CInt(wwS.Width)) / 2), PrtY))
            TitleHeight = TitleFont.GetHeight(g)
            BottomOfHeadingBox = PrtY + TitleHeight
            ' On a first heading the subtitle line is always reserved, even when empty; on a
            ' continued heading an empty subtitle takes no space.
            If Not (.SubTitle.Length = 0 And offset) Then
                'If a SubTitle is specified, then check to see if it is small enough to
                'fit within the width of the report.  If not, make the font size smaller.
                'I'm giving my self a 10% space around the stuff, so I am shrinking it
                'to 90% of the width.
                TitleSize = CInt(If(Landscape, PrtFontSize * 1.2, TitleSize * 0.83))
                TitleFont = New Drawing.Font(TitleFont.FontFamily.Name, TitleSize, TitleFont.Style)
                wwS = g.MeasureString(If(.SubTitle = "", "X", .SubTitle), TitleFont)
                g.DrawString(.SubTitle, _
                                TitleFont, _
                                Brushes.Black, _
                                New PointF(left + CInt((PageRect.Width - left - right - CInt(wwS.Width)) / 2), _
                                           BottomOfHeadingBox))
                BottomOfHeadingBox += TitleFont.GetHeight(g)
            End If 'print subtitle
            PrtFontSize = PrtFont.Size
            If Not offset Then
                'If we are not adding an offset, then draw in the page and date
                'numbers.
                HeadingText = "Page: " & PrtHeader.Page
                ' Centres the page and date line vertically on the title line; PrtY is later reset
                ' from BottomOfHeadingBox.
                PrtY += (TitleHeight - PrtFont.GetHeight(g)) / 2
                g.DrawString(HeadingText, PrtFont, Brushes.Black, New PointF(PageRect.Width - g.MeasureString(HeadingText, PrtFont).Width - 2 * LM, PrtY))
                g.DrawString("Date    : " & PrtHeader.RptDate.ToString("MM/dd/yyyy"), PrtFont, Brushes.Black, New PointF(LM + 5, PrtY))
                PrtY += PrtLH
                g.DrawString("Practice: " & PrtHeader.PracNo, PrtFont, Brushes.Black, New PointF(LM + 5, PrtY))

            End If 'print page and date number if no offset.

            g.DrawLine(Pens.Black, LM, BottomOfHeadingBox, PageRect.Width - LM, BottomOfHeadingBox)
            PrtY = BottomOfHeadingBox + 1
            NumberOfLines = 0
            If Not .SuppressCaptions Then
                If Not .Columns1.Length = 0 Then
                    g.DrawString(.Columns1, PrtFont, Brushes.Black, New PointF(LM, PrtY))
                    NumberOfLines += 1
                    PrtY += PrtLH
                End If
                If Not .Columns2.Length = 0 Then
                    g.DrawString(.Columns2, _
                                PrtFont, _
                                Brushes.Black, _
                                New PointF(LM, PrtY))
                    NumberOfLines += 1
                    PrtY += PrtLH
                    ' Columns3 is printed only when Columns2 is not empty.
                    If Not .Columns3.Length = 0 Then
                        g.DrawString(.Columns3, _
                                        PrtFont, _
                                        Brushes.Black, _
                                        New PointF(LM, PrtY))
                        NumberOfLines += 1
                        PrtY += PrtLH
                    End If
                End If
            End If
            LineIndex = BottomOfHeadingBox
            ' The caption rule sits NumberOfLines lines below the heading rule and is drawn only
            ' if some caption was printed.
            LineOneEnd = LineIndex + NumberOfLines * PrtLH
            If NumberOfLines > 0 Then
                g.DrawLine(Pens.Black, LM, LineOneEnd, PageRect.Width - LM, LineOneEnd)
            End If
            ' The body starts a quarter line below the last rule.
            PrtY = LineOneEnd + PrtLH / 4
            .Page += 1
        End With
    End Sub

    ''' <summary>
    ''' Assumes equal hard margins on opposite sides. Units follow PageSettings, hundredths of an
    ''' inch: Bounds 850 wide with HardMarginX 25 gives x 26 and width 798.
    ''' </summary>
    Public Shared Function GetHardRectangle(ByVal e As PrintPageEventArgs) As Rectangle

        'Returns a rectangle that outlines the printing area of the page.
        'The coordinates of this rectangle are relative to the top left corner
        'of the page exclusive of margins.
        Dim x As Integer
        Dim y As Integer
        Dim w As Integer
        Dim h As Integer

        With e.PageSettings
            x = CInt(.HardMarginX) + 1
            y = CInt(.HardMarginY) + 1

            w = .Bounds.Width - 2 * x
            h = .Bounds.Height - 2 * y
        End With
        GetHardRectangle = New Rectangle(x, y, w, h)

    End Function

    Public Shared Function GetHardRectangle(ByVal hDC As IntPtr) As Rectangle

        Dim LeftOffset As Single
        Dim TopOffset As Single
        Dim HorizontalSizeInPixels As Single
        Dim VerticalSizeInPixels As Single
        Dim HorizontalResolution As Single
        Dim VerticalResolution As Single
        Dim GDI_HorzSize As Single
        Dim GDI_VertSize As Single
        Dim PM_HorzSize As Single
        Dim PM_VertSize As Single

        'GetHardRectangle returns a Rectangle object that is the area of the printable page
        'in units of .01 inches.  If the Form does not have any margins, the printable area
        'of the page (with reference to the upper left-hand corner of the page) can be printed
        'on by starting at point (0, 0) to (rect.width, rect.height).
        'If you have printer margins, the printable area starts at rect.x, rect.y
        'In the event that the printer does not have any margins, rect.x and rect.y both 
        'return zero, so you can use the same code in both circumstances.  This neat fact 
        'makes the otherwise bewilderingly difficult job of sizing areas on printer pages
        '(known as reports) a relatively painless task.

        'The Hard Rectangle for a peculiar printer will give X-Offset of 10, Y-Offset
        '        of 18, width 685, height of 775, where the printer resolution is 600 x 600 dpi.

        Dim HardRectangle As New Printing.Margins(0, 0, 0, 0)

        LeftOffset = GetDeviceCaps(hDC, PHYSICALOFFSETX)
        TopOffset = GetDeviceCaps(hDC, PHYSICALOFFSETY)
        HorizontalResolution = GetDeviceCaps(hDC, HORZRES)
        VerticalResolution = GetDeviceCaps(hDC, VERTRES)
        GDI_HorzSize = GetDeviceCaps(hDC, HORZSIZE)
        GDI_VertSize = GetDeviceCaps(hDC, VERTSIZE)
        ' HORZSIZE and VERTSIZE come back in millimetres, so dividing by 25.4 gives inches.
        PM_HorzSize = GDI_HorzSize / 25.4
        PM_VertSize = GDI_VertSize / 25.4

        'Return the offset of the printable area relative to the physical origin in HundrethsPerInch
        'GetDeviceCaps returns values in device pixels, so we have to make
        'a metric conversion
        HorizontalSizeInPixels = HorizontalResolution / PM_HorzSize
        VerticalSizeInPixels = VerticalResolution / PM_VertSize

        'Convert to hundredths of an inch by getting the percentage and 
        'multiplying by 100.  For screen resolution, add LeftOffset to 
        'the MonitorHorizPixels
        With HardRectangle
            .Left = CInt(LeftOffset / HorizontalSizeInPixels * 100)
            .Top = CInt(TopOffset / VerticalSizeInPixels * 100)
            ' Right and Bottom add the printable size in hundredths; the Margins object only holds
            ' the four numbers.
            .Bottom = CInt(.Top + PM_VertSize * 100)
            .Right = CInt(.Left + PM_HorzSize * 100)

            'But we need a rectangle not margins
            GetHardRectangle = _
                  New Rectangle(.Left, _
                                .Top, _
                                .Right - .Left, _
                                .Bottom - .Top)
        End With

    End Function

    ''' <summary>
    ''' Wraps s at word boundaries and returns how many lines it needs. The count includes lines
    ''' hidden by SkipLines or MaxLines. With Printing False nothing is drawn and PrtY stays put, so
    ''' a caller can size text before printing it. Only lines numbered above SkipLines and up to
    ''' MaxLines are drawn, and each moves PrtY down by wwFont's height, not by PrtLH.
    ''' </summary>
    Public Shared Function PrintWordWrappedText(ByVal g As Graphics, _
                                         ByVal s As String, _
                                         ByVal StartX As Integer, _
                                         ByVal WidthInInches As Single, _
                                         ByVal wwFont As Drawing.Font, _
                                         Optional ByVal Printing As Boolean = True, _
                                         Optional ByVal SkipLines As Integer = 0, _
                                         Optional ByVal MaxLines As Integer = 32767) As Integer
        'This function prints the string s at (StartX, PrtY), wrapping words at
        'WidthInInches so that words are not split between lines.  It uses wwFont as 
        'the print font.
        'If you specify SkipLines when using wwFont, the FormFeed will occur
        'when you have printed one line after SkipLines lines.  

        'I do not know why, but the string length measurements in .NET for printer fonts 
        'do not add up unless there is a space at the end of the string.  I therefore take
        'an X off the length of the string before counting whether a word length is too 
        'long to fit onto the current print line.

        Dim j As Integer
        Dim wwLine As String = ""
        Dim NumberOfLinesPrinted As Integer
        Dim wwLineCount As Integer
        Dim wwFontWidth As Single = 0
        Dim wwOriginalText As String
        Dim wwSplitText() As String
        Dim wwSTLength As Integer
        Dim wwLine_Length As Integer

        'Return 0 if s_length is null.
        If s Is Nothing Then Return 0
        'Return 0 if s_length is a blank string.
        If s = "" Then Return 0

        'Calculate the width of the font.  Because the font is monospace, you can
        'take 1 character as the average size for all characters.
        wwFontWidth = g.MeasureString("X", wwFont).Width

        'A CR LF pair or a bare LF ends a line; a lone CR becomes a space.
        wwOriginalText = s.Replace(vbCrLf, vbLf).Replace(vbCr, " ").Replace(vbLf, " " & vbLf & " ")
        wwSplitText = wwOriginalText.Split(" ")
        ' Widths are compared in hundredths of an inch, so g must measure in those units; 3.5
        ' inches gives 350.
        wwLine_Length = CInt(WidthInInches * 100)
        ' If even one character may not fit, the word splitting below could never shorten a word,
        ' so zero is returned before anything is drawn.
        If wwLine_Length < wwFontWidth * 1.5 Then Return 0
        For wwLineCount = 0 To wwSplitText.Count - 1
            ' A lone vbLf ends the current line even when it is empty, so blank lines in s are
            ' kept and counted.
            If wwSplitText(wwLineCount) = vbLf Then
                If Printing Then
                    'Carriage return has to be a way of saying print the line.
                    NumberOfLinesPrinted += 1
                    If SkipLines < NumberOfLinesPrinted And MaxLines >= NumberOfLinesPrinted Then
                        g.DrawString(wwLine, wwFont, Brushes.Black, StartX, PrtY)
                        'Print the line and carriage return.
                        PrtY += wwFont.GetHeight(g)
                    End If
                End If
                j += 1
                wwLine = ""
                GoTo Skip_Over_Bottom
            End If
            If g.MeasureString(wwSplitText(wwLineCount), wwFont).Width > wwLine_Length Then
                'Then split the large word onto the next line.
                For wwSTLength = wwSplitText(wwLineCount).Length To 1 Step -1
                    If g.MeasureString(wwLine & wwSplitText(wwLineCount).Substring(0, wwSTLength) & "X", wwFont).Width - wwFontWidth <= wwLine_Length Then
                        Exit For
                    End If
                Next
                If Printing Then
                    'Carriage return has to be a way of saying print the line.
                    NumberOfLinesPrinted += 1
                    If SkipLines < NumberOfLinesPrinted And MaxLines >= NumberOfLinesPrinted Then
                        g.DrawString(wwLine & wwSplitText(wwLineCount).Substring(0, wwSTLength), wwFont, Brushes.Black, StartX, PrtY)
                        'Print the line and carriage return.
                        PrtY += wwFont.GetHeight(g)
                    End If
                End If
                j += 1
                wwLine = ""
                ' The rest of the word replaces the token and the index steps back, so the next
                ' pass handles the rest and may split it again.
                wwSplitText(wwLineCount) = wwSplitText(wwLineCount).Substring(wwSTLength)
                wwLineCount -= 1
            Else 'word width less than or equal wwLine_Length
                'It fits on the line, but when I tried the measurement below, it
                'did not fit.  So I moved to the next line first.  In this way,
                'vertically aligned data stays vertically aligned.
                If g.MeasureString(wwLine & wwSplitText(wwLineCount) & "X", wwFont).Width - wwFontWidth > wwLine_Length Then
                    If Printing Then
                        'Carriage return has to be a way of saying print the line.
                        NumberOfLinesPrinted += 1
                        If SkipLines < NumberOfLinesPrinted And MaxLines >= NumberOfLinesPrinted Then
                            g.DrawString(wwLine, wwFont, Brushes.Black, StartX, PrtY)
                            'Print the line and carriage return.
                            PrtY += wwFont.GetHeight(g)
                        End If
                    End If
                    j += 1
                    wwLine = ""
                End If
                'Either way, add the text to the line.
                wwLine = wwLine & wwSplitText(wwLineCount) & " "
            End If
Skip_Over_Bottom:
        Next

        ' A last line holding only spaces is neither drawn nor counted.
        If wwLine.Trim <> "" Then
            If Printing Then
                'Carriage return has to be a way of saying print the line.
                NumberOfLinesPrinted += 1
                If SkipLines < NumberOfLinesPrinted And MaxLines >= NumberOfLinesPrinted Then
                    g.DrawString(wwLine, wwFont, Brushes.Black, StartX, PrtY)
                    'Print the line and carriage return.
                    PrtY += wwFont.GetHeight(g)
                End If
            End If
            j += 1
        End If
        Return j

    End Function

    ''' <summary>
    ''' Returns the longest leading part of Text whose width fits within Limit. It is never shorter
    ''' than one character, even when that one does not fit, and Text under two characters is
    ''' returned unchanged. If only three characters of "ABCDE" fit, "ABC" is returned.
    ''' </summary>
    Public Shared Function TruncateStringToPrintWidth(ByVal g As Graphics, Text As String, prnFont As Font, Limit As Single) As String
        Dim LoopCount As Integer
        Dim CurrentString As String = Text

        If Text.Length < 2 Then Return Text
        For LoopCount = Text.Length To 2 Step -1
            If g.MeasureString(CurrentString.Substring(0, LoopCount), prnFont).Width <= Limit Then
                Exit For
            Else
                CurrentString = Text.Substring(0, LoopCount - 1)
            End If
        Next
        Return CurrentString
    End Function
    ''' <summary>
    ''' PrtBottom is set by Print_Heading, so call this after the heading. It returns True when
    ''' Lines more lines of PrtLH end at or above PrtBottom.
    ''' </summary>
    Public Shared Function Room_to_Print(ByVal Lines As Integer) As Boolean
        If PrtY + (Lines * PrtLH) > PrtBottom Then
            Return False
        Else
            Return True
        End If
    End Function

End Class

Public Class PrinterHeading
    Public Property Title As String = ""
    Public Property SubTitle As String = ""
    Public Property Columns1 As String = ""
    Public Property Columns2 As String = ""
    Public Property Columns3 As String = ""
    Public Property Width As Integer = 110
    Public Property PracNo As String = ""
    Public Property PortNumber As Integer = 1
    Public Property RptDate As Date = Now
    Public Property SuppressCaptions As Boolean = False
    Public Property Page As Integer = 1

    Public Sub New(ByVal Title As String, Optional ByVal SubTitle As String = "", Optional ByVal Columns1 As String = "", Optional ByVal Columns2 As String = "", Optional ByVal Columns3 As String = "", Optional ByVal Page As Integer = 1, Optional ByVal PracNo As String = "")
        _Title = Title
        _SubTitle = SubTitle
        _Columns1 = Columns1
        _Columns2 = Columns2
        _Columns3 = Columns3
        _Page = Page
        _PracNo = PracNo
    End Sub
    Public Sub New()

    End Sub
    Public Property DelimitedData As String
        Get
            Dim OutString As String
            OutString = _Columns2 & If(_Columns3.Trim = "", "", "^&^" & _Columns3)

            ' Fields are joined by "^^": a flag ("^*SC" when captions are suppressed), Title,
            ' SubTitle, Columns1, Columns2 with Columns3 after "^&^" when not blank, Width,
            ' PracNo, PortNumber and RptDate. Page is not carried. Text must not contain "^^", nor
            ' Columns2 "^&^", or the fields shift.
            DelimitedData = _
                    If(_SuppressCaptions, "^*SC", "^*") & _
                    "^^" & _
                    _Title & _
                    "^^" & _
                    _SubTitle & _
                    "^^" & _
                    Columns1 & _
                    "^^" & _
                    OutString & _
                    "^^" & _
                    CStr(_Width) & _
                    "^^" & _
                    _PracNo & _
                    "^^" & _
                    CStr(PortNumber) & _
                    "^^" & _
                    CStr(RptDate)
        End Get
        Set(value As String)
            Dim S() As String

            ' At least nine fields are needed and the Width field must be numeric. The flag sets
            ' SuppressCaptions, and RptDate keeps its value when field 8 is not a
            ' date. The date is written and read in the current culture.
            S = Split(value, "^^")
            _SuppressCaptions = (S(0) = "^*SC")
            _Title = S(1)
            _SubTitle = S(2)
            _Columns1 = S(3)
            _Width = S(5)
            _PracNo = S(6)
            _PortNumber = S(7)
            If IsDate(S(8)) Then _RptDate = CDate(S(8))
            S = Split(S(4), "^&^")
            _Columns2 = S(0)
            _Columns3 = ""
            If UBound(S) = 1 Then
                _Columns3 = S(1)
            End If
        End Set
    End Property
End Class
