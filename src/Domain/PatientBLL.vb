Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Patient data. The Doctors Leave page only constructs it.
    ''' </summary>
    Public Class PatientBLL
    End Class

End Namespace
