Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Reads and saves lab results for the result entry screens.</summary>
    Public Class LabResultBLL
        Private Const LineKey As String = " WHERE bmc_slno = @p0 AND bmc_cnt = @p1 AND tsc_pdcodesub = @p2"

        ''' <summary>The bill's header: bill, patient, doctor and hospital.</summary>
        Public Function GetHeaderDetailsForResultScreen(bmcSlno As String) As DataTable
            ' PatientAge is built in SQL, so ages 30, 2 and 0 give '30Y 2M 0D'. The doctor is
            ' left-joined, so a bill with no doctor still returns its header, while the patient
            ' and hospital joins are inner.
            Return Query("SELECT b.bm_no, p.patient_no AS PatientNo, p.patient_name AS PatientName, p.sex_code AS PatientSexCode," &
                " CASE p.sex_code WHEN 'M' THEN 'Male' WHEN 'F' THEN 'Female' WHEN 'T' THEN 'Transgender' ELSE 'Other' END AS PatientSexName," &
                " p.ptn_yearage, p.ptn_monthage, p.ptn_dayage," &
                " p.ptn_yearage || 'Y ' || p.ptn_monthage || 'M ' || p.ptn_dayage || 'D' AS PatientAge," &
                " b.doctor_code AS DoctorCode, d.doctor_name AS DoctorName, b.bmc_ipop, b.hospital_code AS HospitalCode, h.hospital_name AS HospitalName" &
                " FROM bill b JOIN patient p ON p.patient_no = b.patient_no JOIN hospital h ON h.hospital_code = b.hospital_code" &
                " LEFT JOIN doctor d ON d.doctor_code = b.doctor_code WHERE b.bmc_slno = @p0", bmcSlno)
        End Function

        ''' <summary>
        ''' When the lab has no parameter row, the DTO comes back with both properties Nothing. When
        ''' several rows match, only the first is read.
        ''' </summary>
        Public Function GetLabParameter(hoCode As String, lbCode As String) As LABParameterSettingDTO
            Dim dto As New LABParameterSettingDTO
            Dim dt = Query("SELECT worklist_required, sc_required FROM lab_parameter WHERE ho_code = @p0 AND lb_code = @p1", hoCode, lbCode)
            If dt.Rows.Count > 0 Then
                dto.WorkListRequired = dt.Rows(0)("worklist_required")
                dto.SCRequired = dt.Rows(0)("sc_required")
            End If
            Return dto
        End Function

        ''' <summary>LT_CODE and LTC_DESC of the user's own lab technician.</summary>
        Public Function GetDefaultLabTechnician(userCode As String) As DataTable
            Return Query("SELECT lt_code, ltc_desc FROM lab_technician WHERE user_code = @p0", userCode)
        End Function

        ''' <summary>
        ''' The technician is left-joined on urd_done, so a result whose technician code matches no
        ''' row still comes back, with ltc_desc as an empty string.
        ''' </summary>
        Public Function GetExistingUrineMicroscopyResult(bmcSlno As String, bmcCnt As String, testCode As String) As DataTable
            Return Query("SELECT r.urc_slno, r.urc_pus, r.urc_rbc, r.urc_epith, r.urc_crystal, r.urc_cast, r.urc_parasite, r.remarks, r.urd_done," &
                " COALESCE(t.ltc_desc, '') AS ltc_desc FROM urine_microscopy_result r LEFT JOIN lab_technician t ON t.lt_code = r.urd_done" &
                " WHERE r.bmc_slno = @p0 AND r.bmc_cnt = @p1 AND r.tsc_pdcodesub = @p2", bmcSlno, bmcCnt, testCode)
        End Function

        Public Function GetProvionalAndHideStatus(bmcSlno As String, bmcCnt As String, testCode As String, testGroup As String) As DataTable
            Return Query("SELECT tsc_provisional AS ProvisionalResult, tsc_resulthide AS HideResult, work_num AS WorkNum, sample_num AS SampleNum" &
                " FROM test_line" & LineKey & " AND pd_code = @p3", bmcSlno, bmcCnt, testCode, testGroup)
        End Function

        ''' <summary>The next result serial of the hospital in that year, taken from a counter so it is never handed out twice.</summary>
        Public Function GetLastUrineMicroscopyResultSerial(hospitalCode As String, year As String) As String
            ' For a new hospital and year the insert stores and returns 1. Each later call takes
            ' the conflict branch, adds one and returns the new value, so the second call gives 2.
            ' A year that is not numeric makes CInt throw before the statement runs.
            Using conn = Open()
                Dim number = Command(conn, "INSERT INTO urine_serial (hospital_code, serial_year, last_no) VALUES (@p0, @p1, 1)" &
                    " ON CONFLICT (hospital_code, serial_year) DO UPDATE SET last_no = urine_serial.last_no + 1 RETURNING last_no",
                    hospitalCode, CInt(year)).ExecuteScalar()
                ' The serial is hospital, year and counter joined by slashes, so H1, "2026" and
                ' counter 3 give "H1/2026/3".
                Return hospitalCode & "/" & year & "/" & number
            End Using
        End Function

        ''' <summary>Inserts ("I") or updates ("U") the result and marks the test line, unless the line is already verified (ReturnStatus "C").</summary>
        Public Function SaveUrineMicroscopyResult(dto As UrineMicroscopyResultEntryDto, action As String) As UrineMicroscopyResultEntryDto
            ' Disposing an uncommitted Npgsql transaction rolls it back. The early return for a
            ' verified line, or any exception before Commit, therefore leaves nothing written.
            Using conn = Open(), tx = conn.BeginTransaction()
                Dim line = New DataTable
                ' FOR UPDATE locks the test line until this transaction ends, so a concurrent save
                ' or verification of the same line waits for it.
                line.Load(Command(conn, "SELECT tsc_verified, test_name FROM test_line" & LineKey & " FOR UPDATE", dto.UMR_BillBookNo, dto.UMR_BillNo, dto.UMR_Test).ExecuteReader())
                ' A missing test line is not refused: the result is still written, and the later
                ' test_line update matches no row.
                If line.Rows.Count > 0 AndAlso line.Rows(0)("tsc_verified") = "Y" Then
                    dto.ReturnStatus = "C"
                    dto.ReturnRemark = line.Rows(0)("test_name")
                    Return dto
                End If
                ' The array order fixes the parameter numbers, and both statements below rely on
                ' it: @p0 is the serial, @p1 to @p4 are the line key and group, and @p5 to @p15
                ' are the result fields.
                Dim values() As Object = {dto.UMR_SerialNo, dto.UMR_BillBookNo, dto.UMR_BillNo, dto.UMR_GroupOfTest, dto.UMR_Test, dto.UMR_PusCells, dto.UMR_RBC,
                    dto.UMR_Epith, dto.UMR_Crystal, dto.UMR_Cast, dto.UMR_Parasite, dto.UMR_Remarks, dto.UMR_EnteredBy, dto.UMR_OutLet, dto.UMR_User, dto.UMR_EntryDate}
                If action = "I" Then
                    Command(conn, "INSERT INTO urine_microscopy_result (urc_slno, bmc_slno, bmc_cnt, pd_code, tsc_pdcodesub, urc_pus, urc_rbc, urc_epith," &
                        " urc_crystal, urc_cast, urc_parasite, remarks, urd_done, outlet_code, user_code, entry_date)" &
                        " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15)", values).ExecuteNonQuery()
                Else
                    ' Any action other than "I" is handled as an update, which finds the row by
                    ' its serial alone.
                    Command(conn, "UPDATE urine_microscopy_result SET urc_pus = @p5, urc_rbc = @p6, urc_epith = @p7, urc_crystal = @p8, urc_cast = @p9," &
                        " urc_parasite = @p10, remarks = @p11, urd_done = @p12, outlet_code = @p13, user_code = @p14, entry_date = @p15 WHERE urc_slno = @p0", values).ExecuteNonQuery()
                End If
                ' The two Booleans bind as @p3 and @p4 and become the stored codes: provisional
                ' True and hide False give 'P' and 'N'. The line is marked result-entered in the
                ' same transaction as the result.
                Command(conn, "UPDATE test_line SET tsc_resultentered = 'Y', tsc_provisional = CASE WHEN @p3 THEN 'P' ELSE 'F' END," &
                    " tsc_resulthide = CASE WHEN @p4 THEN 'Y' ELSE 'N' END" & LineKey,
                    dto.UMR_BillBookNo, dto.UMR_BillNo, dto.UMR_Test, dto.UMR_ProvisionalResult, dto.UMR_HideResult).ExecuteNonQuery()
                tx.Commit()
                ' "T" is set only once the commit has succeeded.
                dto.ReturnStatus = "T"
                Return dto
            End Using
        End Function

        ''' <summary>The bill's test lines with an entered result in the lab and HoCode, narrowed by the caller's condition on TESTRESULT.</summary>
        Public Function GetResultVerification(option1 As String, lbCode As String, condition As String, hoCode As String, bmcSlno As String,
                                              option2 As String, flag1 As Boolean, flag2 As Boolean, flag3 As Boolean) As DataTable
            ' condition is placed into the SQL text as it stands, so it must begin with AND and
            ' may use the aliases testresult and bill. Callers read the report type under the
            ' alias pdc_reptype.
            Return Query("SELECT testresult.tsc_printed, testresult.tsc_resulthide, testresult.bmc_slno, testresult.bmc_cnt, bill.bm_no, testresult.pd_code," &
                " testresult.tsc_pdcodesub, testresult.pdc_testreptype AS pdc_reptype, testresult.pg_code, testresult.smc_slno" &
                " FROM test_line testresult JOIN bill ON bill.bmc_slno = testresult.bmc_slno" &
                " WHERE testresult.tsc_resultentered = 'Y' AND testresult.lb_code = @p0 AND bill.ho_code = @p1 AND testresult.bmc_slno = @p2 " & condition,
                lbCode, hoCode, bmcSlno)
        End Function

        ''' <summary>Every test line of the bill with an entered result.</summary>
        Public Function GetSelectedResultForTempPrint(bmcSlno As String) As DataTable
            ' Unlike GetResultVerification, this filters on neither lab nor HoCode, and it returns
            ' the hide flag as tsc_resulthideParam.
            Return Query("SELECT t.tsc_printed, t.tsc_resulthide AS tsc_resulthideParam, t.bmc_slno, t.bmc_cnt, b.bm_no, t.pd_code, t.tsc_pdcodesub," &
                " t.pdc_testreptype, t.pg_code, t.smc_slno FROM test_line t JOIN bill b ON b.bmc_slno = t.bmc_slno" &
                " WHERE t.bmc_slno = @p0 AND t.tsc_resultentered = 'Y'", bmcSlno)
        End Function
    End Class
End Namespace
