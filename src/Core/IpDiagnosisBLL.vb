Namespace Cylaza.Mediware.CAS.Core
    Public Class IpDiagnosisBLL
        ''' <summary>The coded diagnoses of an inpatient consultation. The page leaves the other filters empty.</summary>
        Public Function LoadDiagnosis(ByVal ptNo As String, ByVal opnKey As Long, ByVal diagDate As Object,
                                      ByVal icdCode As String, ByVal icdType As String, ByVal status As String) As DataTable
            Return DBHelper.GetTable(String.Format(DiagnosisBLL.DiagnosisSql, "IP_DIAGNOSIS"), ptNo, opnKey)
        End Function
    End Class
End Namespace
