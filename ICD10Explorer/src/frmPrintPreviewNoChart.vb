' Renders a prepared print file as a paged, zoomable preview and sends it to the printer, either
' whole or as a range of pages. Load reads the file into Lines and takes the report heading from
' Lines(1). Paginate then performs a dry layout that records each page's header and line range in
' Pages. ShowPage redraws one stored range into the off-screen bitmap bm shown in picView, and
' prdPages_PrintPage prints those same ranges. Printing the whole report instead streams the file
' again through sr in prdEntire_PrintPage, which finds its own page breaks as it reads, while
' every path shares the line markers and module state such as PrtY, PrtLH and PrintBold.
#Region " References "
Imports System.IO
Imports System.Drawing.Printing
Imports EVDATO
Imports EVDATO.Print
#End Region

Public Class frmPrintPreviewNoChart

    ''' <summary>
    ''' Path of the print file, which must be set before the form loads because Load reads it at
    ''' once. Everything before the first "^^@" followed by CRLF is the report: its first line is
    ''' skipped, its second is the heading and the rest is content.
    ''' </summary>
    Public PrintFile As String

#Region " Module-level Fields "
    ''' <summary>
    ''' Current heading. Paginate, ShowPage, cmdFind_Click and both print handlers overwrite its
    ''' DelimitedData as they walk lines, so its contents reflect whichever of them ran last.
    ''' </summary>
    Private PrtHeader As New PrinterHeading
    Private pvg As Graphics
    ''' <summary>
    ''' Set by a "^B" line and cleared after the next text or W^ line is laid out, so bold applies
    ''' to one following line; every layout routine reads and writes this same field.
    ''' </summary>
    Private PrintBold As Boolean
    ''' <summary>
    ''' Set when prdEntire_PrintPage meets a form feed so that the next page skips its opening
    ''' heading; it is cleared again once a line of the new page has been handled.
    ''' </summary>
    Private ForceBlankPage As Boolean
    ''' <summary>
    ''' Reader used only for whole-report printing: PrintEntireReport opens it and
    ''' prdEntire_PrintPage reads from it, while Load reads through a local reader of its own.
    ''' </summary>
    Private sr As StreamReader
    ''' <summary>
    ''' The report split on CRLF. Index 0 is skipped, index 1 holds the opening heading and content
    ''' starts at index 2; every page range in Pages indexes into this array.
    ''' </summary>
    Private Lines() As String
    ''' <summary>
    ''' Each entry is one page: the header data, then the first and last indexes into Lines, joined
    ''' by "^!^", e.g. header &amp; "^!^2^!^58". Paginate writes this format, and ShowPage,
    ''' cmdFind_Click and prdPages_PrintPage split on it, so all of them must agree.
    ''' </summary>
    Private Pages As New ArrayList
    ''' <summary>
    ''' Settings of the default printer; Load takes measurement graphics from them to get the
    ''' printable rectangle.
    ''' </summary>
    Private PrtSettings As New PrinterSettings
    Private psg As Graphics
    Private PaintCtr As Integer
    ''' <summary>
    ''' Off-screen page image and its Graphics, both recreated by each ResizePicture call at the
    ''' current zoom; Paginate draws here only to measure, ShowPage to display.
    ''' </summary>
    Private bm As Bitmap
    Private gbm As Graphics
    ''' <summary>
    ''' Orientation of the default page settings, read once in Load and used for every preview
    ''' heading.
    ''' </summary>
    Private Landscape As Boolean

    ''' <summary>
    ''' Line read ahead for whole-report printing. prdEntire_PrintPage handles it before reading the
    ''' next one, so a line that does not fit stays here and opens the next page.
    ''' </summary>
    Private LastLineRead As String
    ''' <summary>
    ''' Zero-based index into Pages of the next page prdPages_PrintPage will print; cmdPrint_Click
    ''' sets it from the dialog's FromPage.
    ''' </summary>
    Private NextPage As Integer

    ''' <summary>
    ''' Range in Lines of the page ShowPage last drew, taken from that page's Pages entry.
    ''' </summary>
    Private FirstLine As Integer
    Private LastLine As Integer

    ''' <summary>
    ''' Current scale of the page image; ZoomIndex starts at 5, which is the 1.0 entry of Zooms.
    ''' </summary>
    Private Zoom As Single = 1.0
    Private ZoomIndex As Integer = 5
    ''' <summary>
    ''' Zoom steps, each about 1.2 times the one before (1, 1.2, 1.44, 1.728 upward and 0.833,
    ''' 0.694, 0.579 downward); the zoom buttons move one entry at a time and stop at either end.
    ''' </summary>
    Private Zooms() As Single = { _
             0.4, _
             0.482, _
             0.579, _
             0.694, _
             0.833, _
             1, _
             1.2, _
             1.44, _
             1.728, _
             2.07, _
             2.49 _
           }

    ''' <summary>
    ''' Size bounds for fitting the preview font in ResizePicture; the print handlers fit between 12
    ''' and 6 instead.
    ''' </summary>
    Private MaxFontSize As Single = 35
    Private MinFontSize As Single = 3
#End Region

#Region " General Events "
    ' ----------------------------------------------------------------
    ' Procedure.... frmPrintPreview_FormClosing
    ' Purpose...... Save position and size of window. Dispose of open
    '               file stream, and delete the print file if opened.
    ' ----------------------------------------------------------------
    Private Sub frmPrintPreview_FormClosing(ByVal sender As Object, _
                       ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                        Handles MyBase.FormClosing
        ' Only a normal window's bounds are stored, so closing while maximized or minimized keeps
        ' the last normal bounds. The value is four colon-separated numbers that Load splits
        ' again.
        If Me.WindowState = FormWindowState.Normal Then
            SaveSetting("TheSystem", "General", "PreviewDisplay.Net", _
                Me.Left & ":" & Me.Top & ":" & _
                Me.Width & ":" & Me.Height)
        End If
        ' The empty Catch absorbs any failure here. The sr field is Nothing unless the whole
        ' report was printed, because Load reads through a local reader, and bm is disposed first
        ' so it is released even when the reader step fails.
        Try
            bm.Dispose()
            bm = Nothing
            sr.Close()
            sr.Dispose()
        Catch
        End Try
    End Sub
    ' ----------------------------------------------------------------
    ' Procedure.... frmPrintPreview_KeyDown
    ' Purpose...... Handle keystroke events
    ' ----------------------------------------------------------------
    Private Sub frmPrintPreview_KeyDown(ByVal sender As Object, _
                       ByVal e As System.Windows.Forms.KeyEventArgs) _
                        Handles MyBase.KeyDown
        ' Page keys only move cboPage, whose SelectedIndexChanged handler redraws the page and
        ' sets the buttons; arrow keys scroll the panel by 15 pixels per press.
        Select Case e.KeyCode
            Case Keys.PageUp
                ' PageUp on the first page, like PageDown on the last, does nothing and leaves the
                ' key unhandled.
                If cboPage.SelectedIndex = 0 Then
                    Exit Sub
                Else
                    cboPage.SelectedIndex -= 1
                    e.Handled = True
                End If
            Case Keys.PageDown
                If cboPage.SelectedIndex = Pages.Count - 1 Then
                    Exit Sub
                Else
                    cboPage.SelectedIndex += 1
                    e.Handled = True
                End If
            Case Keys.Home
                cboPage.SelectedIndex = 0
                e.Handled = True
            Case Keys.End
                cboPage.SelectedIndex = cboPage.Items.Count - 1
            Case Keys.Up
                ScrollVertical(-15)
            Case Keys.Down
                ScrollVertical(15)
            Case Keys.Left
                ScrollHorizontal(-15)
            Case Keys.Right
                ScrollHorizontal(15)
        End Select
    End Sub
    ' ---------------------------------------------------------------
    ' Procedure.... frmPrintPreview_Load
    ' Purpose...... Fill combo box with page numbers
    ' ---------------------------------------------------------------
    Private Sub frmPrintPreview_Load(ByVal sender As Object, _
                     ByVal e As System.EventArgs) Handles MyBase.Load

        ' -- Restore position and size of window
        Dim Fields() As String
        Dim hdc As IntPtr
        Dim PageCount As Integer
        ' This local reader hides the sr field, so the file is closed here and the field stays
        ' unset until whole-report printing opens it.
        Dim sr As StreamReader
        Dim Contents As String

        ' The default is the form's current bounds, so a missing setting leaves the form where it
        ' already is.
        Dim lastPos As String = GetSetting("TheSystem", "General", "PreviewDisplay.Net", _
                                               Me.Left & ":" & Me.Top & ":" & _
                                               Me.Width & ":" & Me.Height)
        ' The appended colons make sure indexes 0 to 3 exist even for a short value; for example
        ' "10:20:800:600" becomes seven entries, of which the last three are empty and ignored.
        Fields = Split(lastPos & ":::", ":")
        ' The strings convert implicitly to integers, so a non-numeric saved value makes this
        ' conversion fail.
        Me.Location = New Point(Fields(0), Fields(1))
        Me.Size = New Size(Fields(2), Fields(3))

        ' The picture box starts at the panel's top-left corner and the panel's size;
        ' ResizePicture later sizes it to the page image.
        picView.Top = 0
        picView.Left = 0
        picView.Size = pnlView.Size

        ' ----------------------------------------------------------------------

        sr = New StreamReader(PrintFile)
        Contents = sr.ReadToEnd
        sr.Close()
        sr.Dispose()
        ' Only the text before the first "^^@" plus CRLF is kept. Splitting it on CRLF keeps empty
        ' lines, so the indexes match the line order that PrintEntireReport reads one by one.
        Fields = Split(Contents, "^^@" & vbCrLf, , CompareMethod.Binary)
        Lines = Split(Fields(0), vbCrLf)
        ' Skip extra CRLF block at end of file (IT IS IMPORTNANT to have the lines as represented)
        PrtHeader = New PrinterHeading
        ' Lines(0) is skipped and Lines(1) is the opening report heading, which is why Paginate
        ' starts at index 2.
        PrtHeader.DelimitedData = Lines(1)

        ' Measurement graphics of the default printer supply the device handle for the printable
        ' rectangle.
        psg = PrtSettings.CreateMeasurementGraphics

        ' The handle is released before psg is used again, since a GDI+ Graphics cannot draw or
        ' measure while its device context is held.
        hdc = psg.GetHdc
        HardRect = GetHardRectangle(hdc)
        psg.ReleaseHdc(hdc)
        ' This creates bm and gbm, which Paginate draws into, and fits the font to the heading
        ' width; PrtLH is read only after that fit.
        ResizePicture(picView, True)
        PrtLH = PrtFont.GetHeight(psg)

        ' A throwaway PrintDocument gives the default page orientation, and Using disposes it
        ' straight away.
        Using pg As New PrintDocument
            Landscape = pg.DefaultPageSettings.Landscape
        End Using
        ' Pages must be filled before the combo, since its item count is the page count.
        Paginate()
        For PageCount = 1 To Pages.Count
            cboPage.Items.Add(PageCount)
        Next
        ' Setting the index raises SelectedIndexChanged, which draws page 0 and sets the
        ' navigation buttons before the explicit ShowPage below.
        cboPage.SelectedIndex = 0

        ShowPage(0)
        Me.Text &= " - " & Pages.Count & " Pages"
    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... Paginate
    ' Purpose...... Do pre-pagination so we know how many pages
    '               are going to be printed
    ' --------------------------------------------------------------
    Private Sub Paginate()

        ' This is a dry run of the layout. It draws into the off-screen gbm only to advance PrtY
        ' and find where each page breaks, and it records each page's range in Pages. ShowPage and
        ' prdPages_PrintPage redraw exactly these ranges, so a change to the break rules here
        ' moves every page boundary.
        Dim ReportFont As Font
        Dim Pieces() As String
        Dim CurrFirstLine As Integer
        Dim CurrReportHdr As String
        Dim CurrWidth As Integer
        Dim CurrSuppressCaptions As Boolean
        Dim BaseLastLine As Integer
        ' Spacing set by a "^R" line. It scales only the room check for the next plain or bold
        ' line and is reset to 1 after that line.
        Dim CurrSpacing As Integer = 1
        Dim CurrLastLine As Integer
        Dim tempSpacing As Integer = 1

        ' Content begins at Lines(2), because Lines(0) is skipped and Lines(1) is the heading.
        CurrFirstLine = 2
        BaseLastLine = 2
        CurrLastLine = 0
        CurrSuppressCaptions = False

        ' Each simulated page starts as a cleared surface with a heading, matching what ShowPage
        ' draws at the top of every page.
        gbm.Clear(Color.White)

        ' Bold variant of the print font, used for the line after a "^B" marker.
        ReportFont = New Font(PrtFont.FontFamily.Name, _
            PrtFont.Size, PrtFont.Style Or FontStyle.Bold)
        Print_Heading(gbm, PrtHeader, Landscape, False)
        ' Header, width and caption flag of the page being built; they are saved into its Pages
        ' entry when the page closes.
        CurrReportHdr = PrtHeader.DelimitedData
        CurrWidth = PrtHeader.Width
        CurrSuppressCaptions = PrtHeader.SuppressCaptions
        For BaseLastLine = 2 To UBound(Lines)
            ' Two spaces are appended so Substring(0, 2) works on short lines: an empty line
            ' becomes two spaces and a lone "^" becomes "^ ", and both fall to plain text.
            Select Case (Lines(BaseLastLine) & "  ").Substring(0, 2)
                Case "^*"
                    ' Change in report header
                    PrtHeader.DelimitedData = Lines(BaseLastLine)
                    ' With captions suppressed the header is stored as it stands; otherwise any
                    ' "^*SC" in it is stored as "^*".
                    If CurrSuppressCaptions Then
                        Pages.Add(CurrReportHdr & "^!^" & CurrFirstLine & _
                            "^!^" & (BaseLastLine - 1))
                    Else
                        ' NOTE: 2/17/2016
                        ' Special anti-watermarking logic
                        Pages.Add(Replace(CurrReportHdr, "^*SC", "^*") & "^!^" & CurrFirstLine & _
                            "^!^" & (BaseLastLine - 1))
                    End If
                    ' The "^*" line itself belongs to no page range; its data lives only in the
                    ' new page's header, so the next page starts on the line after it.
                    CurrFirstLine = BaseLastLine + 1

                    CurrReportHdr = PrtHeader.DelimitedData
                    CurrSuppressCaptions = PrtHeader.SuppressCaptions

                    ' A new heading width rescales the page image and font, and the line height is
                    ' measured again on the resized surface.
                    If PrtHeader.Width <> CurrWidth Then
                        ResizePicture(picView, True)
                        PrtLH = PrtFont.GetHeight(gbm)
                        CurrWidth = PrtHeader.Width
                    End If
                    gbm.Clear(Color.White)
                    Print_Heading(gbm, PrtHeader, Landscape, False)
                Case "^H"
                    If PrtHeader.Width <> CurrWidth Then
                        ResizePicture(picView, True)
                        PrtLH = PrtFont.GetHeight(gbm)
                        CurrWidth = PrtHeader.Width
                    End If
                    ' A column heading needs room for 15 line heights. With PrtLH 14, PrtY 700 and
                    ' PrtBottom 900, 700 + 210 = 910 exceeds 900, so the page closes before this
                    ' line.
                    If (PrtY + (PrtLH * 15)) > PrtBottom Then
                        ' Not enough room left for the column heading and one line
                        If CurrSuppressCaptions Then
                            Pages.Add(CurrReportHdr & "^!^" & CurrFirstLine & _
                                "^!^" & (BaseLastLine - 1))
                            ' Clearing the flag means only the first page after a suppressed
                            ' header stores it unchanged; later pages under the same header store
                            ' the "^*SC" replacement.
                            CurrSuppressCaptions = False
                        Else
                            Pages.Add(Replace(CurrReportHdr, "^*SC", "^*") & "^!^" & CurrFirstLine & _
                                "^!^" & (BaseLastLine - 1))
                        End If
                        ' The column heading opens the next page, as in prdEntire_PrintPage.
                        CurrFirstLine = BaseLastLine
                        CurrReportHdr = PrtHeader.DelimitedData
                        CurrSuppressCaptions = PrtHeader.SuppressCaptions
                        gbm.Clear(Color.White)
                        Print_Heading(gbm, PrtHeader, Landscape, False)
                    End If
                    ' The column heading is drawn during measuring just as ShowPage draws it, so
                    ' both agree on where the page fills up.
                    Print_Heading(gbm, PrtHeader, Landscape, True)
                Case "^F"
                    ' Form Feed
                    Pages.Add(CurrReportHdr & "^!^" & CurrFirstLine & _
                        "^!^" & (BaseLastLine - 1))
                    ' The form-feed line opens the next page, and ShowPage clears the image when
                    ' it reaches it. Here the header is stored without the "^*SC" replacement, the
                    ' caption flag is left alone, and no heading is drawn, so later room checks
                    ' continue from the current PrtY.
                    CurrFirstLine = BaseLastLine
                Case "^B"
                    ' Bold the next line
                    PrintBold = True
                Case "^-", "^_"
                    ' Draw a horizontal line
                    If (PrtY + ReportFont.GetHeight(gbm) * CurrSpacing) < PrtBottom Then
                        gbm.DrawLine(Pens.Black, LM, CInt(PrtY), PageRect.Width - LM, CInt(PrtY))
                        PrtY += 4
                    End If
                Case "^R"
                    ' Change spacing to next line
                    CurrSpacing = Lines(BaseLastLine).Substring(2)
                Case "W^"
                    ' Print word wrapped text
                    Pieces = Split(Lines(BaseLastLine), "^&^")
                    Pieces(3) = Pieces(3).Replace("^^", vbCrLf).Replace("T^A^B", vbTab)
                    If (PrintBold = True) Then
                        ' Print word wrap and bold
                        tempSpacing = PrintWordWrappedText(gbm, Pieces(3), _
                            LM + CInt(gbm.MeasureString(" ", ReportFont).Width * _
                                Val(Pieces(1))), _
                            Val(Pieces(2)), ReportFont, False, 0, 32767)

                        ' A bold block that does not fit ends the page two lines back, so the "^B"
                        ' marker moves to the next page with it and the text stays bold. With "^B"
                        ' at 40 and the text at 41, the page ends at 39 and the next starts at 40.
                        If (PrtY + (ReportFont.GetHeight(gbm) * tempSpacing)) > (PrtBottom) Then
                            ' Not enough room to print the entire next line
                            If CurrSuppressCaptions Then
                                Pages.Add(CurrReportHdr & "^!^" & CurrFirstLine & _
                                    "^!^" & (BaseLastLine - 2))
                                CurrSuppressCaptions = False
                            Else
                                Pages.Add(Replace(CurrReportHdr, "^*SC", "^*") & "^!^" & CurrFirstLine & _
                                    "^!^" & (BaseLastLine - 2))
                            End If
                            CurrFirstLine = BaseLastLine - 1
                            gbm.Clear(Color.White)
                            Print_Heading(gbm, PrtHeader, Landscape, False)
                        End If
                        PrintWordWrappedText(gbm, _
                            Pieces(3), LM + CInt(gbm.MeasureString(" ", ReportFont).Width * _
                            Val(Pieces(1))), Val(Pieces(2)), ReportFont, True, 0, 32767)
                        ' PrtY advances by the measured line count times the bold line height.
                        PrtY += ReportFont.GetHeight(gbm) * tempSpacing
                    Else
                        tempSpacing = PrintWordWrappedText(gbm, Pieces(3), _
                            LM + CInt(gbm.MeasureString(" ", PrtFont).Width * Val(Pieces(1))), _
                            Val(Pieces(2)), PrtFont, False, 0, 32767)

                        If (PrtY + (PrtLH * tempSpacing)) > (PrtBottom) Then
                            ' Not enough room to print the entire next line
                            If CurrSuppressCaptions Then
                                Pages.Add(CurrReportHdr & "^!^" & CurrFirstLine & _
                                    "^!^" & (BaseLastLine - 1))
                                CurrSuppressCaptions = False
                            Else
                                Pages.Add(Replace(CurrReportHdr, "^*SC", "^*") & "^!^" & CurrFirstLine & _
                                    "^!^" & (BaseLastLine - 1))
                            End If
                            CurrFirstLine = BaseLastLine
                            gbm.Clear(Color.White)
                            Print_Heading(gbm, PrtHeader, Landscape, False)
                        End If
                        PrintWordWrappedText(gbm, Pieces(3), LM + CInt(gbm.MeasureString(" ", PrtFont).Width _
                            * Val(Pieces(1))), Val(Pieces(2)), PrtFont, True, 0, 32767)
                        ' PrtY advances by the measured line count times the regular line height.
                        PrtY += PrtLH * tempSpacing
                    End If
                    ' Not printing any more words, reset bold
                    PrintBold = False
                Case Else
                    If PrintBold = True Then
                        ' Bold lines break like bold W^ blocks, two lines back, so the "^B" marker
                        ' travels with its line.
                        If (PrtY + (ReportFont.GetHeight(gbm) * CurrSpacing)) > (PrtBottom) Then
                            ' Scrolled past the bottom. Begin a new page
                            If CurrSuppressCaptions Then
                                Pages.Add(CurrReportHdr & "^!^" & CurrFirstLine & _
                                    "^!^" & (BaseLastLine - 2))
                                CurrSuppressCaptions = False
                            Else
                                ' NOTE: 2/17/2016
                                ' Special anti-watermarking logic
                                Pages.Add(Replace(CurrReportHdr, "^*SC", "^*") & "^!^" & CurrFirstLine & _
                                    "^!^" & (BaseLastLine - 2))
                            End If

                            CurrFirstLine = BaseLastLine - 1
                            gbm.Clear(Color.White)
                            Print_Heading(gbm, PrtHeader, Landscape, False)
                        End If
                        ' Text starts 5 pixels inside the left margin, as in ShowPage and both
                        ' print handlers.
                        gbm.DrawString(Lines(BaseLastLine), ReportFont, Brushes.Black, LM + 5, PrtY)
                        PrtY += ReportFont.GetHeight(gbm)
                        PrintBold = False
                    Else
                        ' The room check uses CurrSpacing lines while PrtY advances by only one
                        ' line height; with spacing 2 the line needs 2 * PrtLH of room yet moves
                        ' PrtY by PrtLH.
                        If (PrtY + (PrtLH * CurrSpacing)) > (PrtBottom) Then
                            ' Scrolled past the bottom. Begin a new page
                            If CurrSuppressCaptions Then
                                Pages.Add(CurrReportHdr & "^!^" & CurrFirstLine & _
                                    "^!^" & (BaseLastLine - 1))
                                CurrSuppressCaptions = False
                            Else
                                ' NOTE: 2/17/2016
                                ' Special anti-watermarking logic
                                Pages.Add(Replace(CurrReportHdr, "^*SC", "^*") & "^!^" & CurrFirstLine & _
                                    "^!^" & (BaseLastLine - 1))
                            End If

                            CurrFirstLine = BaseLastLine
                            gbm.Clear(Color.White)
                            Print_Heading(gbm, PrtHeader, Landscape, False)
                        End If
                        gbm.DrawString(Lines(BaseLastLine), PrtFont, Brushes.Black, LM + 5, PrtY)
                        PrtY += PrtLH

                    End If
                    ' Spacing applies to one plain or bold line only.
                    CurrSpacing = 1
            End Select
            ' Paginate never sets ForceBlankPage, so clearing it here leaves it False for
            ' whole-report printing.
            ForceBlankPage = False

        Next
        'Return remaining lines

        If CurrFirstLine <> BaseLastLine Then
            ' After the loop BaseLastLine is UBound(Lines) + 1, so a final page is skipped only
            ' when CurrFirstLine points past the end, as when the last line is a "^*" header: with
            ' UBound 100 and "^*" at 100, CurrFirstLine becomes 101. With no content lines the
            ' loop never runs, BaseLastLine stays 2 and no page is added.
            If CurrSuppressCaptions Then
                Pages.Add(CurrReportHdr & "^!^" & CurrFirstLine & "^!^" & UBound(Lines))
            Else
                ' NOTE: 2/17/2016
                ' Special anti-watermarking logic
                Pages.Add(Replace(CurrReportHdr, "^*SC", "^*") & "^!^" & CurrFirstLine & "^!^" & UBound(Lines))
                CurrSuppressCaptions = False
            End If
        End If

    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... ShowPage
    ' Purpose...... Print specific page 
    ' --------------------------------------------------------------
    Private Sub ShowPage(ByVal PageNbr As Integer)
        Dim ReportFont As Font
        Dim Pieces() As String
        Dim charWidth As Single
        Dim drawFont As Font
        Dim found As Integer
        Dim searchText As String
        Dim sWordWidth As Single
        Dim oldWidth As Single
        Dim I As Integer
        Dim sWord As String
        Dim tempSpacing As Integer
        ' Static, so the last drawn heading width persists between calls. The first call compares
        ' against 0 and resizes; later calls resize only when a page's heading width differs.
        Static OldPrtWidth As Integer

        ' Trimmed search text; when it is not empty, each match on a plain or bold line is redrawn
        ' in red.
        searchText = txtSearch.Text.Trim
        found = 0

        ' The page's entry supplies its header and its first and last indexes into Lines; a
        ' PageNbr outside Pages raises an error from the list.
        Pieces = Split(Pages(PageNbr), "^!^")
        PrtHeader.DelimitedData = Pieces(0)
        ' Assumption has already been made
        FirstLine = Val(Pieces(1))
        LastLine = Val(Pieces(2))
        ReportFont = New Font(PrtFont.FontFamily.Name, PrtFont.Size, _
            PrtFont.Style Or FontStyle.Bold)

        ' The shared image is cleared and reused, so the previous page disappears before this one
        ' is drawn.
        gbm.Clear(Color.White)
        If (OldPrtWidth <> PrtHeader.Width) Then
            ResizePicture(picView, True)
            PrtLH = PrtFont.GetHeight(gbm)
            OldPrtWidth = PrtHeader.Width
        End If
        ' Each page is drawn from the top of the image.
        PrtY = 0.0!

        ' The combo index is zero-based and the heading's page number one-based.
        PrtHeader.Page = cboPage.SelectedIndex + 1
        ' A page whose stored header starts with "^F" gets no report heading.
        If Pieces(0).Substring(0, 2) <> "^F" Then
            Print_Heading(gbm, PrtHeader, Landscape, False)
        End If

        ' Unlike Paginate, this loop makes no room checks; it draws exactly the stored range and
        ' relies on the breaks found there.
        For I = FirstLine To LastLine
            Select Case (Lines(I) & "  ").Substring(0, 2)
                ' A form feed wipes what the page has drawn so far, but PrtY is not reset, so
                ' later lines keep their positions lower down.
                Case "^F"
                    ' Form feed
                    gbm.Clear(Color.White)
                Case "^H"
                    ' Column heading lines carry their own heading data, which can change the
                    ' width and so the image and font size.
                    PrtHeader.DelimitedData = Lines(I)
                    If OldPrtWidth <> PrtHeader.Width Then
                        ResizePicture(picView, True)
                        PrtLH = PrtFont.GetHeight(gbm)
                        OldPrtWidth = PrtHeader.Width
                    End If
                    Print_Heading(gbm, PrtHeader, Landscape, True)
                Case "^B"
                    ' Bold the next line
                    PrintBold = True
                Case "^-", "^_"
                    ' Draw a horizontal line
                    gbm.DrawLine(Pens.Black, LM, CInt(PrtY), PageRect.Width - LM, CInt(PrtY))
                    PrtY += 4
                ' Spacing only affects where Paginate breaks pages, so it is ignored when drawing.
                Case "^R"
                    ' Change spacing to next line
                Case "W^"
                    ' Print word wrapped text
                    Pieces = Split(Lines(I), "^&^")
                    Pieces(3) = Pieces(3).Replace("^^", vbCrLf).Replace("T^A^B", vbTab)
                    If (PrintBold = True) Then
                        ' Only the drawing call is made, since the fit was settled in Paginate;
                        ' its returned line count moves PrtY.
                        tempSpacing = PrintWordWrappedText(gbm, Pieces(3), _
                            LM + CInt(gbm.MeasureString(" ", ReportFont).Width * _
                                Val(Pieces(1))), _
                            Val(Pieces(2)), ReportFont, True, 0, 32767)
                        PrtY += ReportFont.GetHeight(gbm) * tempSpacing
                    Else
                        tempSpacing = PrintWordWrappedText(gbm, Pieces(3), _
                            LM + CInt(gbm.MeasureString(" ", PrtFont).Width * _
                            Val(Pieces(1))), _
                            Val(Pieces(2)), PrtFont, True, 0, 32767)
                        PrtY += PrtLH * tempSpacing
                    End If
                    PrintBold = False
                Case Else
                    If PrintBold = True Then
                        gbm.DrawString(Lines(I), ReportFont, Brushes.Black, LM + 5, PrtY)
                        PrtY += ReportFont.GetHeight(gbm)
                    Else
                        gbm.DrawString(Lines(I), PrtFont, Brushes.Black, LM + 5, PrtY)
                        PrtY += PrtLH
                    End If
                    If searchText <> "" Then
                        ' The font is chosen before PrintBold is cleared below, so a bold line is
                        ' measured with the bold font.
                        drawFont = If(PrintBold = True, ReportFont, PrtFont)
                        ' This first measurement establishes how many "X's" fit in how much space.
                        ' In this way, a much better inference can be made as to how much space ANY letter 
                        ' takes up.
                        charWidth = gbm.MeasureString("X", drawFont).Width
                        found = Lines(I).IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase)
                        While found > -1
                            sWord = Lines(I).Substring(found, searchText.Length)
                            sWordWidth = gbm.MeasureString(sWord, drawFont).Width
                            ' MeasureString leaves out trailing spaces, so the prefix is measured
                            ' with an "X" appended and that X's width subtracted; for "ab " this
                            ' gives the width of "ab " including its space.
                            oldWidth = gbm.MeasureString(Lines(I).Substring(0, found) & "X", drawFont).Width - charWidth
                            ' The match is painted over with the picture box's back colour, inset
                            ' 2 pixels and 6 narrower, then redrawn in red. Both use PrtY - PrtLH
                            ' because PrtY has already moved past this line.
                            gbm.FillRectangle(New System.Drawing.SolidBrush(picView.BackColor), _
                                (LM + 5 + oldWidth) + 2, PrtY - PrtLH, sWordWidth - 6, PrtLH)
                            gbm.DrawString(sWord, drawFont, Brushes.Red, LM + 5 + oldWidth, PrtY - PrtLH)
                            ' Stepping on by one character finds overlapping matches, so "aa" in
                            ' "aaa" is found at 0 and at 1.
                            found = found + 1
                            found = Lines(I).IndexOf(searchText, found, StringComparison.CurrentCultureIgnoreCase)
                        End While
                    End If
                    PrintBold = False
            End Select
        Next
        ' Reassigning the image shows the redrawn bitmap, which ResizePicture may have replaced.
        picView.Image = bm
        ' AutoScrollPosition reads back negative, so passing its Y as the delta scrolls to the
        ' top: at -200, ScrollVertical computes 200 + (-200) = 0 and keeps the horizontal offset.
        ScrollVertical(pnlView.AutoScrollPosition.Y)
    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... ResizePicture
    ' Purpose...... Size the page image to the printable page at the
    '               current zoom, and fit the print font to the
    '               heading's width when FitFont is True
    ' --------------------------------------------------------------
    Private Sub ResizePicture(ByVal pic As PictureBox, ByVal FitFont As Boolean)
        ' HardRect is in hundredths of an inch, drawn one to one in pixels at a zoom of 1.
        PageRect = New Rectangle(0, 0, CInt(HardRect.Width * Zoom), CInt(HardRect.Height * Zoom))
        ' A new bitmap and Graphics replace the old ones on every call, so drawing on the previous
        ' image is lost; a HardRect 850 wide at zoom 1.2 gives a page 1020 pixels wide.
        bm = New Bitmap(PageRect.Width, PageRect.Height)
        gbm = Graphics.FromImage(bm)
        gbm.Clear(Color.White)
        ' The picture box takes the bitmap's size, so it always matches the page at the current
        ' zoom.
        pic.Size = bm.Size
        If FitFont Then
            ' The font is fitted to the heading width within the page width less both margins,
            ' between MaxFontSize and MinFontSize.
            SetPrinterFontSize(gbm, PrtHeader.Width, PageRect.Width - (2 * LM), "Courier New", MaxFontSize, MinFontSize)
        End If
    End Sub
#End Region

#Region " Navigation Events "
    ' --------------------------------------------------------------
    ' Procedure.... cboPage_SelectedIndexChanged
    ' Purpose...... Preview specific page 
    ' --------------------------------------------------------------
    Private Sub cboPage_SelectedIndexChanged(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                    Handles cboPage.SelectedIndexChanged
        ' With one page both step buttons are off; otherwise the first and last pages each disable
        ' the button that would step past them.
        If Pages.Count = 1 Then
            cmdPgNext.Enabled = False
            cmdPgPrev.Enabled = False
        Else
            Select Case cboPage.SelectedIndex
                Case 0
                    cmdPgPrev.Enabled = False
                    cmdPgNext.Enabled = True
                Case Pages.Count - 1
                    cmdPgNext.Enabled = False
                    cmdPgPrev.Enabled = True
                Case Else
                    cmdPgNext.Enabled = True
                    cmdPgPrev.Enabled = True
            End Select
        End If
        ' Every index change redraws, whether it comes from the combo, the navigation buttons, the
        ' keys or the search.
        ShowPage(cboPage.SelectedIndex)
        If (cboPage.SelectedIndex = (Pages.Count() - 1)) Then
            ' On last page. There is no "next" to look for
            cmdFindNext.Enabled = False
        ElseIf (txtSearch.Text.Trim() <> "") Then
            cmdFindNext.Enabled = True
        End If
    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... cmdCancel_Click
    ' Purpose...... Close preview screen 
    ' --------------------------------------------------------------
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Hiding keeps the form and its loaded pages; FormClosing, which saves the bounds and
        ' releases the bitmap, does not run here.
        Me.Hide()
    End Sub
#End Region

#Region " Printing Events "
    ' --------------------------------------------------------------
    ' Procedure.... PrintEntireReport
    ' Purpose...... Print the entire report. Code does the same
    '               thing that the non-preview routine does when
    '               it uses the PrintDocument object.
    ' --------------------------------------------------------------
    Private Sub PrintEntireReport()

        ' -- First, setup the input file
        sr = New StreamReader(PrintFile)
        ' Reading line by line mirrors the split in Load, so the third line read corresponds to
        ' Lines(2).
        Dim FirstLine As String = sr.ReadLine  ' Skip blank line
        FirstLine = sr.ReadLine ' Skip Report Header line
        PrtHeader = New PrinterHeading
        PrtHeader.DelimitedData = FirstLine
        ' This look-ahead line is the first one prdEntire_PrintPage handles.
        LastLineRead = sr.ReadLine    ' -- First actual line from print file

        ' -- Second, set up the print job
        prdEntire.DocumentName = "Review Print File"
        ' The dialog's settings, including the chosen printer, drive this job.
        prdEntire.PrinterSettings = dlgPrint.PrinterSettings

        ' Print raises PrintPage for each page before it returns, so the reader stays open for the
        ' whole job and is closed only afterwards.
        prdEntire.Print()              ' -- This process starts going thru
        ' -- the print file, page by page. 
        sr.Close()
        sr.Dispose()

    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... prdEntire_PrintPage
    ' Purpose...... Do pagination (variable number of lines per page)
    '               and printing of print file lines
    ' --------------------------------------------------------------
    Private Sub prdEntire_PrintPage(ByVal sender As Object, _
                    ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                            Handles prdEntire.PrintPage

        Dim Pieces() As String
        Dim NbrLinesOnPage As Integer
        Dim hdc As IntPtr

        Dim CurrSpacing As Integer
        Dim ReportFont As Font

        ' Each page reads the printable rectangle from the printer's device context again and
        ' releases it before drawing.
        hdc = e.Graphics.GetHdc
        HardRect = GetHardRectangle(hdc)
        PageRect = HardRect
        e.Graphics.ReleaseHdc(hdc)

        ' The font is fitted between 12 and 6 points to the current heading width on every page,
        ' since a "^*" line can change the heading.
        PrtFontSize = SetPrinterFontSize(e.Graphics, _
            PrtHeader.Width, PageRect.Width - (2 * LM), "Courier New", 12, 6)
        PrtLH = PrtFont.GetHeight(e.Graphics)
        ReportFont = New Font(PrtFont.FontFamily.Name, _
            PrtFont.Size, PrtFont.Style Or FontStyle.Bold)
        ' After a form feed the page starts without a heading unless a following "^*" line prints
        ' one.
        If (ForceBlankPage = False) Then
            ' Printing a new page. Print the report heading
            Select Case PrtHeader.DelimitedData.Substring(0, 2)
                Case "^*"
                    Print_Heading(e.Graphics, PrtHeader, e.PageSettings.Landscape, False)
                Case "^H"
                    Print_Heading(e.Graphics, PrtHeader, e.PageSettings.Landscape, True)
            End Select
        End If
        CurrSpacing = 1
        ' HasMorePages starts False, so the job ends when the loop reaches end of file without a
        ' break.
        e.HasMorePages = False
        Do
            ' Each pass handles LastLineRead and then reads the next line. Breaks exit before that
            ' read, so the line that did not fit is the first one handled on the next page; "^*"
            ' and "^F" read ahead first, consuming their own line.
            Select Case (LastLineRead & "  ").Substring(0, 2)
                Case "^*"
                    ' Change in report header
                    PrtHeader.DelimitedData = LastLineRead
                    ' A "^*" right after a form feed shares the fresh page. Otherwise it ends the
                    ' page, and the next page's opening heading uses the new DelimitedData.
                    If ForceBlankPage = True Then
                        ' The previous print line was a form feed. '
                        ' Just print the new report heading
                        Print_Heading(e.Graphics, PrtHeader, e.PageSettings.Landscape, False)
                    Else
                        ' Force a page break
                        e.HasMorePages = True
                        LastLineRead = sr.ReadLine()
                        Exit Do
                    End If
                Case "^H"
                    ' This is the same 15-line room rule as in Paginate; the "^H" line is kept and
                    ' printed first on the next page.
                    If (PrtY + (PrtLH * 15)) > PrtBottom Then
                        ' Not enough room left for the column heading and one line
                        e.HasMorePages = True
                        Exit Do
                    Else
                        PrtHeader.DelimitedData = LastLineRead
                        Print_Heading(e.Graphics, PrtHeader, e.PageSettings.Landscape, True)
                    End If
                Case "^F"
                    ' Form Feed
                    ForceBlankPage = True
                    e.HasMorePages = True
                    LastLineRead = sr.ReadLine()
                    ' In this handler only a form feed advances the heading's page number.
                    PrtHeader.Page += 1
                    Exit Do
                Case "^B"
                    ' Bold the next line
                    PrintBold = True
                Case "^-", "^_"
                    ' Draw a horizontal line
                    If (PrtY + (ReportFont.Height * CurrSpacing)) < (PrtBottom) Then
                        e.Graphics.DrawLine(Pens.Black, LM, CInt(PrtY), PageRect.Width - LM, CInt(PrtY))
                        PrtY += 4
                    End If
                Case "^R"
                    ' Change spacing to next line
                    CurrSpacing = LastLineRead.Substring(2)
                Case "W^"
                    ' Print word wrapped text
                    Pieces = Split(LastLineRead, "^&^")
                    Pieces(3) = Pieces(3).Replace("^^", vbCrLf).Replace("T^A^B", vbTab)
                    If (PrintBold = True) Then
                        ' As in Paginate, the False call counts lines and the True call draws. A
                        ' block that does not fit stays in LastLineRead, and PrintBold stays set,
                        ' so it prints bold at the top of the next page.
                        NbrLinesOnPage = PrintWordWrappedText(e.Graphics, _
                            Pieces(3), LM + CInt(e.Graphics.MeasureString(" ", ReportFont).Width _
                            * Val(Pieces(1))), Val(Pieces(2)), ReportFont, False, 0, 32767)

                        If (PrtY + (ReportFont.Height * NbrLinesOnPage)) < (PrtBottom) Then
                            PrintWordWrappedText(e.Graphics, _
                                            Pieces(3), LM + CInt(e.Graphics.MeasureString(" ", ReportFont).Width _
                                            * Val(Pieces(1))), Val(Pieces(2)), ReportFont, True, 0, 32767)
                        Else
                            e.HasMorePages = True
                            Exit Do
                        End If
                    Else
                        NbrLinesOnPage = PrintWordWrappedText(e.Graphics, _
                            Pieces(3), LM + CInt(e.Graphics.MeasureString(" ", PrtFont).Width _
                            * Val(Pieces(1))), Val(Pieces(2)), PrtFont, False, 0, 32767)

                        If (PrtY + (PrtLH * NbrLinesOnPage)) < (PrtBottom) Then
                            PrintWordWrappedText(e.Graphics, _
                                            Pieces(3), LM + CInt(e.Graphics.MeasureString(" ", PrtFont).Width _
                                            * Val(Pieces(1))), Val(Pieces(2)), PrtFont, True, 0, 32767)
                        Else
                            e.HasMorePages = True
                            Exit Do
                        End If
                    End If
                    ' Not printing any more words, reset bold
                    PrintBold = False
                Case Else
                    If PrintBold = True Then
                        ' PrintBold is not cleared on this break, so the line is still bold when
                        ' the next page prints it.
                        If (PrtY + (ReportFont.Height * CurrSpacing)) > (PrtBottom) Then
                            ' Scrolled past the bottom. Force a page break
                            e.HasMorePages = True
                            Exit Do
                        End If
                        e.Graphics.DrawString(LastLineRead, ReportFont, Brushes.Black, LM + 5, PrtY)
                        PrtY += ReportFont.Height
                        PrintBold = False
                    Else
                        If (PrtY + (PrtLH * CurrSpacing)) > (PrtBottom) Then
                            ' Scrolled past the bottom. Force a page break
                            e.HasMorePages = True
                            Exit Do
                        End If
                        e.Graphics.DrawString(LastLineRead, PrtFont, Brushes.Black, LM + 5, PrtY)
                        PrtY += PrtLH
                    End If
                    CurrSpacing = 1
            End Select
            ' The end-of-file test follows the line just handled, so the last line is printed
            ' before the loop ends.
            If sr.EndOfStream Then
                Exit Do
            End If
            ' The form-feed flag lasts until one line of the new page has been handled, which
            ' covers a "^*" line that opens it.
            ForceBlankPage = False
            LastLineRead = sr.ReadLine()
        Loop

    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... prdPages_PrintPage
    ' Purpose...... Print a range of pages from the report
    ' --------------------------------------------------------------
    Private Sub prdPages_PrintPage(ByVal sender As Object, _
                     ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                       Handles prdPages.PrintPage

        Dim Pieces() As String
        Dim I As Integer
        Dim FirstLine As Integer
        Dim LastLine As Integer
        Dim hdc As IntPtr
        Dim CurrSpacing As Integer
        Dim ReportFont As Font

        ' As in prdEntire_PrintPage, the printable rectangle comes from this page's device
        ' context.
        hdc = e.Graphics.GetHdc
        HardRect = GetHardRectangle(hdc)
        PageRect = HardRect
        e.Graphics.ReleaseHdc(hdc)

        ' Stored ranges are printed, so printed page breaks match the preview's rather than the
        ' whole-report breaks found while streaming.
        Pieces = Split(Pages(NextPage), "^!^")
        PrtHeader.DelimitedData = Pieces(0)
        FirstLine = Val(Pieces(1))
        LastLine = Val(Pieces(2))
        ' The heading page number is one-based, as in ShowPage.
        PrtHeader.Page = NextPage + 1
        ' Advancing here makes each PrintPage event take the next stored page.
        NextPage += 1

        PrtFontSize = SetPrinterFontSize(e.Graphics, _
            PrtHeader.Width, PageRect.Width - (2 * LM), "Courier New", 12, 6)
        PrtLH = PrtFont.GetHeight(e.Graphics)

        ReportFont = New Font(PrtFont.FontFamily.Name, _
            PrtFont.Size, PrtFont.Style Or FontStyle.Bold)

        ' As in ShowPage, a page whose stored header starts with "^F" gets no report heading.
        If PrtHeader.DelimitedData.Substring(0, 2) <> "^F" Then
            Print_Heading(e.Graphics, PrtHeader, e.PageSettings.Landscape, False)
        End If

        CurrSpacing = 1
        ' HasMorePages is set True up front and cleared below once the range or the page list runs
        ' out.
        e.HasMorePages = True
        For I = FirstLine To LastLine

            Select Case (Lines(I) & "  ").Substring(0, 2)
                Case "^F"
                    ' Form feed: the printed page is already a new one
                Case "^H"
                    PrtHeader.DelimitedData = Lines(I)
                    Print_Heading(e.Graphics, PrtHeader, e.PageSettings.Landscape, True)
                Case "^B"
                    ' Bold the next line
                    PrintBold = True
                Case "^-", "^_"
                    ' Draw a horizontal line
                    e.Graphics.DrawLine(Pens.Black, LM, CInt(PrtY), PageRect.Width - LM, CInt(PrtY))
                    PrtY += 4
                Case "^R"
                    ' Change spacing to next line
                Case "W^"
                    ' Print word wrapped text
                    Pieces = Split(Lines(I), "^&^")
                    Pieces(3) = Pieces(3).Replace("^^", vbCrLf).Replace("T^A^B", vbTab)
                    ' No room check or counting pass is made, since the stored range already fixed
                    ' the page contents.
                    If (PrintBold = True) Then
                        PrintWordWrappedText(e.Graphics, Pieces(3), _
                            LM + CInt(e.Graphics.MeasureString(" ", ReportFont).Width * _
                                Val(Pieces(1))), _
                            Val(Pieces(2)), ReportFont, True, 0, 32767)
                    Else
                        PrintWordWrappedText(e.Graphics, Pieces(3), _
                            LM + CInt(e.Graphics.MeasureString(" ", PrtFont).Width * _
                                Val(Pieces(1))), _
                            Val(Pieces(2)), PrtFont, True, 0, 32767)
                    End If
                    PrintBold = False
                Case Else
                    If PrintBold = True Then
                        e.Graphics.DrawString(Lines(I), ReportFont, Brushes.Black, LM + 5, PrtY)
                        PrtY += ReportFont.Height
                        PrintBold = False
                    Else
                        e.Graphics.DrawString(Lines(I), PrtFont, Brushes.Black, LM + 5, PrtY)
                        PrtY += PrtLH
                    End If
                    CurrSpacing = 1
            End Select
        Next

        ' If the next page is past the end of the print range,
        ' signal the end of the printing
        If NextPage > dlgPrint.PrinterSettings.ToPage - 1 OrElse NextPage >= Pages.Count Then
            ' FromPage 3 and ToPage 4 give NextPage 2: index 2 prints as page 3 and index 3 as
            ' page 4, after which NextPage 4 > 3 ends the job. The Pages.Count test stops a range
            ' that runs past the last page.
            e.HasMorePages = False
        End If

    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... cmdPrint_Click
    ' Purpose...... Call dialog that will control the printing
    '               process. Decide whether to print the entire
    '               report or only specified range of pages
    ' --------------------------------------------------------------
    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        ' The dialog is bound to prdEntire and shares its printer settings, so the range the user
        ' picks is read back from them.
        With Me.dlgPrint
            .Document = Me.prdEntire
            .PrinterSettings = prdEntire.PrinterSettings
            ' Any range other than AllPages goes through the stored page list using FromPage and
            ' ToPage; Selection sets both to the page shown.
            .AllowSelection = True
            .AllowSomePages = True
            .UseEXDialog = True
            .AllowPrintToFile = False
            If .ShowDialog <> Windows.Forms.DialogResult.OK _
                    Then Exit Sub
        End With

        ' Check user choices
        If Me.dlgPrint.PrinterSettings.PrintRange = Printing.PrintRange.AllPages _
            Then
            ' Print all pages in file
            PrintEntireReport()
        Else
            ' Print a page range
            Me.prdPages.DocumentName = "Review Print File"
            ' Page ranges print through prdPages from the stored page list, while all pages stream
            ' the file through prdEntire.
            Me.prdPages.PrinterSettings = Me.dlgPrint.PrinterSettings
            If Me.dlgPrint.PrinterSettings.PrintRange = Printing.PrintRange.Selection Then
                ' Selection prints only the page on view; the combo index is zero-based, so index
                ' 4 becomes pages 5 to 5.
                Me.dlgPrint.PrinterSettings.FromPage = cboPage.SelectedIndex + 1
                Me.dlgPrint.PrinterSettings.ToPage = cboPage.SelectedIndex + 1
            End If

            ' -- Set starting page # (0 based)
            Me.NextPage = Me.dlgPrint.PrinterSettings.FromPage - 1
            ' A FromPage below 1 is clamped to the first stored page.
            If Me.NextPage < 0 Then
                Me.NextPage = 0
            End If
            Me.prdPages.Print() ' -- go to the PrintPage event
        End If

    End Sub
#End Region

    ' =================================================================
    ' * Special Events for Preview Screen *
    ' =================================================================
#Region " Preview Events "
    ' --------------------------------------------------------------
    ' Procedure.... cmdPgFirst_Click
    ' Purpose...... Preview first page
    ' --------------------------------------------------------------
    Private Sub cmdPgFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPgFirst.Click
        ' The index change redraws the page and sets the buttons through SelectedIndexChanged.
        cboPage.SelectedIndex = 0
        cmdPgPrev.Enabled = False
    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... cmdPgLast_Click
    ' Purpose...... Preview last page
    ' --------------------------------------------------------------
    Private Sub cmdPgLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPgLast.Click
        ' On a one-page report this selects index 0.
        cboPage.SelectedIndex = Pages.Count - 1
        cmdPgNext.Enabled = False
    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... cmdPgPrev_Click
    ' Purpose...... Preview previous page
    ' --------------------------------------------------------------
    Private Sub cmdPgPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPgPrev.Click
        ' The guard keeps the index from dropping below 0.
        If cboPage.SelectedIndex > 0 Then cboPage.SelectedIndex -= 1
    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... cmdPgNext_Click
    ' Purpose...... Preview next page
    ' --------------------------------------------------------------
    Private Sub cmdPgNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPgNext.Click
        If cboPage.SelectedIndex < Pages.Count - 1 Then cboPage.SelectedIndex += 1
    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... cmdZoomOut_Click
    ' Purpose...... Zoom out one level
    ' --------------------------------------------------------------
    Private Sub cmdZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdZoomOut.Click

        ' Index 0 is the smallest zoom, so there is nothing further out.
        If ZoomIndex < 1 Then Exit Sub

        ZoomIndex -= 1
        cmdZoomIn.Enabled = True
        ' The button is disabled on reaching index 0 and enabled again by zooming in.
        If ZoomIndex < 1 Then
            cmdZoomOut.Enabled = False
        End If

        Zoom = Zooms(ZoomIndex)
        ' Only the image and font are rescaled; the page ranges found at load time are kept, so
        ' zooming never moves page breaks.
        ResizePicture(picView, True)
        ShowPage(cboPage.SelectedIndex)

    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... cmdZoomIn_Click
    ' Purpose...... Zoom in one level
    ' --------------------------------------------------------------
    Private Sub cmdZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdZoomIn.Click

        ' Zooms has 11 entries, so index 10 is the largest step.
        If ZoomIndex >= Zooms.Count - 1 Then Exit Sub

        ZoomIndex += 1
        cmdZoomOut.Enabled = True
        If ZoomIndex = Zooms.Count - 1 Then
            cmdZoomIn.Enabled = False
        End If

        Zoom = Zooms(ZoomIndex)
        ResizePicture(picView, True)
        ShowPage(cboPage.SelectedIndex)

    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... cmdFind_Click
    ' Purpose...... Search entire report for specified string
    ' --------------------------------------------------------------
    Private Sub cmdFind_Click(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
                                Handles cmdFindFirst.Click, cmdFindNext.Click
        Dim btn As ToolStripButton
        Dim Pieces() As String
        Dim StartLine As Integer
        Dim TargetPage As Integer = -1
        Dim PageNbr As Integer
        Dim TestLine As Integer
        Dim TestCol As Integer
        Dim EndLine As Integer
        Dim StartPg As Integer = 0

        ' Blank search text just redraws the current page, which leaves no highlighting because
        ' ShowPage has nothing to mark.
        If txtSearch.Text.Trim() = "" Then
            ShowPage(cboPage.SelectedIndex)
            Exit Sub
        End If

        ' Both buttons share this handler; the sender's Name decides whether the scan starts at
        ' page 0 or after the current page.
        btn = CType(sender, ToolStripButton)
        If btn.Name = "cmdFindNext" Then
            If (cboPage.SelectedIndex = (Pages.Count() - 1)) Then
                ' On last page. There is no "next" to look for
                Exit Sub
            Else
                StartPg = cboPage.SelectedIndex + 1
            End If
        End If

        ' Pages are scanned in order, ignoring case, and the first page with a match wins. Raw
        ' lines are tested, so a match inside a W^ line selects its page even though ShowPage
        ' marks matches only on plain and bold lines.
        For PageNbr = StartPg To Pages.Count - 1
            Pieces = Split(Pages(PageNbr), "^!^")
            ' PrtHeader is overwritten for each scanned page; ShowPage reloads it from the chosen
            ' page.
            PrtHeader.DelimitedData = Pieces(0)
            StartLine = Val(Pieces(1))
            EndLine = Val(Pieces(2))

            For TestLine = StartLine To EndLine
                TestCol = Lines(TestLine).IndexOf(txtSearch.Text.Trim(), _
                    StringComparison.CurrentCultureIgnoreCase)
                If TestCol > -1 Then
                    TargetPage = PageNbr
                    Exit For
                End If
            Next

            If TargetPage >= 0 Then Exit For
        Next

        If TargetPage >= 0 Then
            ' -- found it!
            If TargetPage = cboPage.SelectedIndex Then
                ' -- required because the repaint is only done if the index changes value
                ShowPage(TargetPage)
            Else
                cboPage.SelectedIndex = TargetPage
            End If
            Exit Sub
        End If
        ' This is reached only when no page from StartPg on has a match, and the current page
        ' stays as it is.
        MessageBox.Show("Search text not found.", "No Match", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... txtSearch_Click
    ' Purpose...... Highlight entire search string
    ' --------------------------------------------------------------
    Private Sub txtSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.Click
        ' Trailing spaces are dropped before all text is selected, so one click readies the box
        ' for a new term.
        txtSearch.Text = RTrim(txtSearch.Text)
        txtSearch.SelectionStart = 0
        txtSearch.SelectionLength = txtSearch.Text.Length
    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... txtSearch_TextChanged
    ' Purpose...... Enable search buttons when text is non-blank
    ' --------------------------------------------------------------
    Private Sub txtSearch_TextChanged(ByVal sender As Object, _
                     ByVal e As System.EventArgs) _
                        Handles txtSearch.TextChanged
        ' Blank text disables both find buttons; Find Next also needs a page after the current
        ' one.
        If txtSearch.Text.Trim() <> "" Then
            cmdFindFirst.Enabled = True
            If (cboPage.SelectedIndex = (Pages.Count() - 1)) Then
                ' On last page. There is no "next" to look for
                cmdFindNext.Enabled = False
            Else
                cmdFindNext.Enabled = True
            End If
        Else
            cmdFindFirst.Enabled = False
            cmdFindNext.Enabled = False
        End If
    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... SetSelection()
    ' Purpose...... Highlight entire search string
    ' --------------------------------------------------------------
    Private Sub SetSelection(ByVal Box As TextBox)
        ' Same trimming and select-all as txtSearch_Click, for any TextBox passed in.
        Box.Text = RTrim(Box.Text)
        Box.SelectionStart = 0
        Box.SelectionLength = Box.Text.Length
    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... ScrollVertical()
    ' Purpose...... Scroll image up or down a specified # points
    ' --------------------------------------------------------------
    Private Sub ScrollVertical(ByVal Delta As Integer)
        ' Scroll image up
        Dim P As Point = pnlView.AutoScrollPosition
        ' AutoScrollPosition reads back as negative offsets but is set with positive ones, so both
        ' are negated; scrolled 100 down it reads -100, and a delta of 15 sets 115.
        P.Y = P.Y * -1 + Delta
        P.X = P.X * -1
        pnlView.AutoScrollPosition = P

    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... ScrollHorizontal()
    ' Purpose...... Scroll image left or right a specified # points
    ' --------------------------------------------------------------
    Private Sub ScrollHorizontal(ByVal Delta As Integer)
        ' Scroll image left or right
        Dim P As Point = pnlView.AutoScrollPosition
        ' Same negation as ScrollVertical, keeping the vertical offset unchanged.
        P.X = P.X * -1 + Delta
        P.Y = P.Y * -1
        pnlView.AutoScrollPosition = P
    End Sub
    ' --------------------------------------------------------------
    ' Procedure.... frmPrintPreview_MouseWheel
    ' Purpose...... Allow user to scroll with mouse wheel
    ' --------------------------------------------------------------
    Private Sub frmPrintPreview_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                        Handles MyBase.MouseWheel
        ' Scroll the image
        ScrollVertical(If(e.Delta < 0, 25, -25))
    End Sub

    ''' <summary>
    ''' Makes the report tool strip and the page image visible.
    ''' </summary>
    Private Sub cmdReport_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        stripReport.Visible = True
        picView.Visible = True
    End Sub

#End Region

End Class
