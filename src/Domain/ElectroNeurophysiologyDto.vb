Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>One electroneurophysiology study; PHY_CODE is empty or 0 for a new one.</summary>
    Public Class ElectroNeurophysiologyDto
        ''' <summary>
        ''' This is text; the save reads it with Val, so "", "0" and non-numeric text all mean a new
        ''' study.
        ''' </summary>
        Public Property PHY_CODE As String
        Public Property PT_NO As String
        Public Property VSC_SLNO As String
        Public Property DO_CODE As String
        ''' <summary>
        ''' This holds a DO_CODE; the load joins it to DOCTOR to get DOC_NAME.
        ''' </summary>
        Public Property PHY_CONSULTANT As String
        Public Property PAT_TYPE As String
        ''' <summary>
        ''' The save stores this as yyyy-MM-dd text, so any time part is dropped.
        ''' </summary>
        Public Property PHY_DATE As Date
        Public Property DIAGNOSIS As String
        Public Property MEDICATION As String
        ''' <summary>
        ''' NERVE1–7, EMG, POTEN1–3 and EEG are saved as free text into the columns of the same
        ''' names.
        ''' </summary>
        Public Property NERVE1 As String
        Public Property NERVE2 As String
        Public Property NERVE3 As String
        Public Property NERVE4 As String
        Public Property NERVE5 As String
        Public Property NERVE6 As String
        Public Property NERVE7 As String
        Public Property EMG As String
        Public Property POTEN1 As String
        Public Property POTEN2 As String
        Public Property POTEN3 As String
        Public Property EEG As String
    End Class
End Namespace
