Namespace Cylaza.Mediware.CAS.Core
    Public Class OpConsultBLL
        ''' <summary>The doctor's consultation for the visit; an empty one where there is none. The page asks with status "N".</summary>
        Public Function GetOpConsultation(ByVal visitNo As String, ByVal ptNo As String, ByVal doCode As String, ByVal status As String) As OpConsultDto
            Dim consult As New OpConsultDto
            For Each row As DataRow In DBHelper.GetTable("SELECT OPN_KEY, OTHER_DIAGNOSIS FROM OP_CONSULT WHERE VSC_SLNO = @p0 AND PT_NO = @p1 AND DO_CODE = @p2", visitNo, ptNo, doCode).Rows
                consult.OpnKey = row("OPN_KEY")
                consult.OtherDiagnosis = row("OTHER_DIAGNOSIS") & ""
            Next
            Return consult
        End Function
    End Class
End Namespace
