Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>An inpatient admission's consultation: its key and the diagnosis written outside the coded ones.</summary>
    Public Class IPConsultDto
        Public Property OpnKey As Long
        Public Property IPOthrDiagnosis As String = ""
    End Class
End Namespace
