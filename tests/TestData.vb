Imports System.Configuration
Imports Npgsql

''' <summary>Rows a test puts into the test database itself, each under codes of its own.</summary>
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

    ''' <summary>A bill under a new code with a urine microscopy line ("1", test "UM") and a second line ("2", test "CBC") in lab L1, HoCode HO.</summary>
    Function NewBill() As String
        Dim code = NewCode()
        Scalar("INSERT INTO hospital VALUES (@p0, 'Hospital ' || @p0); INSERT INTO patient VALUES (@p0, 'Patient ' || @p0, 'M', 30, 2, 0);" &
            " INSERT INTO lab_technician VALUES (@p0, 'Tech ' || @p0, @p0);" &
            " INSERT INTO bill VALUES (@p0, 'B-' || @p0, 'HO', @p0, @p0, NULL, 'O');" &
            " INSERT INTO test_line (bmc_slno, bmc_cnt, pd_code, tsc_pdcodesub, test_name, pg_code, pdc_testreptype, lb_code, smc_slno)" &
            " VALUES (@p0, '1', 'URINE', 'UM', 'Urine Microscopy', 'PG', 'U', 'L1', 'S1'), (@p0, '2', 'HAEM', 'CBC', 'Blood Count', 'PG', 'H', 'L1', 'S2')", code)
        Return code
    End Function
End Module
