Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports Xunit

''' <summary>
''' These tests run against a live database, and each works on its own bill from NewBill. The
''' assertions expect each bill to start with two test lines, neither of them entered nor verified.
''' </summary>
Public Class LabResultBLLTest
    Private ReadOnly bll As New LabResultBLL

    ''' <summary>
    ''' The entry is for test UM on count 1, provisional and not hidden, with the bill code reused
    ''' as the technician code.
    ''' </summary>
    Private Function NewEntry(bill As String, serial As String, pus As String) As UrineMicroscopyResultEntryDto
        Return New UrineMicroscopyResultEntryDto With {.UMR_SerialNo = serial, .UMR_BillBookNo = bill, .UMR_BillNo = "1", .UMR_GroupOfTest = "URINE",
            .UMR_Test = "UM", .UMR_PusCells = pus, .UMR_RBC = "1-2", .UMR_Epith = "Few", .UMR_Crystal = "Nil", .UMR_Cast = "Nil", .UMR_Parasite = "Nil",
            .UMR_Remarks = "", .UMR_EnteredBy = bill, .UMR_OutLet = "OUT", .UMR_User = "U1", .UMR_EntryDate = Date.Now, .UMR_ProvisionalResult = True}
    End Function

    <Fact>
    Public Sub SerialsCountPerHospitalAndYear()
        ' Two new codes make the counters start from nothing. The four calls show that a separate
        ' count is kept per hospital and per year.
        Dim hospital = NewCode(), other = NewCode()
        Assert.Equal(hospital & "/2026/1", bll.GetLastUrineMicroscopyResultSerial(hospital, "2026"))
        Assert.Equal(hospital & "/2026/2", bll.GetLastUrineMicroscopyResultSerial(hospital, "2026"))
        Assert.Equal(hospital & "/2027/1", bll.GetLastUrineMicroscopyResultSerial(hospital, "2027"))
        Assert.Equal(other & "/2026/1", bll.GetLastUrineMicroscopyResultSerial(other, "2026"))
    End Sub

    <Fact>
    Public Sub InsertThenUpdateKeepOneResultUnderOneSerial()
        Dim bill = NewBill()
        ' Both saves use the same serial, so the update rewrites the inserted row instead of
        ' adding a second one.
        Assert.Equal("T", bll.SaveUrineMicroscopyResult(NewEntry(bill, bill & "/S", "2-4"), "I").ReturnStatus)
        Dim update = NewEntry(bill, bill & "/S", "6-8")
        update.UMR_Remarks = "recheck"
        Assert.Equal("T", bll.SaveUrineMicroscopyResult(update, "U").ReturnStatus)

        Dim saved = bll.GetExistingUrineMicroscopyResult(bill, "1", "UM")
        Assert.Equal(1, saved.Rows.Count)
        Assert.Equal(bill & "/S", saved.Rows(0)("URC_SLNO"))
        Assert.Equal("6-8", saved.Rows(0)("URC_PUS"))
        Assert.Equal("recheck", saved.Rows(0)("REMARKS"))
        ' LTC_DESC comes from the technician joined on urd_done, which NewEntry sets to the bill
        ' code.
        Assert.Equal("Tech " & bill, saved.Rows(0)("LTC_DESC"))
    End Sub

    <Fact>
    Public Sub VerifiedLineIsRefusedAndNothingChanges()
        Dim bill = NewBill()
        Scalar("UPDATE test_line SET tsc_verified = 'Y' WHERE bmc_slno = @p0", bill)
        Dim result = bll.SaveUrineMicroscopyResult(NewEntry(bill, bill & "/S", "2-4"), "I")
        Assert.Equal("C", result.ReturnStatus)
        Assert.Equal("Urine Microscopy", result.ReturnRemark)
        Assert.Equal(0, bll.GetExistingUrineMicroscopyResult(bill, "1", "UM").Rows.Count)
        ' The line keeps its starting 'F', which shows that test_line was not touched either.
        Assert.Equal("F", bll.GetProvionalAndHideStatus(bill, "1", "UM", "URINE").Rows(0)("ProvisionalResult"))
    End Sub

    <Fact>
    Public Sub ProvisionalAndHiddenFlagsReadBack()
        Dim bill = NewBill()
        Dim entry = NewEntry(bill, bill & "/S", "2-4")
        entry.UMR_HideResult = True
        bll.SaveUrineMicroscopyResult(entry, "I")
        Dim status = bll.GetProvionalAndHideStatus(bill, "1", "UM", "URINE").Rows(0)
        Assert.Equal("P", status("ProvisionalResult"))
        Assert.Equal("Y", status("HideResult"))

        ' Reusing the entry with action "U" checks that the flags are rewritten on update as well
        ' as on insert.
        entry.UMR_ProvisionalResult = False
        entry.UMR_HideResult = False
        bll.SaveUrineMicroscopyResult(entry, "U")
        status = bll.GetProvionalAndHideStatus(bill, "1", "UM", "URINE").Rows(0)
        Assert.Equal("F", status("ProvisionalResult"))
        Assert.Equal("N", status("HideResult"))
    End Sub

    <Fact>
    Public Sub PrintQueriesTakeOnlyEnteredLinesAndTheAppendedCondition()
        Dim bill = NewBill()
        ' The condition is appended after the fixed WHERE clause, so it begins with "and". It
        ' narrows the lines to test UM, count 1 and report type U.
        Dim condition = " and TESTRESULT.PDC_TESTREPTYPE in ('U') and testresult.TSC_PDCODESUB='UM'  and testresult.BMC_CNT='1'"
        ' No row comes back until the line is marked result-entered.
        Assert.Equal(0, bll.GetResultVerification("", bill, condition, bill, bill, "", False, False, False).Rows.Count)
        Assert.Equal(0, bll.GetSelectedResultForTempPrint(bill).Rows.Count)

        Scalar("UPDATE test_line SET tsc_resultentered = 'Y' WHERE bmc_slno = @p0", bill)
        Dim line = bll.GetResultVerification("", bill, condition, bill, bill, "", False, False, False)
        Assert.Equal(1, line.Rows.Count)
        Assert.Equal("UM", line.Rows(0)("TSC_PDCODESUB"))
        Assert.Equal("U", line.Rows(0)("PDC_REPTYPE"))
        ' A different lab code returns nothing, because lb_code is compared with the lab argument.
        Assert.Equal(0, bll.GetResultVerification("", "L2", condition, bill, bill, "", False, False, False).Rows.Count)
        ' The temp-print query takes no condition, so both of the bill's lines come back.
        Assert.Equal(2, bll.GetSelectedResultForTempPrint(bill).Rows.Count)
    End Sub
End Class
