Namespace Cylaza.Mediware.CAS.Core
    Public Class DoctorBLL
        ''' <summary>The doctors whose name holds the given text, by name.</summary>
        Public Function SearchDoctor(ByVal name As String) As DataTable
            Return DBHelper.GetTable("SELECT DO_CODE, DOC_NAME FROM DOCTOR WHERE DOC_NAME LIKE '%' || @p0 || '%' ORDER BY DOC_NAME", name)
        End Function
    End Class
End Namespace
