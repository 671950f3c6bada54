' Lets the user pick a charge ticket file (*.ctk) from DataPath and a code year, then lists the
' ticket's ICD-10 codes that fail validation for that year in a report shown in a print preview.
' Load fills the two lists. The OK handler parses the ticket's [ICD10] section into a dictionary
' and switches Dg10, I10Gem and the loaded descriptions to the chosen year. It then writes the
' report file and switches all three back to OrigYear before opening the preview.
Option Strict Off
Option Explicit On

Imports System.IO
Imports EVDATO
Imports EVDATO.General

Public Class frmChgTicketReport
    ''' <summary>
    ''' Starts True and becomes False only after a report has been shown, so closing the form any
    ''' other way counts as cancelled.
    ''' </summary>
    Public Cancelled As Boolean = True
    ''' <summary>
    ''' Read at load to preselect a year and saved as OrigYear; the OK handler overwrites it with
    ''' the chosen year and does not restore it.
    ''' </summary>
    Public CurrYear As Integer

    Private Dx10s As New List(Of String)

    Private DefYear As Integer
    Private OrigYear As Integer
    Private DataLocation As String = ""

    Private Sub frmChgTicketReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim X As Integer
        Dim CurrFile As String
        OrigYear = CurrYear

        ' Only bare file names are listed; the OK handler prepends DataPath again when opening the
        ' chosen ticket.
        For Each CurrFile In Directory.GetFiles(DataPath, "*.ctk")
            CurrFile = Path.GetFileName(CurrFile)
            cboTickets.Items.Add(CurrFile)
        Next

        DefYear = modICD10.GetDefaultYear

        ' Offers the year before, of and after the default year, each only when its ICD
        ' description file exists.
        If File.Exists(DataLocation & "ICD" & General.JRight((DefYear - 1).ToString, 2) & ".txt") Then
            cboYear.Items.Add(DefYear - 1)
        End If
        If File.Exists(DataLocation & "ICD" & General.JRight(DefYear.ToString, 2) & ".txt") Then
            cboYear.Items.Add(DefYear)
        End If
        If File.Exists(DataLocation & "ICD" & General.JRight((DefYear + 1).ToString, 2) & ".txt") Then
            cboYear.Items.Add(DefYear + 1)
        End If
        ' When CurrYear is not among the offered years nothing is selected, and OK does nothing
        ' until the user picks one.
        For X = 0 To cboYear.Items.Count - 1
            If cboYear.Items.Item(X) = CurrYear Then
                cboYear.SelectedIndex = X
                Exit For
            End If
        Next X
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim DxAdded As Integer
        Dim PrintFile As StreamWriter
        Dim DXCard As String = ""
        Dim Row() As String
        Dim ErrorMessage As String = ""
        Dim ChargeDxs As Dictionary(Of String, String)

        Dim PrintPreview As New frmPrintPreviewNoChart

        ChargeDxs = New Dictionary(Of String, String)
        DxAdded = 0

        If cboTickets.SelectedItem Is Nothing Then Exit Sub
        If cboYear.SelectedIndex = -1 Then Exit Sub

        ' The buttons are re-enabled only on the empty-ticket path below; after a report is shown
        ' the form hides instead.
        cmdOk.Enabled = False
        cmdCancel.Enabled = False

        CurrYear = cboYear.SelectedItem
        Dim TicketReader As New System.IO.StreamReader(DataPath & cboTickets.SelectedItem.ToString)
        While Not TicketReader.EndOfStream
            Dim line As String = TicketReader.ReadLine()
            ' Only the first [ICD10] section is read; it ends at the next line starting with "["
            ' or at end of file.
            If line = "[ICD10]" Then
                While Not TicketReader.EndOfStream
                    line = TicketReader.ReadLine()
                    If line.StartsWith("[") Then Exit While
                    ' The two extra tabs guarantee at least three fields, so Row(2) exists for a
                    ' bare code: "A01.1" splits into "A01.1", "" and "".
                    Row = Split(line & vbTab & vbTab, vbTab)
                    ' Dotted and undotted forms share one key. Keys under three characters are
                    ' skipped, and for a duplicate code the first description is kept.
                    Row(0) = Row(0).Replace(".", "")
                    If Row(0).Trim.Length >= 3 Then
                        If Not ChargeDxs.ContainsKey(Row(0)) Then
                            ChargeDxs.Add(Row(0), Row(2))
                        End If
                    End If
                End While
                Exit While
            End If
        End While

        TicketReader.Close()
        TicketReader.Dispose()
        If ChargeDxs.Count = 0 Then
            MessageBox.Show("This Charge Ticket format does not contain any ICD-10 diagnosis codes.", "No ICD-10 Diagnosis Codes Found", MessageBoxButtons.OK)
            cmdOk.Enabled = True
            cmdCancel.Enabled = True
            Exit Sub
        End If

        ' Must stay paired with the restore to OrigYear after the report is written.
        Dg10.SelectedYear = CurrYear
        I10Gem.SelectedYear = CurrYear
        LoadDescriptions(CurrYear)

        PrintFile = New StreamWriter(DataPath & "ICD10ExplorerTicketReport" & General.PortNumber & ".Prt")
        ' The preview splits the file at vbCrLf, whatever line end the platform writes.
        PrintFile.NewLine = vbCrLf
        PrintFile.WriteLine("M/D Prt")
        PrintFile.WriteLine("^*^^ICD10 Validation Report^^For " & cboTickets.SelectedItem.ToString & "^^ ICD-10  Description                                                  Problem^^^^110^^" & _
                            Practice & "^^" & PortNumber & "^^" & Now.ToString("MM/dd/yyyy"))

        For Each thisrow In ChargeDxs
            ErrorMessage = ""

            If thisrow.Key.Length >= 3 Then
                ' Seven-character codes are checked only for a description in the chosen year;
                ' shorter ones go through Dg10 and then I10Gem.
                If thisrow.Key.Length = 7 Then
                    If Not DX10Descs.ContainsKey(thisrow.Key) Then
                        ErrorMessage = "Not valid in " & CurrYear
                    End If
                Else

                    If Not Dg10.Read(thisrow.Key) Then
                        ErrorMessage = "Not valid in " & CurrYear
                    Else
                        ' A code Dg10 knows but I10Gem cannot read is treated as incomplete, so a
                        ' 4-character key gets "Requires 5th character." unless a
                        ' seventh-character note overrides the message.
                        If Not I10Gem.Read(thisrow.Key) Then
                            ErrorMessage = "Requires " & thisrow.Key.Length + 1 & "th character."
                            If NeedsSeventhCharacter() Then
                                If thisrow.Key.Length = 6 Then
                                    ErrorMessage = "Requires 7th character."
                                Else
                                    DXCard = FormatICD10(thisrow.Key)
                                    ' Pads with X up to the sixth position and ends with "?" in the
                                    ' seventh. For example, a 5-character key gets "X?" appended.
                                    DXCard = DXCard & New String("X"c, 6 - thisrow.Key.Length) & "?"
                                    ErrorMessage = "Requires 7th character (" & DXCard & ")."
                                End If
                            End If
                        End If
                    End If
                End If

                ' Only codes with a problem are printed, with the code padded to 8 characters and
                ' the description to 60.
                If ErrorMessage <> "" Then
                    PrintFile.WriteLine(JPadRight(FormatICD10(thisrow.Key), 8) & " " & JPadRight(thisrow.Value, 60) & " " & ErrorMessage)
                    DxAdded = DxAdded + 1
                End If
            End If
        Next

        If DxAdded = 0 Then
            PrintFile.WriteLine(" ")
            PrintFile.WriteLine("No problem diagnosis codes detected in this charge ticket.")
        Else
            PrintFile.WriteLine(" ")
            PrintFile.WriteLine(DxAdded & " problem diagnosis codes detected in this charge ticket.")
        End If

        PrintFile.Close()
        PrintFile.Dispose()

        Dg10.SelectedYear = OrigYear
        I10Gem.SelectedYear = OrigYear
        LoadDescriptions(OrigYear)

        ' The preview reads the same file that was just written and closed.
        PrintPreview.PrintFile = DataPath & "ICD10ExplorerTicketReport" & General.PortNumber & ".Prt"

        PrintPreview.ShowDialog()
        PrintPreview.Dispose()

        Cancelled = False

        Me.Hide()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Expects Dg10 to be positioned on the code by the preceding Read. It checks that record's
    ''' note, then reads shorter prefixes down to three characters, stopping at the first prefix
    ''' with a note; for "S7200" it tries "S720" and then "S72". On a match it reads the full code
    ''' again so Dg10 ends on it; otherwise Dg10 is left on the last prefix read.
    ''' </summary>
    Private Function NeedsSeventhCharacter() As Boolean
        Dim CurrCode As String
        Dim X As Integer

        CurrCode = Dg10.Code
        If Dg10.SevenCharNote.Trim <> "" Then Return True
        For X = (CurrCode.Length - 1) To 3 Step -1 ' Now check for a 7th character note above this one (e.g. Initial encounter) that would apply to this code.
            If Dg10.Read(CurrCode.Substring(0, X)) AndAlso Not Dg10.SevenCharNote.Trim = "" Then Exit For
        Next

        If Dg10.SevenCharNote.Trim <> "" Then
            Dg10.Read(CurrCode)
            Return True
        Else
            Return False
        End If

    End Function
End Class
