Imports System.Net
Imports Xunit

''' <summary>The screen's jobs, driven over HTTP on the running program, each on a bill of its own.</summary>
Public Class ResultScreenTest
    ''' <summary>
    ''' This is the right code passed to Grant. The print tests expect that, without this right, a
    ''' hidden result cannot be printed.
    ''' </summary>
    Private Const ViewHidden As String = "ALLOW_TO_VIEW_HIDDEN_RESU"

    ''' <summary>
    ''' The result is one string with the count, the highest serial and the highest pus value, each
    ''' empty when there is none, so it reads "0  " before any save.
    ''' </summary>
    Private Shared Function Rows(bill As String) As Object
        Return Scalar("SELECT count(*) || ' ' || coalesce(max(urc_slno), '') || ' ' || coalesce(max(urc_pus), '') FROM urine_microscopy_result WHERE bmc_slno = @p0", bill)
    End Function

    <Fact>
    Public Sub OpenShowsTheHeaderAndTheBlocksPerParametersAndRights()
        Dim bill = NewBill()
        ' A bmc_ipop of 'I' is expected to show as IP in the patient type.
        Scalar("UPDATE bill SET bmc_ipop = 'I' WHERE bmc_slno = @p0", bill)
        Dim screen As New ScreenSession(bill)
        ' A ptType of "vip" is expected to add the VIP legend to the page.
        screen.Open(bill, "vip")
        Assert.Equal("B-" & bill, screen.Text("DivBillNo"))
        Assert.Equal(bill, screen.Text("DivPtId"))
        Assert.Equal("Patient " & bill, screen.Text("DivPtName"))
        ' The expected age stops after the months, as '30Y 2M ', with no day part.
        Assert.Equal("Male/30Y 2M ", screen.Text("DivPtAge"))
        Assert.Equal("Dr " & bill, screen.Text("DivDoctor"))
        Assert.Equal("Hospital " & bill, screen.Text("DivHospitalClinic"))
        Assert.Equal("IP", screen.Text("DivpatType"))
        Assert.Contains("<div  class='vipStyle Legend '>VIP</div>", screen.Html)
        Assert.Equal("on", screen.Fields("chkHideResult"))
        Assert.Equal("Procedure Name : Urine Routine | Test Name : Urine Microscopy", screen.Text("LBLtest"))
        Assert.Equal("W1", screen.Text("DivworkListNo"))
        Assert.Equal("N1", screen.Text("DivSampleNo"))
        ' Until any right is granted, the technician field and the provisional checkbox are
        ' expected to render disabled.
        Assert.Contains("disabled", screen.Tag("txtEnteredBy"))
        Assert.Contains("disabled", screen.Tag("chkProvisionalResult"))

        ' With both lab parameters set to N, the work list and sample blocks are expected to
        ' disappear, and the two granted rights should enable both fields.
        Scalar("UPDATE lab_parameter SET worklist_required = 'N', sc_required = 'N' WHERE ho_code = @p0; UPDATE bill SET bmc_ipop = NULL WHERE bmc_slno = @p0", bill)
        Grant(bill, "ALLOW_LABTECH_CHANGE", "PROVI_RESULTMARK_INENTRY")
        screen.Open(bill)
        ' The hide checkbox no longer comes back checked, so ScreenSession leaves it out of
        ' Fields.
        Assert.False(screen.Fields.ContainsKey("chkHideResult"))
        Assert.Equal("", screen.Tag("DivworkList"))
        Assert.Equal("", screen.Tag("DivSample"))
        Assert.DoesNotContain("disabled", screen.Tag("txtEnteredBy"))
        Assert.DoesNotContain("disabled", screen.Tag("chkProvisionalResult"))
    End Sub

    <Fact>
    Public Sub NewEntryStartsInInsertModeWithTheDefaultLabTechnician()
        Dim bill = NewBill()
        Dim screen As New ScreenSession(bill)
        screen.Open(bill)
        Assert.Equal("I", screen.Fields("hdnRequiredAction"))
        Assert.Equal("Tech " & bill, screen.Fields("hdnLabTechName"))
        Assert.Equal(bill, screen.Fields("hdnLabTechCode"))
        ' "attr" means Print is disabled, since no result has been saved yet.
        Assert.Equal("attr", screen.PrintState())
    End Sub

    <Fact>
    Public Sub ExistingEntryFillsTheFieldsAndAHiddenOneIsPrintableOnlyWithTheRight()
        Dim bill = NewBill()
        ' The "Y" passed to SaveResult is expected to store the result as hidden, which the
        ' checked chkHideResult below confirms.
        SaveResult(bill, "Y")
        Dim screen As New ScreenSession(bill)
        screen.Open(bill)
        Assert.Equal("U", screen.Fields("hdnRequiredAction"))
        Assert.Equal(bill & "/S", screen.Fields("hdnExistingSerial"))
        Assert.Equal("2-4", screen.Fields("txtPusCells"))
        Assert.Equal("seen", screen.Fields("txtRemarks"))
        Assert.Equal("on", screen.Fields("chkHideResult"))
        Assert.Equal("attr", screen.PrintState())

        Grant(bill, ViewHidden)
        screen.Open(bill)
        ' After the view-hidden right is granted, reopening the screen re-enables Print.
        Assert.Equal("removeAttr", screen.PrintState())
    End Sub

    <Fact>
    Public Sub SaveInsertsUnderTheNextSerialThenUpdatesAndRefusesBlankOrVerified()
        Dim bill = NewBill()
        Dim screen As New ScreenSession(bill)
        screen.Open(bill)
        For Each field In {"txtPusCells", "txtRBC", "txtEpith", "txtCrystal", "txtCast", "txtParasite"}
            screen.Fields(field) = "Nil"
        Next
        ' Only RBC is blank, so the warning names that one field and the row count stays at zero.
        screen.Fields("txtRBC") = ""
        Assert.Contains("ShowError('Warning','RBC cannot be blank');", screen.Post("btnTempSave"))
        Assert.Equal("0  ", Rows(bill))

        Dim other = NewBill()
        screen.Fields("txtRBC") = "1-2"
        ' The posted user and technician codes are changed to another bill's code, yet the saved
        ' row holds the signed-in code in both columns. The screen is therefore expected to take
        ' them from the session and, without ALLOW_LABTECH_CHANGE, from the default technician.
        screen.Fields("hdnUserCode") = other
        screen.Fields("hdnLabTechCode") = other
        Assert.Contains("ShowSuccess();", screen.Post("btnTempSave"))
        ' The first save draws hospital/current year/1, where the hospital is the bill code the
        ' session signed in with.
        Dim serial = bill & "/" & Date.Now.Year & "/1"
        Assert.Equal("1 " & serial & " Nil", Rows(bill))
        Assert.Equal(bill & " " & bill, Scalar("SELECT user_code || ' ' || urd_done FROM urine_microscopy_result WHERE bmc_slno = @p0", bill))

        Grant(bill, "ALLOW_LABTECH_CHANGE")

        screen.Open(bill)
        screen.Fields("txtPusCells") = "4-6"
        ' With ALLOW_LABTECH_CHANGE granted, the posted technician is now kept, while the user
        ' code still comes from the session.
        screen.Fields("hdnLabTechCode") = other
        Assert.Contains("ShowSuccess();", screen.Post("btnTempSave"))
        ' There is still one row under the same serial, because the second save was an update.
        Assert.Equal("1 " & serial & " 4-6", Rows(bill))
        Assert.Equal(bill & " " & other, Scalar("SELECT user_code || ' ' || urd_done FROM urine_microscopy_result WHERE bmc_slno = @p0", bill))

        Scalar("UPDATE test_line SET tsc_verified = 'Y' WHERE bmc_slno = @p0", bill)
        screen.Fields("txtPusCells") = "8-10"
        ' The verified line is refused with the test name in the message, and the row stays at
        ' 4-6.
        Assert.Contains("$(document).ready(function() {   ShowError('Warning','Cannot save the result, Urine Microscopy is already verified ');});", screen.Post("btnTempSave"))
        Assert.Equal("1 " & serial & " 4-6", Rows(bill))
    End Sub

    <Fact>
    Public Sub PrintPreviewsTheEnteredLineUnlessNoneOrHiddenWithoutTheRight()
        Dim bill = NewBill()
        Dim screen As New ScreenSession(bill)
        screen.Open(bill)
        ' Print warns when no result has been entered.
        Assert.Contains("$(document).ready(function() {   ShowError('Warning','Entry completed results no found ');});", screen.Post("btnPrint"))

        SaveResult(bill, "Y")
        screen.Open(bill)
        ' Once the result is saved as hidden, Print is refused to a user without the view-hidden
        ' right.
        Assert.Contains("$(document).ready(function() {   ShowError('Warning','Sorry you have no permission to view hidden or blocked results ');});", screen.Post("btnPrint"))

        Scalar("UPDATE test_line SET tsc_resulthide = 'N' WHERE bmc_slno = @p0", bill)
        Assert.Contains("$(document).ready(function() {   PrintPreview('ResultPrintPreview.aspx?Page=ResultPrint');});", screen.Post("btnPrint"))
        ' The preview reads the rows that Print left in the session, so it must be fetched through
        ' the same client and its session cookie.
        Dim preview = screen.Fetch("/LabResult/ResultPrintPreview.aspx?Page=ResultPrint").Content.ReadAsStringAsync().Result
        Assert.Contains("<td>" & bill & "</td><td>1</td><td>B-" & bill & "</td><td>URINE</td><td>UM</td><td>U</td>", preview)
    End Sub

    <Fact>
    Public Sub ViewPreviousPreviewsTheBillsEnteredLinesLeavingBlockedOnesOut()
        Dim bill = NewBill()
        Dim screen As New ScreenSession(bill)
        screen.Open(bill)
        Assert.Contains("ShowError('Warning','No result found ');", screen.Post("btnViewpreResult"))

        ' All lines become entered, with the count-2 line printed 'B' and the others 'N'.
        Scalar("UPDATE test_line SET tsc_resultentered = 'Y', tsc_printed = CASE bmc_cnt WHEN '2' THEN 'B' ELSE 'N' END WHERE bmc_slno = @p0", bill)
        Assert.Contains("PrintPreview('ResultPrintPreview.aspx?Page=ResultPreview&PrintStat=N&Mode=P');", screen.Post("btnViewpreResult"))
        Dim preview = screen.Fetch("/LabResult/ResultPrintPreview.aspx?Page=ResultPreview&PrintStat=N&Mode=P").Content.ReadAsStringAsync().Result
        Assert.Contains("<td>UM</td>", preview)
        ' The line marked 'B' is expected to be left out of the preview.
        Assert.DoesNotContain("<td>CBC</td>", preview)
    End Sub

    <Fact>
    Public Sub CloseButtonClosesTheWindow()
        Dim bill = NewBill()
        Dim screen As New ScreenSession(bill)
        screen.Open(bill)
        Assert.Matches("\$\(document\)\.on\('click', '#btnclose', function \(\) \{\s*window\.close\(\);", screen.Html)
    End Sub

    <Fact>
    Public Sub WithoutASignedInUserThePageSendsToTheSignIn()
        ' Built without a code, the session never signs in, so the page answers with a redirect.
        Dim response = New ScreenSession().Fetch("/LabResult/ResultUrineMicroscopy.aspx?BmcSlno=B&bmcCnt=1")
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        ' ReturnUrl is the URL-encoded raw URL, path and query together, as CheckSession builds
        ' it.
        Assert.Equal("/Login.aspx?ReturnUrl=%2fLabResult%2fResultUrineMicroscopy.aspx%3fBmcSlno%3dB%26bmcCnt%3d1", response.Headers.Location.OriginalString)
    End Sub
End Class
