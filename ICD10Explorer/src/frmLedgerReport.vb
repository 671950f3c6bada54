' Builds a ledger diagnosis report for a date range and a set of checked doctors, and shows it in
' a print preview. The OK handler validates the input, then GenerateReport runs three steps in
' order. GetDiagnoses reads the ledger file on a BackgroundWorker into RptDxs, while the UI thread
' polls until RunWorkerCompleted clears StillGettingRptDxs. SortDiagnoses turns RptDxs into keyed
' lines in SortedDx. PrintReport writes the report file, collecting ICD-10 approximation codes
' into Dx10s and listing them at the end. ReportCancelled is set by Cancel or closing the form,
' and is polled by the worker loop, the sort and the print loops so each stops early.
#Region "Imports"

Imports System.Windows.Forms
Imports EVDATO
Imports EVDATO.Dates

#End Region

Public Class frmLedgerReport

#Region "Private Variables"

    ''' <summary>
    ''' Set False only after a report has been previewed, and True by the Cancel button.
    ''' </summary>
    Private Cancelled As Boolean
    ''' <summary>
    ''' One entry per distinct diagnosis code found in range, keyed by the code text; cleared at the
    ''' start of each GetDiagnoses run and filled by the worker.
    ''' </summary>
    Private RptDxs As New Dictionary(Of String, RptDx)
    ''' <summary>
    ''' ICD-10 codes taken from the ICD-9 approximations during PrintReport; each code is stored
    ''' once and the list is printed sorted after the main report.
    ''' </summary>
    Private Dx10s As New List(Of String)
    ''' <summary>
    ''' Tab-separated report lines built by SortDiagnoses; the first field is a sort key, so a plain
    ''' string sort gives the report order.
    ''' </summary>
    Private SortedDx As New List(Of String)
    ''' <summary>
    ''' Runs bgw_DoWork off the UI thread; its progress and completion events update the form and
    ''' end the polling loop in GetDiagnoses.
    ''' </summary>
    Private WithEvents bgw As New System.ComponentModel.BackgroundWorker
    Private StillGettingRptDxs As Boolean       '* Flag set when getting report diagnoses
    Private RptDxsStatus As Boolean             '* true if successful; false if not
    ''' <summary>
    ''' Polled by the worker loop, SortDiagnoses and PrintReport so that Cancel or closing the form
    ''' stops them; also makes RunWorkerCompleted mark the run failed without any message.
    ''' </summary>
    Private ReportCancelled As Boolean
    ''' <summary>
    ''' Comma-terminated list of checked doctor IDs, for example "01,03,"; the worker matches record
    ''' doctor IDs against it, and PrintReport strips the last comma.
    ''' </summary>
    Private Doctors As String
    Private DebugBadRcpl As String = ""
    Private DebugGoodRcpl As String = ""

#End Region


#Region "Form Events"


    ''' <summary>
    ''' Trims trailing spaces and selects the whole date so that typing replaces it rather than
    ''' appending.
    ''' </summary>
    Private Sub DateRange_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFrom.GotFocus, txtTo.GotFocus
        Dim TextBox As TextBox
        TextBox = CType(sender, TextBox)
        TextBox.Text = TextBox.Text.TrimEnd(" "c)
        TextBox.SelectionStart = 0
        TextBox.SelectionLength = TextBox.Text.Length
    End Sub

    ''' <summary>
    ''' A blank box passes validation and is reported later by cmdOk_Click; a non-blank entry whose
    ''' parse comes back empty cancels the event, which keeps focus in the box.
    ''' </summary>
    Private Sub DateRange_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFrom.Validating, txtTo.Validating

        'parse and validate the date
        Dim HadText As Boolean
        Dim DateBox As TextBox
        DateBox = CType(sender, TextBox)
        HadText = True
        If DateBox.Text.Trim = "" Then
            HadText = False
        End If
        ' The box shows the parsed form, so the text that cmdOk_Click later checks with IsDate is
        ' this result.
        DateBox.Text = EVDATO.Dates.DC_ParseDate(DateBox.Text)
        If HadText = True Then
            If DateBox.Text = "" Then
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Collects every input problem into one message before doing anything, then disables both
    ''' buttons while the report is built so it cannot be started twice.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        '
        Dim ErrMsg As String
        Dim PrintForm As frmPrintPreviewNoChart
        '
        PrintForm = New frmPrintPreviewNoChart
        '
        ErrMsg = ""
        'validate dates
        If IsDate(txtFrom.Text) = False Then
            ErrMsg += "Invalid From Date" & vbNewLine
        End If
        If IsDate(txtTo.Text) = False Then
            ErrMsg += "Invalid To Date" & vbNewLine
        End If
        If (IsDate(txtFrom.Text) = True) And (IsDate(txtTo.Text) = True) Then
            If CDate(txtFrom.Text) > CDate(txtTo.Text) Then
                ErrMsg += "'From' date cannot be later than 'To' date." & vbNewLine
            End If
        End If
        '
        'get the doctors
        Doctors = ""
        ' Each checked doctor adds its ID and a comma, so selecting doctors 01 and 03 gives
        ' "01,03,"; an empty string means none are checked.
        Dim LVI As ListViewItem
        For Each LVI In lvwDoctors.Items
            If LVI.Checked = True Then
                Doctors += LVI.Text + ","
            End If
        Next
        If Doctors = "" Then
            ErrMsg += "You have not selected any doctors for the report." & vbNewLine
        End If
        '
        'display error message if anything has gone wrong
        If ErrMsg <> "" Then
            MessageBox.Show("Please correct the following problem(s):" & vbNewLine & vbNewLine & ErrMsg, "Problems Found", MessageBoxButtons.OK)
            Exit Sub
        End If
        '
        cmdCancel.Enabled = False
        cmdOk.Enabled = False
        ' GenerateReport returns False on a failed or cancelled read, on an empty result or on a
        ' cancelled print, and the buttons are re-enabled so the user can try again.
        Cursor.Current = Cursors.WaitCursor
        '
        If Not GenerateReport() Then
            Cursor.Current = Cursors.Default
            cmdCancel.Enabled = True
            cmdOk.Enabled = True
            Exit Sub
        End If
        '
        Cursor.Current = Cursors.Default

        ' Cancel or a form close during generation sets this flag, and then no preview is shown.
        If Me.ReportCancelled = True Then Exit Sub

        ' The same path that PrintReport writes to, built from the data path and port number.
        PrintForm.PrintFile = General.DataPath & "ICD10ExplorerLedgerReport" & General.PortNumber & ".Prt"


        PrintForm.ShowDialog()
        PrintForm.Dispose()
        ' After the preview closes, the form is hidden rather than closed.
        Cancelled = False
        Me.Hide()

    End Sub

    ''' <summary>
    ''' The flag tells any running worker loop, sort or print to stop, and hiding the form ends the
    ''' dialog.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.ReportCancelled = True
        Me.Cancelled = True
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Stops a worker that is still reading the ledger when the form closes.
    ''' </summary>
    Private Sub frmLedgerReport_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.ReportCancelled = True
    End Sub

    Private Sub frmLedgerReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Only the To date gets a default of today; the From date is left for the user.
        Me.txtTo.Text = Format(Now, "MM/dd/yyyy")
        Me.SetDoctors()

    End Sub

#End Region


#Region "Background Worker Events"


    ''' <summary>
    ''' Raised on the UI thread, which the DoEvents loop in GetDiagnoses keeps pumping while the
    ''' worker runs.
    ''' </summary>
    Private Sub bgw_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgw.ProgressChanged

        'update progress bar
        Me.pbar1.Value = e.ProgressPercentage
        Me.lblProgress.Text = e.ProgressPercentage & " Percent"

    End Sub

    ''' <summary>
    ''' Clearing StillGettingRptDxs first ends the wait loop in GetDiagnoses whatever the outcome;
    ''' RptDxsStatus, which starts True, is set False for a user cancel, a cancelled run or an
    ''' error.
    ''' </summary>
    Private Sub bgw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted

        Me.StillGettingRptDxs = False

        'Is the user request a cancel the job?
        If Me.ReportCancelled = True Then
            Me.RptDxsStatus = False
            Exit Sub
        End If

        'Check to see if error has occurred or if user has canceled
        If e.Cancelled = True Then
            ' An exception thrown in bgw_DoWork, such as the file-open failure, arrives here in
            ' e.Error and is shown to the user.
            MessageBox.Show("Cancelled", "Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.RptDxsStatus = False
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, "Problem Occurred", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.RptDxsStatus = False
        Else

            'Done as Planned
            Me.pbar1.Value = 100
            Me.lblProgress.Text = "100 Percent"
            MessageBox.Show("Completed.", "Completed", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub


#End Region


#Region "My Functions / Subs"


    ''' <summary>
    ''' Fills the doctor list from the practice file; each line starting with "M" whose character
    ''' 108 is not "D" becomes a checked item, so by default every doctor is included.
    ''' </summary>
    Private Sub SetDoctors()
        '
        Dim DrID As String
        Dim LastName As String
        Dim FirstName As String
        Dim LVI As ListViewItem = Nothing
        '
        Dim DoctorsFS As System.IO.FileStream
        Dim SR As System.IO.StreamReader
        Dim s As String
        '
        Try
            ' Opened read-only with FileShare.ReadWrite, so the file can be read while other
            ' processes hold it open for writing.
            DoctorsFS = New IO.FileStream(General.DataPath & "Prac" & General.Practice & ".txt", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        Catch ex As Exception
            MessageBox.Show("Unable to load doctor list " & vbNewLine & vbNewLine & ex.Message)
            Exit Sub
        End Try
        '
        Try
            SR = New IO.StreamReader(DoctorsFS)
        Catch ex As Exception
            MessageBox.Show("Unable to load doctor list " & vbNewLine & vbNewLine & ex.Message)
            Exit Sub
        End Try
        '
        While SR.EndOfStream = False
            '
            s = SR.ReadLine
            ' Padding lets a blank or short line be read like the others.
            s = s.Replace(Chr(0), "").PadRight(108)
            '
            If s.Substring(0, 1) = "M" Then
                ' Lines with "D" in the last padded position are skipped and never listed.
                If s.Substring(107, 1) <> "D" Then
                    '
                    'we just got a doctor to add to the list view control
                    '
                    DrID = s.Substring(1, 2)
                    ' Fixed columns: ID in characters 2 and 3, last name in 4 to 28 and first name
                    ' in 29 to 40, with the names trimmed.
                    LastName = s.Substring(3, 25).Trim
                    FirstName = s.Substring(28, 12).Trim
                    '
                    LVI = New ListViewItem
                    ' The item text is the doctor ID; cmdOk_Click builds the Doctors list from it.
                    LVI.Text = DrID
                    LVI.SubItems.Add(LastName & ", " & FirstName)
                    LVI.Checked = True
                    '
                    lvwDoctors.Items.Add(LVI)
                    '
                End If
            End If
        End While
        SR.Close()

    End Sub

    ''' <summary>
    ''' Unchecks every doctor, which leaves cmdOk_Click reporting that none are selected until some
    ''' are checked again.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClear.Click

        Dim LVI As ListViewItem
        For Each LVI In Me.lvwDoctors.Items
            LVI.Checked = False
        Next

    End Sub

    ''' <summary>
    ''' The steps must run in this order, because SortDiagnoses reads RptDxs filled by GetDiagnoses
    ''' and PrintReport reads SortedDx.
    ''' </summary>
    Private Function GenerateReport() As Boolean

        'Get all the diagnoses used in the report.
        If GetDiagnoses() = False Then Return False

        'Sort the report diagnoses 
        SortDiagnoses()

        'Print the report
        If PrintReport() = False Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Starts the worker and blocks here, sleeping 100 ms and pumping messages each pass, so that
    ''' progress events, the Cancel button and the completion event are all still handled.
    ''' </summary>
    Private Function GetDiagnoses() As Boolean
        '
        'Start the background process and wait.
        '
        'Setup the progress bar and go to 1
        lblProgress.Visible = True
        Me.pbar1.Value = 0
        Me.pbar1.Visible = True
        '
        Me.RptDxs.Clear()
        ' Both flags are set before the worker starts; the completion handler clears the first and
        ' may clear the second.
        StillGettingRptDxs = True
        RptDxsStatus = True
        bgw.WorkerReportsProgress = True
        ' The worker gets the dates as text, since it may not read the text boxes itself.
        bgw.RunWorkerAsync(New String() {txtFrom.Text, txtTo.Text})
        ' Exits only when bgw_RunWorkerCompleted sets StillGettingRptDxs to False.
        While StillGettingRptDxs = True
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        End While
        '
        Return RptDxsStatus
        '
    End Function

    ''' <summary>
    ''' Scans the ledger line by line and records each diagnosis code on qualifying records in
    ''' RptDxs, counting distinct accounts per code and keeping the latest service date.
    ''' </summary>
    Private Sub bgw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw.DoWork

        Dim Account As String
        Dim CharactersRead As Long = 0
        Dim DxAcct As New List(Of String)
        Dim RptDx As RptDx
        Dim Codes(3) As String
        Dim FS As IO.FileStream
        Dim LedgerFileInfo As IO.FileInfo
        Dim FileSize As Long
        ' These dates, handed on by GetDiagnoses, were validated by cmdOk_Click before the worker
        ' starts.
        Dim DateFrom As Date = CDate(e.Argument(0))
        Dim DateTo As Date = CDate(e.Argument(1))
        Dim SR As IO.StreamReader
        Dim Progress As Integer
        Dim PreviousProgress As Integer = 0
        Dim S As String
        Dim ServDateStr As String
        Dim ServDate As Date

        '
        ' 1        2          3          4          5          6         7
        '1234567890123456789012345678901234567890123456789012345678901234567890
        '
        'Create a worker object to manage those variables between the cooperative multiprocessing steps.
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        'Open up the .txt version of the Ledger.
        Try
            ' Open failures are rethrown as ArgumentException, so they reach RunWorkerCompleted as
            ' e.Error with the file path in the message.
            FS = New IO.FileStream(General.DataPath & "Rcpl" & General.Practice & ".txt", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        Catch ex As Exception
            Throw New System.ArgumentException("Unable to open " & General.DataPath & "Rcpl" & General.Practice & ".txt" & vbNewLine & vbNewLine & ex.Message)
        End Try
        '
        Try
            SR = New IO.StreamReader(FS)
        Catch ex As Exception
            Throw New System.ArgumentException("Unable to open " & General.DataPath & "Rcpl" & General.Practice & ".txt" & vbNewLine & vbNewLine & ex.Message)
        End Try

        'Header is 250 bytes.  Subtract this from the total size of the file to get
        'the total number of bytes in the body of the file.  Rcpl records are 249 bytes
        'long.  So take the total size, less the 250 bytes, divide by 249 and you get 
        'the number of ledger cards.
        LedgerFileInfo = New IO.FileInfo(General.DataPath & "Rcpl" & General.Practice & ".txt")
        ' The byte length is used only as the divisor for the progress percentage.
        FileSize = LedgerFileInfo.Length()

        'Get Diagnosis Codes Between the Two Dates
        '
        'Loop through the file.  Keep a running total of the number of characters read.
        'Update the progress bar as necessary.
        '
        Do Until SR.EndOfStream

            'If application has been closed, we exit.
            If Me.ReportCancelled = True Then Exit Do

            ' ReadLine removes the line terminator, so S holds just the record's characters.
            S = SR.ReadLine()
            DebugBadRcpl = S

            ' CharactersRead drives the progress percentage only. Line terminators are not counted,
            ' so the total stays below FileSize.
            CharactersRead += S.Length
            ' Embedded null characters are dropped before the length check and column reads, which
            ' shifts later columns left on any line that contains them.
            S = S.Replace(Chr(0), "")

            ' Shorter lines, such as the header or any partial record, are skipped entirely, and
            ' so are their progress updates.
            If S.Length >= 254 Then

                ' For example, 50000 characters read of a 200000-byte file gives Int(25.0) = 25; a
                ' report is sent only when the whole percentage changes.
                Progress = Int(CharactersRead / FileSize * 100)
                If Progress < 101 And Progress <> PreviousProgress Then
                    PreviousProgress = Progress
                    worker.ReportProgress(Progress)
                End If


                'Only read diagnosis from the doctor records.
                If S.Substring(17, 1) = "C" Then

                    ' Doctor ID in characters 28 and 29 is looked up as a substring of the
                    ' comma-terminated Doctors list.
                    If Doctors.IndexOf(S.Substring(27, 2)) <> -1 Then

                        'This record is from a selected doctor.  Get the account number
                        'and if not already gotten, get the diagnosis code(s).
                        Account = S.Substring(0, 6)

                        'Parse the date and see if it is within the date range.  If so,
                        'get the dxs.
                        ServDateStr = Dates.YMD_MDCY(S.Substring(6, 6))
                        ' The six-character date in characters 7 to 12 is converted by
                        ' Dates.YMD_MDCY, and lines whose result is not a date are skipped.
                        If IsDate(ServDateStr) = True Then
                            ServDate = CDate(ServDateStr)
                            If ServDate >= DateFrom Then
                                If ServDate <= DateTo Then
                                    ' Before this date the four code slots are read as
                                    ' five-character codes; from it on, two more characters from
                                    ' columns 229 to 236 are appended to each slot.
                                    If ServDate < CDate("10/01/2015") Then
                                        Codes(0) = S.Substring(107, 5).Trim
                                        Codes(1) = S.Substring(112, 5).Trim
                                        Codes(2) = S.Substring(117, 5).Trim
                                        Codes(3) = S.Substring(210, 5).Trim
                                    Else
                                        ' For example, slot text "A1234" with extension "56" gives
                                        ' "A123456"; the Trim removes padding when either part is
                                        ' blank.
                                        Codes(0) = (S.Substring(107, 5) & S.Substring(228, 2)).Trim
                                        Codes(1) = (S.Substring(112, 5) & S.Substring(230, 2)).Trim
                                        Codes(2) = (S.Substring(117, 5) & S.Substring(232, 2)).Trim
                                        Codes(3) = (S.Substring(210, 5) & S.Substring(234, 2)).Trim
                                    End If
                                    'Loop through the four codes.  
                                    For ictr = 0 To 3
                                        ' Empty slots are ignored, and for pre-switch services any
                                        ' code starting with "S" is also ignored.
                                        If Codes(ictr) = "" Then Continue For
                                        If ServDate < CDate("10/01/2015") Then
                                            If Codes(ictr).Substring(0, 1) = "S" Then Continue For
                                        End If
                                        If RptDxs.ContainsKey(Codes(ictr)) = True Then
                                            'Count each account only once per diagnosis code
                                            If DxAcct.Contains(Account & Codes(ictr)) = False Then
                                                ' DxAcct holds account-and-code pairs, for example
                                                ' "000123" plus "4019" as "0001234019", so repeat
                                                ' visits by one account add nothing to that code's
                                                ' count.
                                                RptDx = RptDxs(Codes(ictr))
                                                RptDx.Count += 1
                                                DxAcct.Add(Account & Codes(ictr))
                                            End If
                                            'Update the most recent date if necessary
                                            If ServDate > RptDxs(Codes(ictr)).MostRecent Then
                                                ' MostRecent is updated for every qualifying record,
                                                ' even when the account was already counted.
                                                RptDxs(Codes(ictr)).MostRecent = ServDate
                                            End If
                                        Else
                                            ' A first sighting starts the count at 1 and records
                                            ' the account so later records for it are not counted
                                            ' again.
                                            RptDx = New RptDx
                                            RptDx.Count = 1
                                            RptDx.Code = Codes(ictr)
                                            RptDx.MostRecent = ServDate
                                            ' The ICD10 flag depends only on the date of the first
                                            ' record that created the entry.
                                            If ServDate >= CDate("10/01/2015") Then
                                                RptDx.ICD10 = True
                                            End If
                                            RptDxs.Add(Codes(ictr), RptDx)
                                            DxAcct.Add(Account & Codes(ictr))
                                        End If
                                    Next

                                    DebugGoodRcpl = S

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Loop

        SR.Close()
        SR.Dispose()

    End Sub

    ''' <summary>
    ''' Builds a sort key from a 6-digit frequency part and the code padded or cut to 7 characters;
    ''' codes longer than 7 characters are shortened in the key.
    ''' </summary>
    Private Sub SortDiagnoses()
        '
        Dim frqstring As String
        Dim sortkey As String = ""

        For Each kvp As KeyValuePair(Of String, RptDx) In Me.RptDxs

            If Me.ReportCancelled = True Then Exit For

            Dim RptDx As RptDx

            RptDx = kvp.Value
            If chkSort.Checked = True Or chkTop80.Checked = True Then
                ' Subtracting from 999999 makes higher counts sort first: a count of 12 gives
                ' "999987", which sorts before a count of 3 at "999996".
                frqstring = (999999 - RptDx.Count).ToString("000000")
                sortkey = frqstring & (kvp.Key & "       ").Substring(0, 7)
            Else
                ' With a constant frequency part, the order is alphabetical by code.
                sortkey = "000000" & (kvp.Key & "       ").Substring(0, 7)
            End If

            ' Fields after the key are the account count, the most recent date and "10" or "9";
            ' PrintReport splits on tabs and reads them by position.
            Me.SortedDx.Add(sortkey & vbTab & RptDx.Count & vbTab & RptDx.MostRecent.ToString("MM/dd/yyyy") & vbTab & (If(RptDx.ICD10 = True, "10", "9")))

        Next

        ' An ordinal string sort is enough because every key has the same 13-character width.
        SortedDx.Sort()

    End Sub

    ''' <summary>
    ''' Writes the report file line by line, including description lookups and ICD-9-to-ICD-10
    ''' approximations; it returns False if nothing was found or the run was cancelled.
    ''' </summary>
    Private Function PrintReport() As Boolean
        '
        Dim SW As System.IO.StreamWriter
        Dim line As String = ""
        Dim la() As String
        Dim ProgressCount As Integer
        Dim Dx As String
        Dim DxDesc As String = ""
        Dim GemData As String
        Dim GemDataLine As String
        Dim GemDatas() As String

        ' No file is written in this case, so cmdOk_Click shows no preview.
        If Me.SortedDx.Count = 0 Then
            MessageBox.Show("The ledger contains no diagnosis codes for the requested date range and/or doctors.", "No Diagnosis Codes Found", MessageBoxButtons.OK)
            Return False
        End If

        ' The path matches the one cmdOk_Click hands to the preview form.
        SW = New System.IO.StreamWriter(General.DataPath & "ICD10ExplorerLedgerReport" & General.PortNumber & ".Prt")
        ' The preview splits the file at vbCrLf, whatever line end the platform writes.
        SW.NewLine = vbCrLf
        SW.WriteLine("M/D Prt")
        SW.WriteLine("^*^^Ledger Diagnosis Report^^For " & Me.txtFrom.Text & " To " & Me.txtTo.Text & If(Me.chkSort.Checked = True, " (Sorted)", "") & If(Me.chkTop80.Checked = True, " (Top 80)", "") & "^^^^^^122^^" & General.Practice & "^^" & General.PortNumber & "^^" & Now.ToString("MM/dd/yyyy"))

        ' Removes the trailing comma; cmdOk_Click guarantees the list is not empty.
        Doctors = Doctors.Substring(0, Doctors.Length - 1)
        la = Split(Doctors, ",")
        SW.WriteLine(" ")
        SW.WriteLine("^B")
        ' All doctors are reported when the number of selected IDs equals the number of list
        ' items.
        If la.Count = Me.lvwDoctors.Items.Count Then
            SW.WriteLine("Report generated for all doctors.")
        Else
            SW.WriteLine("Report restricted to the following doctors:")
            SW.WriteLine("    " & Doctors)
        End If
        SW.WriteLine(" ")

        For Each line In Me.SortedDx

            If Me.ReportCancelled = True Then Exit For

            'go through each line
            la = Split(line, vbTab)

            ' Skips the six-digit frequency part of the key; the trim removes the padding added in
            ' SortDiagnoses.
            Dx = la(0).Substring(6).Trim

            'Only valid dx codes are three or more characters in length
            If Dx.Length >= 3 Then

                ' Only codes of three or more characters count toward the Top 80 limit, so the
                ' limit is 80 printed codes.
                ProgressCount += 1
                If chkTop80.Checked = True And ProgressCount > 80 Then
                    Exit For
                End If

                ' The separator line chosen depends on the From date, not on the date of each
                ' code.
                If CDate(Me.txtFrom.Text) >= CDate("10/01/2015") Then
                    SW.WriteLine(" ")
                Else
                    SW.WriteLine("^-")
                End If
                SW.WriteLine("^B")
                ' For example, a line keyed "999987E11    " gives the code "E11", its account
                ' count and its latest date.
                SW.WriteLine("Diagnosis: " & (If(la(3) = "10", FormatICD10(Dx), Dx)) & ",  Accounts " & la(1) & ", Most Recent Service Date " & la(2))

                If la(3) = "10" Then

                    ' Seven-character codes are looked up in DX10Descs, loaded for the current
                    ' year; shorter ICD-10 codes go through Dg10.Read.
                    If Dx.Length = 7 Then
                        'read the dx10s collection for the dx
                        LoadDescriptions(GetICDYear(Dates.Date_YMD()))
                        If DX10Descs.ContainsKey(Dx) = True Then
                            ' Appending "][" makes sure a second element exists: "Short][Long"
                            ' becomes {"Short","Long",""}, and a value with no separator gives an
                            ' empty second part.
                            la = Split(DX10Descs.Item(Dx) & "][", "][")
                            SW.WriteLine("Descriptions: " & General.JLeft(If(la(0).Trim = "", la(1), la(0)), 106))
                            If la(0).Trim <> "" And la(1).Trim <> "" Then
                                SW.WriteLine("              " & General.JLeft(la(1), 106))
                            End If
                        Else
                            SW.WriteLine("Unknown ICD-10 Diagnosis Code!")
                        End If
                    Else
                        'read the dg10 to get the descriptions
                        If Dg10.Read(Dx) = True Then
                            ' The short text is printed first and falls back to the long text when
                            ' the short text is blank; the long text gets its own line only when
                            ' both exist.
                            SW.WriteLine("Descriptions: " & General.JLeft(If(Dg10.ShortDescription.Trim = "", Dg10.Description, Dg10.ShortDescription), 106))
                            If Dg10.ShortDescription.Trim <> "" And Dg10.Description.Trim <> "" Then
                                SW.WriteLine("              " & General.JLeft(Dg10.Description, 106))
                            End If
                        Else
                            SW.WriteLine("Unknown ICD-10 Diagnosis Code!")
                        End If
                    End If
                Else
                    ' For ICD-9 codes both descriptions are printed, followed by the approximation
                    ' block.
                    If Dg9.Read(Dx) = True Then
                        SW.WriteLine("Descriptions: " & General.JLeft(Dg9.ShortDescription, 106))
                        SW.WriteLine("              " & General.JLeft(Dg9.LongDescription, 106))
                    Else
                        SW.WriteLine("Unknown Diagnosis Code! No approximation mapping.")
                        ' An unknown ICD-9 code gets no approximation lookup, and none of its
                        ' codes are added to Dx10s.
                        Continue For
                    End If
                    'ICD10 Approximate 
                    SW.WriteLine("ICD10 Approximate Code(s)")
                    ' SaveICD10Codes collects codes from the same text that is printed below.
                    GemData = GetFormattedGemData9To10(Dx)
                    SaveICD10Codes(GemData)
                    If GemData.Length > 0 Then
                        GemDatas = Split(GemData, vbNewLine)
                        ' "OR" lines and "FOR:" lines are preceded by an extra "^B" line; every
                        ' other line is written unchanged.
                        For Each GemDataLine In GemDatas
                            If GemDataLine.ToUpper = "OR" Then
                                'insert a blank line
                                SW.WriteLine("^B")
                                SW.WriteLine("Or")
                            ElseIf GemDataLine.Length > 4 AndAlso GemDataLine.Substring(0, 4).ToUpper = "FOR:" Then
                                'insert a blank line
                                SW.WriteLine("^B")
                                ' A dot is inserted after the eighth character: "FOR: E1165"
                                ' becomes "FOR: E11.65".
                                SW.WriteLine(GemDataLine.Substring(0, 8) & "." & GemDataLine.Substring(8))
                            Else
                                SW.WriteLine(GemDataLine)
                            End If
                        Next
                    End If

                End If

            End If
        Next
        '
        If Me.ReportCancelled = True Then
            'close file
            SW.Close()
            ' On cancel the partial file is closed and False is returned, so cmdOk_Click shows no
            ' preview.
            SW.Dispose()
            Return False
        End If
        '
        'If there is any ICD10 code with an ICD9 approx, print the listing here.
        If Me.Dx10s.Count < 1 Then
            ' With no approximations collected, the file ends after the main section.
            SW.Close()
            SW.Dispose()
            Return True
        End If
        '
        SW.WriteLine("^*^^List of ICD-10 Codes from ICD-9 Approximations in Ledger Report^^For " & Me.txtFrom.Text & " To " & Me.txtTo.Text & If(Me.chkSort.Checked = True, " (Sorted)", "") & If(Me.chkTop80.Checked = True, " (Top 80)", "") & "^^Code    Description^^^^122^^" & General.Practice & "^^" & General.PortNumber & "^^" & Now.ToString("MM/dd/yyyy"))

        ' The appendix lists the codes in ordinal sort order.
        Dx10s.Sort()

        For Each Dx In Dx10s

            If Me.ReportCancelled = True Then Exit For

            ' Entries equal to "NODX", in any case and with surrounding spaces, are not listed.
            If Dx.Trim.ToUpper = "NODX" Then Continue For

            DxDesc = GetDx10Desc(Dx)
            ' The code is formatted and padded to 9 columns, and the description is cut to 110
            ' characters and trimmed.
            SW.WriteLine(General.JPadRight(FormatICD10(Dx), 9) & ((DxDesc & Space(110)).Substring(0, 110).Trim))

        Next

        SW.Close()
        SW.Dispose()
        '
        Return True
        '
    End Function

    ''' <summary>
    ''' Takes the first word of each approximation line as an ICD-10 code, passes it through
    ''' Dg10.AdjustedCode and adds it to Dx10s if it is not already present.
    ''' </summary>
    Private Sub SaveICD10Codes(ByVal GemData As String)

        Dim NoCode As Boolean
        Dim GemLines() As String
        Dim Words() As String
        Dim ictr As Integer
        Dim GemLine As String = ""

        ' Lines starting with "OR" or "(EXACT MATCH)", and lines shorter than three characters,
        ' give no code.
        GemLines = Split(GemData, vbNewLine)
        For ictr = 0 To GemLines.Count - 1
            GemLine = GemLines(ictr)
            NoCode = False
            If GemLine.Length >= 2 AndAlso GemLine.Substring(0, 2).ToUpper = "OR" Then
                NoCode = True
            End If
            If GemLine.Length >= 13 AndAlso GemLine.Substring(0, 13).ToUpper = "(EXACT MATCH)" Then
                NoCode = True
            End If
            If GemLine.Length < 3 Then
                NoCode = True
            End If
            If NoCode = False Then
                ' A "WITH" prefix is dropped from the sixth character on: "WITH E1165 text" gives
                ' the words "E1165", "text".
                If General.JLeft(GemLine, 4).ToUpper = "WITH" Then
                    Words = Split(GemLine.Substring(5), " ")
                Else
                    Words = Split(GemLine, " ")
                End If
                ' Only the adjusted form is stored, so duplicates are detected after adjustment.
                Words(0) = Dg10.AdjustedCode(Words(0))
                If Not Me.Dx10s.Contains(Words(0)) Then
                    Me.Dx10s.Add(Words(0))
                End If
            End If
        Next

    End Sub

#End Region


#Region "Report Diagnosis Class"

    ''' <summary>
    ''' One reported diagnosis: its code, the number of distinct accounts, the latest service date
    ''' and whether it was first seen as ICD-10.
    ''' </summary>
    Friend Class RptDx

        Public Sub New()
            Me.Code = ""
            Me.Count = 0
            ' The early default means the first real service date compared against it replaces it.
            Me.MostRecent = CDate("01/01/1901")
            Me.ICD10 = False
        End Sub

        Public Property Code As String
        Public Property Count As Integer
        Public Property MostRecent As Date
        Public Property ICD10 As Boolean

    End Class

#End Region

End Class
