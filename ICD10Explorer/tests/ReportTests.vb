''' <summary>
''' Runs the ledger and charge ticket reports from frmMain's menus and checks the .Prt text each one
''' writes, along with the message given for a ticket without ICD-10 codes. RunReport fills the
''' report window from Answering's timer, presses Ok, requires a NotImplementedException as the
''' first failure, and then reads the .Prt back.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' Opens a report from frmMain's menu, lets Fill set its controls, presses Ok and closes the
    ''' message boxes and the preview, whose failure under Mono (see the README) must be the first
    ''' one, in Failure; the report's .Prt is read back.
    ''' </summary>
    Private Function RunReport(ByVal Menu As ToolStripMenuItem, ByVal Prt As String, ByVal Fill As Action(Of Form)) As String
        Dim Failure As Exception = Nothing
        ' Only the first unhandled UI-thread exception is kept; the assertion at the end requires
        ' it to be the NotImplementedException.
        Dim Handler As Threading.ThreadExceptionEventHandler = Sub(o, e) If Failure Is Nothing Then Failure = e.Exception

        ' Deleting the .Prt first makes the final read fail rather than return an earlier run's
        ' output.
        File.Delete(General.DataPath & Prt)
        AddHandler Application.ThreadException, Handler
        ' Answering disposes its timer as soon as the menu click returns, so the click must keep
        ' its windows running until the report ends. On each tick, message boxes and the preview
        ' are closed, and the report window is known by its enabled Ok button.
        Answering(Sub(Frm)
                      If BoxText(Frm) IsNot Nothing Or TypeOf Frm Is frmPrintPreviewNoChart Then
                          Frm.Close()
                      ElseIf CType(Frm.AcceptButton, Button).Enabled Then
                          Fill(Frm)
                          ' BeginInvoke lets the tick return before Ok runs. Raise calls Ok
                          ' through reflection, so an exception from Ok arrives wrapped in
                          ' TargetInvocationException and is unwrapped here.
                          Frm.BeginInvoke(New Action(Sub()
                                                         Try
                                                             Raise(Frm.AcceptButton, "OnClick", EventArgs.Empty)
                                                         Catch ex As Reflection.TargetInvocationException
                                                             Failure = ex.InnerException
                                                         End Try
                                                     End Sub))
                      ElseIf Failure IsNot Nothing AndAlso Not TypeOf Failure Is NotImplementedException Then
                          ' The report failed before its preview and left its buttons off.
                          Frm.Close()
                      End If
                  End Sub, Sub() Raise(Menu, "OnClick", EventArgs.Empty))
        RemoveHandler Application.ThreadException, Handler
        Assert.IsType(Of NotImplementedException)(Failure)
        Return File.ReadAllText(General.DataPath & Prt)
    End Function

    <Fact>
    Public Sub PrintsTheLedgerReport()
        Dim f As frmMain = StartMain()
        Dim Prt As String
        Dim AllDoctors As Boolean = False
        ' Fill reads AllDoctors when it runs, so setting AllDoctors before the second RunReport
        ' changes the doctor choice.
        Dim Fill As Action(Of Form) = Sub(Frm)
                                          With CType(Frm, frmLedgerReport)
                                              .txtFrom.Text = "01/01/2015"
                                              .txtTo.Text = "12/31/2026"
                                              .lvwDoctors.Items(0).Checked = AllDoctors
                                          End With
                                      End Sub

        Prt = RunReport(f.mnuRptLedger, "ICD10ExplorerLedgerReport1.Prt", Fill)
        ' With the first doctor item unchecked, the report names only doctor 02 and leaves out
        ' 25040. With it checked, the report covers all doctors.
        Assert.Contains("Report restricted to the following doctors:" & vbCrLf & "    02" & vbCrLf, Prt)
        Assert.DoesNotContain("25040", Prt)
        AllDoctors = True
        Prt = RunReport(f.mnuRptLedger, "ICD10ExplorerLedgerReport1.Prt", Fill)
        ' 78060 is a payment, a deleted doctor's and before the From date; E11.9 after the To date.
        Assert.DoesNotContain("78060", Prt)
        Assert.DoesNotContain("Diagnosis: E11.9,", Prt)
        Assert.Contains("Report generated for all doctors.", Prt)
        Assert.Contains("Diagnosis: 4019,  Accounts 2, Most Recent Service Date 07/20/2015", Prt)
        Assert.Contains("Diagnosis: I10,  Accounts 2, Most Recent Service Date 11/10/2026", Prt)
        ' An ICD-9 diagnosis carries its ICD9.txt descriptions and the same approximation lines
        ' the ICD9 tab shows for 250.40.
        Assert.Contains("Descriptions: DMII renl nt st uncntrld" & vbCrLf & "              Diabetes with renal manifestations, type II or unspecified type, not stated as uncontrolled" & vbCrLf & "ICD10 Approximate Code(s)" & vbCrLf & "E11.29 Type 2 diabetes mellitus with other diabetic kidney complication" & vbCrLf & "With N18.9 Chronic kidney disease, unspecified" & vbCrLf, Prt)
        Assert.Contains("S72.001A Fracture of unspecified part of neck of right femur, initial encounter for closed fracture" & vbCrLf & "^B" & vbCrLf & "Or" & vbCrLf & "S72.002A", Prt)
        ' A no-map entry prints NoDx in place of approximations.
        Assert.Contains("Diagnosis: E0009,  Accounts 1, Most Recent Service Date 06/01/2015" & vbCrLf & "Descriptions: External cause stat NOS" & vbCrLf & "              Unspecified external cause status" & vbCrLf & "ICD10 Approximate Code(s)" & vbCrLf & "NoDx", Prt)
        Assert.Contains("Diagnosis: S72.001A,  Accounts 1, Most Recent Service Date 11/02/2026" & vbCrLf & "Descriptions: Fx unsp part of neck of right femur", Prt)
        ' Takes each line after the heading, cut to nine characters and trimmed. The final empty
        ' item follows the file's last CrLf.
        Assert.Equal({"A00.0", "E11.29", "E11.9", "I10", "N18.9", "S72.001A", "S72.002A", ""}, Split(Prt, vbCrLf).SkipWhile(Function(l) Not l.Contains("List of ICD-10 Codes")).Skip(1).Select(Function(l) Left(l, 9).Trim))
        f.Close()
    End Sub

    <Fact>
    Public Sub PrintsTheChargeTicketReportForTheYearShown()
        Dim f As frmMain = StartMain()
        Dim Prt As String

        ' The ticket is checked against the earlier installed year, which is chosen first.
        Raise(f.mnuICDYearLast, "OnClick", EventArgs.Empty)
        Prt = RunReport(f.mnuRptTicket, "ICD10ExplorerTicketReport1.Prt", Sub(Frm) CType(Frm, frmChgTicketReport).cboTickets.SelectedIndex = 0)
        Assert.Contains("^*^^ICD10 Validation Report^^For Office.ctk^^", Prt)
        ' Lines over 70 characters become the code from their first eight columns plus the message
        ' from column 71, for example "E11 Requires 4th character.". Shorter lines stay whole.
        Assert.Equal({"E11 Requires 4th character.", "S72.001 Requires 7th character.", "S72.00 Requires 7th character (S72.00X?).", "E11.99 Not valid in 2026", "A00 Requires 4th character.", " ", "5 problem diagnosis codes detected in this charge ticket.", ""}, Split(Prt, vbCrLf).Skip(2).Select(Function(l) If(l.Length > 70, Left(l, 8).Trim & " " & Mid(l, 71), l)))
        f.Close()
    End Sub

    <Fact>
    Public Sub ATicketWithoutICD10CodesLeavesTheYearShownInForce()
        Dim f As frmMain = StartMain()
        ' The report window takes the main form's year directly instead of through the menu.
        Dim Report As New frmChgTicketReport With {.CurrYear = f.CurrYear}

        File.WriteAllText(General.DataPath & "Lab.ctk", "[Ticket]" & vbCrLf & "[CPT]" & vbCrLf & "80053" & vbTab & "1" & vbCrLf)
        Report.Show()
        Report.cboTickets.SelectedItem = "Lab.ctk"
        Report.cboYear.SelectedItem = 2026
        CloseBoxes(Sub() Raise(Report.cmdOk, "OnClick", EventArgs.Empty))
        File.Delete(General.DataPath & "Lab.ctk")
        Raise(Report.cmdCancel, "OnClick", EventArgs.Empty)
        Assert.Equal("No ICD-10 Diagnosis Codes Found: This Charge Ticket format does not contain any ICD-10 diagnosis codes.", LastBox)
        ClickNode(f.tvwNew, "E11.A ")
        ' E11.A still shows its description, which the 2026 files lack. So choosing 2026 for a
        ' ticket without ICD-10 codes left the shared year unchanged.
        Assert.StartsWith("Type 2 diabetes mellitus without complications in remission", f.rtfNew.Text)
        Report.Dispose()
        f.Close()
    End Sub

End Class
