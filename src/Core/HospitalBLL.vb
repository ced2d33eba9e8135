Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class HospitalBLL
        ''' <summary>
        ''' Returns one DTO per HOSPITAL row in HOSPITAL_CODE order, carrying only the central flag.
        ''' </summary>
        Public Function Retrieve(ByVal objCriteria As Criteria) As List(Of HospitalDto)
            Dim hospitals As New List(Of HospitalDto)
            For Each dr As DataRow In DataAccess.GetTable("SELECT CENTRAL_HOSPITAL FROM HOSPITAL ORDER BY HOSPITAL_CODE").Rows
                ' Convert.ToBoolean reads a stored 1 as True and 0 as False.
                hospitals.Add(New HospitalDto With {.CentralHospital = Convert.ToBoolean(dr("CENTRAL_HOSPITAL"))})
            Next
            Return hospitals
        End Function

        ''' <summary>
        ''' The aliases give the columns the names HospitalCode and HospitalName that callers read.
        ''' </summary>
        Public Function RetrieveAsDt() As DataTable
            Return DataAccess.GetTable("SELECT HOSPITAL_CODE AS HospitalCode, HOSPITAL_NAME AS HospitalName FROM HOSPITAL ORDER BY HOSPITAL_CODE")
        End Function
    End Class
End Namespace
