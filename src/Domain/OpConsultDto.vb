Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>An outpatient visit's consultation: its key and the diagnosis written outside the coded ones.</summary>
    Public Class OpConsultDto
        Public Property OpnKey As Long
        Public Property OtherDiagnosis As String = ""
    End Class
End Namespace
