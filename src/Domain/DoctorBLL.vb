Namespace Cylaza.Mediware.CAS.Domain

    Public Class DoctorBLL

        ''' <summary>
        ''' Leaves with their doctor and department, dates as dd/MM/yyyy text. sCriteria is appended
        ''' to the WHERE clause as it is, so each of its conditions starts with AND. In it A is the
        ''' leave, B the doctor and C the department.
        ''' </summary>
        Public Function GetDoctorsLeave(ByVal sCriteria As String) As DataTable
            Return ExecuteQuery("SELECT C.DP_NAME AS ""DEPARTMENT"", B.DO_SPECIALITY AS ""SPECIALITY"", B.DO_NAME AS ""DOCTOR"", " &
                "TO_CHAR(A.DO_DATE, 'DD/MM/YYYY') AS ""LEAVEFROM"", TO_CHAR(A.DO_TODATE, 'DD/MM/YYYY') AS ""LEAVETO"", " &
                "A.DO_SESSION AS ""ConsultSession"", A.DO_REMARKS AS ""remarks"" " &
                "FROM DOCTOR_LEAVE A, DOCTOR B, DEPARTMENT C WHERE A.DO_CODE = B.DO_CODE AND B.DP_CODE = C.DP_CODE " &
                sCriteria & " ORDER BY A.DO_DATE, B.DO_NAME")
        End Function

        ''' <summary>
        ''' Doctors as DocName and DoCode. Each filter applies only when it is not empty.
        ''' </summary>
        Public Function GetDatatable(ByVal sDoctorCode As String, ByVal sDoctorName As String, ByVal sDepartmentCode As String, ByVal sSpeciality As String) As DataTable
            Return ExecuteQuery("SELECT DO_NAME AS ""DocName"", DO_CODE AS ""DoCode"" FROM DOCTOR " &
                "WHERE (@code = '' OR DO_CODE = @code) AND (@name = '' OR DO_NAME = @name) " &
                "AND (@dept = '' OR DP_CODE = @dept) AND (@spec = '' OR DO_SPECIALITY = @spec) ORDER BY DO_NAME",
                New NpgsqlParameter("code", sDoctorCode), New NpgsqlParameter("name", sDoctorName),
                New NpgsqlParameter("dept", sDepartmentCode), New NpgsqlParameter("spec", sSpeciality))
        End Function

    End Class

End Namespace
