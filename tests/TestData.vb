Imports System.Configuration
Imports Npgsql

''' <summary>Rows a test puts into the program's database itself, each under codes of its own.</summary>
Module TestData
    Function Scalar(sql As String, ParamArray values() As Object) As Object
        Using conn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            conn.Open()
            Dim cmd As New NpgsqlCommand(sql, conn)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Function NewCode() As String
        Return Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>A bill under a new code, which also names its hospital, patient, doctor, HoCode, lab, user and the user's lab
    ''' technician: a urine microscopy line ("1", test "UM") and a second line ("2", test "CBC"); worklist and sample required.</summary>
    Function NewBill() As String
        Dim code = NewCode()
        Scalar("INSERT INTO hospital VALUES (@p0, 'Hospital ' || @p0); INSERT INTO patient VALUES (@p0, 'Patient ' || @p0, 'M', 30, 2, 0);" &
            " INSERT INTO doctor VALUES (@p0, 'Dr ' || @p0); INSERT INTO lab_technician VALUES (@p0, 'Tech ' || @p0, @p0);" &
            " INSERT INTO bill VALUES (@p0, 'B-' || @p0, @p0, @p0, @p0, @p0, 'O'); INSERT INTO lab_parameter VALUES (@p0, @p0, 'Y', 'Y');" &
            " INSERT INTO test_line (bmc_slno, bmc_cnt, pd_code, tsc_pdcodesub, test_name, pg_code, pdc_testreptype, lb_code, smc_slno, work_num, sample_num)" &
            " VALUES (@p0, '1', 'URINE', 'UM', 'Urine Microscopy', 'PG', 'U', @p0, 'S1', 'W1', 'N1'), (@p0, '2', 'HAEM', 'CBC', 'Blood Count', 'PG', 'H', @p0, 'S2', 'W2', 'N2')", code)
        Return code
    End Function

    Sub Grant(code As String, ParamArray rights() As String)
        For Each menuRight In rights
            Scalar("INSERT INTO user_right VALUES (@p0, @p0, 'LR', @p1)", code, menuRight)
        Next
    End Sub

    ''' <summary>A saved result (serial code/S, pus cells 2-4) on the bill's urine microscopy line, marked entered.</summary>
    Sub SaveResult(code As String, hidden As String)
        Scalar("INSERT INTO urine_microscopy_result VALUES (@p0 || '/S', @p0, '1', 'URINE', 'UM', '2-4', '1-2', 'Few', 'Nil', 'Nil', 'Nil', 'seen', @p0, 'OUT1', @p0, now());" &
            " UPDATE test_line SET tsc_resultentered = 'Y', tsc_resulthide = @p1 WHERE bmc_slno = @p0 AND bmc_cnt = '1'", code, hidden)
    End Sub
End Module
