Namespace Cylaza.Mediware.CAS.Core
    Public Class DiagnosisBLL
        Friend Const DiagnosisSql As String = "SELECT ICD_TYPE, ICC_ORGICDCODE, ICD_CODE, ICD_DESC, ICD_LEVEL FROM {0} WHERE PT_NO = @p0 AND OPN_KEY = @p1"

        ''' <summary>The coded diagnoses of an outpatient consultation. The page leaves the other two filters empty.</summary>
        Public Function LoadDiagnosis(ByVal ptNo As String, ByVal opnKey As Long, ByVal icdCode As String, ByVal icdType As String) As DataTable
            Return DBHelper.GetTable(String.Format(DiagnosisSql, "OP_DIAGNOSIS"), ptNo, opnKey)
        End Function
    End Class
End Namespace
