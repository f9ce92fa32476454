Namespace Cylaza.Mediware.CAS.Domain

    Public Class SettingsBLL

        ''' <summary>
        ''' Departments as DepartmentName and DEPARTMENTCODE, by name.
        ''' </summary>
        Public Function GetDepartment() As DataTable
            Return ExecuteQuery("SELECT DP_NAME AS ""DepartmentName"", DP_CODE AS ""DEPARTMENTCODE"" FROM DEPARTMENT ORDER BY DP_NAME")
        End Function

    End Class

End Namespace
