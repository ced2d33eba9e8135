Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' One hospital as Retrieve returns it, holding only its central flag.
    ''' </summary>
    Public Class HospitalDto
        Public Property CentralHospital As Boolean
    End Class
End Namespace
