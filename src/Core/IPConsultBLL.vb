Namespace Cylaza.Mediware.CAS.Core
    Public Class IPConsultBLL
        ''' <summary>The doctor's newest consultation of the admission up to the given day; an empty one where there is none.</summary>
        Public Function GetIPConsultation(ByVal ipNo As String, ByVal ptNo As String, ByVal doCode As String, ByVal admitDate As Date,
                                          ByVal cvSlno As String, ByVal trSlno As String, ByVal day As Date) As IPConsultDto
            ' When no row matches, this new DTO is returned unchanged: OpnKey 0 and an empty
            ' diagnosis.
            Dim consult As New IPConsultDto
            ' Both dates are bound as yyyy-MM-dd text, whose order matches date order. DESC with
            ' LIMIT 1 keeps only the latest consultation on or before day, so the loop runs at
            ' most once.
            For Each row As DataRow In DBHelper.GetTable("SELECT OPN_KEY, OTHER_DIAGNOSIS FROM IP_CONSULT WHERE IP_NO = @p0 AND PT_NO = @p1 AND DO_CODE = @p2 AND ADMIT_DATE = @p3 AND CV_SLNO = @p4 AND TR_SLNO = @p5 AND CONSULT_DATE <= @p6 ORDER BY CONSULT_DATE DESC LIMIT 1",
                                                         ipNo, ptNo, doCode, admitDate.ToString("yyyy-MM-dd"), cvSlno, trSlno, day.ToString("yyyy-MM-dd")).Rows
                consult.OpnKey = row("OPN_KEY")
                ' Appending "" turns a DBNull column into an empty string.
                consult.IPOthrDiagnosis = row("OTHER_DIAGNOSIS") & ""
            Next
            Return consult
        End Function
    End Class
End Namespace
