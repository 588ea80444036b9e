Imports Cylaza.Mediware.CAS.Domain
Imports System.Web
Imports System.Web.Services
Imports Cylaza.Mediware.CAS.Core
Imports System.Text

Partial Class EMR_ElectroNeurophysiology
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim commFun As New GenFunction
        Try
            ' The session check runs on every request, postbacks included, before any data is
            ' read; an exception it raises is caught and logged below like any other.
            commFun.CheckSession()
            ' All loading happens only on the first GET, so the diagnosis text and hidden record
            ' key are set once and kept across postbacks.
            If Not IsPostBack Then

                Dim dtElectro As New DataTable
                Dim sbDiag As New StringBuilder
                ' Any OPIP value other than "OP", including a missing one, takes the inpatient
                ' branch.
                If Request("OPIP") = "OP" Then
                    Dim diagBLL As New DiagnosisBLL
                    Dim opconsultDto As New OpConsultDto()
                    Dim opconsultbll As New OpConsultBLL
                    opconsultDto = opconsultbll.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "N")
                    ' The outpatient consultation's OpnKey is what links the patient's diagnosis
                    ' rows to this visit, so the consultation must be fetched first.
                    dtElectro = diagBLL.LoadDiagnosis(Request("pt_no"), opconsultDto.OpnKey, "", "")
                    ' The text is built when there are coded diagnoses or non-blank free-text
                    ' diagnosis; both sides of Or are always evaluated.
                    If dtElectro.Rows.Count > 0 Or opconsultDto.OtherDiagnosis.Trim.Length > 0 Then
                        ' An empty filter selects every row, and the sort string orders them
                        ' ascending by ICD_LEVEL.
                        For Each row As DataRow In dtElectro.Select("", "ICD_LEVEL")
                            ' Rows whose ICD_TYPE is 1 get a "? " prefix ahead of the code.
                            If row("ICD_TYPE") = 1 Then
                                sbDiag.Append("? ")
                            End If
                            ' ICC_ORGICDCODE is preferred when present and ICD_CODE is the
                            ' fallback, so a row with type 1, a null original code, code A and
                            ' description B yields "? A - B" followed by CRLF.
                            If IsDBNull(row("ICC_ORGICDCODE")) = False Then
                                sbDiag.Append(row("ICC_ORGICDCODE") & " - " & row("ICD_DESC") & vbCrLf)
                            Else
                                sbDiag.Append(row("ICD_CODE") & " - " & row("ICD_DESC") & vbCrLf)
                            End If
                        Next
                        ' Free-text diagnosis follows all coded lines, on its own line.
                        sbDiag.AppendLine(opconsultDto.OtherDiagnosis)
                    End If
                Else
                    Dim diagBLL As New IpDiagnosisBLL
                    Dim ipconsultDto As New IPConsultDto()
                    Dim ipconsultbll As New IPConsultBLL
                    Dim admitdate As Date
                    ' The admission date arrives as dd/MM/yyyy text and is converted before the
                    ' inpatient consultation lookup.
                    commFun.ConvertToDate(Request("Admitdate"), admitdate, "dd/MM/yyyy")

                    ' The inpatient lookup also needs the CvSlno and TrSlno request values and
                    ' today's date, unlike the outpatient one.
                    ipconsultDto = ipconsultbll.GetIPConsultation(Request("IPNo"), Request("pt_no"), Request("DoCode"), admitdate, Request("CvSlno"), Request("TrSlno"), Date.Today)
                    dtElectro = diagBLL.LoadDiagnosis(Request("pt_no"), ipconsultDto.OpnKey, Nothing, "", "", "")
                    ' Same assembly as the outpatient branch, using the inpatient free-text
                    ' diagnosis field.
                    If dtElectro.Rows.Count > 0 Or ipconsultDto.IPOthrDiagnosis.Trim.Length > 0 Then
                        For Each row As DataRow In dtElectro.Select("", "ICD_LEVEL")
                            If row("ICD_TYPE") = 1 Then
                                sbDiag.Append("? ")
                            End If
                            If IsDBNull(row("ICC_ORGICDCODE")) = False Then
                                sbDiag.Append(row("ICC_ORGICDCODE") & " - " & row("ICD_DESC") & vbCrLf)
                            Else
                                sbDiag.Append(row("ICD_CODE") & " - " & row("ICD_DESC") & vbCrLf)
                            End If
                        Next
                        sbDiag.AppendLine(ipconsultDto.IPOthrDiagnosis)
                    End If
                End If
                ' The diagnosis box is prefilled with the assembled text, or left empty when
                ' neither branch appended anything.
                txtDiagnosis.Value = sbDiag.ToString
                Dim invbll As New InvestigationBLL
                Dim visitNo As String = ""
                ' A missing IPNO gives Nothing, which VB compares equal to "", so outpatients fall
                ' through to visitno.
                If Request("IPNO") <> "" Then
                    visitNo = Request("IPNO")
                Else
                    visitNo = Request("visitno")
                End If
                ' Record key 0 asks for all saved records for this patient, visit and doctor
                ' rather than a single one.
                dtElectro = invbll.LoadElectroNeurophysiology(Request("pt_no"), visitNo, Request("docode"), 0)
                If dtElectro.Rows.Count > 0 Then
                    hdnencode.Value = dtElectro.Rows(0)("PHY_CODE")
                    ' Only when a saved record exists is the first row's PHY_CODE stored and the
                    ' SearchElectro client script registered.
                    commFun.RunScript(Me, "SearchElectro();", True)
                End If
            End If
        Catch ex As Exception
            ' Errors are logged, not rethrown, so the page still renders with whatever fields were
            ' set before the failure.
            commFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Maps the posted form keys onto a DTO and saves it, returning the data layer's result, or an
    ''' empty string when any step throws, including a missing key in paramData.
    ''' </summary>
    <WebMethod()>
    Public Shared Function SaveElectro(ByVal paramData As Dictionary(Of String, String)) As String
        Dim commFun As New GenFunction
        Try
            Dim invbll As New InvestigationBLL
            Dim ElectroDto As New ElectroNeurophysiologyDto
            ElectroDto.PT_NO = paramData("ptno")
            ElectroDto.DO_CODE = paramData("docode")
            ElectroDto.VSC_SLNO = paramData("visitNo")
            ElectroDto.PHY_CONSULTANT = paramData("consultantcode")
            ' Any opip other than "OP" is stored as inpatient "I".
            If paramData("opip") = "OP" Then
                ElectroDto.PAT_TYPE = "O"
            Else
                ElectroDto.PAT_TYPE = "I"
            End If
            ElectroDto.MEDICATION = paramData("medication")
            ElectroDto.DIAGNOSIS = paramData("diagnosis")
            ' The posted date text is converted with the dd/MM/yyyy format into PHY_DATE.
            commFun.ConvertToDate(paramData("date"), ElectroDto.PHY_DATE, "dd/MM/yyyy")
            ElectroDto.NERVE1 = paramData("nerve1")
            ElectroDto.NERVE2 = paramData("nerve2")
            ElectroDto.NERVE3 = paramData("nerve3")
            ElectroDto.NERVE4 = paramData("nerve4")
            ElectroDto.NERVE5 = paramData("nerve5")
            ElectroDto.NERVE6 = paramData("nerve6")

            ElectroDto.NERVE7 = paramData("nerve7")

            ElectroDto.EMG = paramData("emg")
            ElectroDto.POTEN1 = paramData("poten1")
            ElectroDto.POTEN2 = paramData("poten2")
            ElectroDto.POTEN3 = paramData("poten3")
            ElectroDto.EEG = paramData("eeg")
            ' The encode value passed back from the page is put in PHY_CODE, the same field the
            ' load path returns as encode.
            ElectroDto.PHY_CODE = paramData("encode")

            Return invbll.SaveElectroNeurophysiology(ElectroDto)
        Catch ex As Exception
            commFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns one record's fields, plus, when the requested key is 0, an HTML list of every
    ''' matching record; with no rows, only an empty list table is returned.
    ''' </summary>
    <WebMethod()>
    Public Shared Function LoadElectroNeurophysiology(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim commFun As New GenFunction
        Dim invbll As New InvestigationBLL
        Dim dtElectro As New DataTable
        Dim dict As New Dictionary(Of String, String)
        Try
            ' Val turns a blank or non-numeric encode into 0, so such a request is treated as a
            ' list request.
            dtElectro = invbll.LoadElectroNeurophysiology(paramData("ptno"), paramData("visitno"), paramData("docode"), Val(paramData("encode")))
            If dtElectro.Rows.Count > 0 Then

                ' Concatenating with "" turns DBNull column values into empty strings, so every
                ' returned key has a string value.
                dict.Add("medication", dtElectro.Rows(0)("medication") & "")
                dict.Add("diagnosis", dtElectro.Rows(0)("diagnosis") & "")
                dict.Add("docode", dtElectro.Rows(0)("DO_CODE") & "")
                dict.Add("consultantcode", dtElectro.Rows(0)("PHY_CONSULTANT") & "")
                dict.Add("docname", dtElectro.Rows(0)("doc_name") & "")

                dict.Add("nerve1", dtElectro.Rows(0)("NERVE1") & "")
                dict.Add("nerve2", dtElectro.Rows(0)("NERVE2") & "")
                dict.Add("nerve3", dtElectro.Rows(0)("NERVE3") & "")
                dict.Add("nerve4", dtElectro.Rows(0)("NERVE4") & "")
                dict.Add("nerve5", dtElectro.Rows(0)("NERVE5") & "")
                dict.Add("nerve6", dtElectro.Rows(0)("NERVE6") & "")
                dict.Add("nerve7", dtElectro.Rows(0)("NERVE7") & "")
                dict.Add("poten1", dtElectro.Rows(0)("poten1") & "")
                dict.Add("poten2", dtElectro.Rows(0)("poten2") & "")
                dict.Add("poten3", dtElectro.Rows(0)("poten3") & "")
                dict.Add("emg", dtElectro.Rows(0)("emg") & "")
                dict.Add("eeg", dtElectro.Rows(0)("eeg") & "")
                dict.Add("encode", dtElectro.Rows(0)("PHY_CODE") & "")
                ' The detail keys always come from the first row; the list table is only built in
                ' list mode (key 0), otherwise electrodata is empty.
                If Val(paramData("encode")) = 0 Then
                    Dim sb As New StringBuilder()
                    Dim phyDate As String = ""
                    sb.AppendLine("<table id='tblElectroSearch' class='TableData FS11' cellpadding='2' cellspacing='0'>")
                    sb.AppendLine("<thead>")
                    sb.AppendLine("<tr>")
                    sb.AppendLine("<th class='TableHead' style='width:2%;text-align:left;'>Sl#</th>")
                    sb.AppendLine("<th class='TableHead' style='width:15%;text-align:left;'>Date</th>")
                    sb.AppendLine("<th class='TableHead' style='width:68%;text-align:left;'>Consultant</th>")
                    sb.AppendLine("</tr>")
                    sb.AppendLine("</thead>")
                    sb.AppendLine("<tbody>")
                    Dim sno As Integer = 1
                    For Each row As DataRow In dtElectro.Rows
                        ' Each row carries its PHY_CODE in data-encode, the value this method
                        ' accepts as encode to load that single record.
                        sb.AppendLine("<tr data-encode='" & row("PHY_CODE") & "'>")
                        sb.AppendLine("<td>" & sno & "</td>")
                        ' A null PHY_DATE shows a blank cell; phyDate is reset per row so an
                        ' earlier date is not repeated.
                        If Not IsDBNull(row("PHY_DATE")) Then
                            phyDate = commFun.GetDateString(CDate(row("PHY_DATE")), "dd/MM/yyyy")
                        Else
                            phyDate = ""
                        End If
                        sb.AppendLine("<td>" & phyDate & "</td>")
                        sb.AppendLine("<td>" & row("Doc_name") & "</td>")
                        sb.AppendLine("</tr>")
                        sno = sno + 1
                    Next


                    sb.AppendLine("</tbody>")
                    sb.AppendLine("</table>")
                    dict.Add("electrodata", sb.ToString())
                Else
                    dict.Add("electrodata", "")
                End If
            Else
                ' With no rows, only electrodata is returned, holding a header-only table, so
                ' callers must not expect the detail keys.
                Dim sb As New StringBuilder()

                sb.AppendLine("<table id='tblElectroSearch' class='TableData FS11' cellpadding='2' cellspacing='0'>")
                sb.AppendLine("<thead>")
                sb.AppendLine("<tr>")
                sb.AppendLine("<th class='TableHead' style='width:2%;text-align:left;'>Sl#</th>")
                sb.AppendLine("<th class='TableHead' style='width:15%;text-align:left;'>Date</th>")
                sb.AppendLine("<th class='TableHead' style='width:68%;text-align:left;'>Consultant</th>")
                sb.AppendLine("</tr>")
                sb.AppendLine("</thead>")
                sb.AppendLine("<tbody>")
                sb.AppendLine("</tbody>")
                sb.AppendLine("</table>")
                dict.Add("electrodata", sb.ToString())

            End If
            Return dict
        Catch ex As Exception
            commFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' On failure the dictionary is returned as filled so far, which may hold only some of
            ' the keys.
            Return dict
        End Try
    End Function

    ''' <summary>
    ''' Turns each doctor matched by name into a label/value pair of DOC_NAME and DO_CODE; it has no
    ''' error handling, so any exception propagates to the caller.
    ''' </summary>
    <WebMethod()>
    Public Shared Function SearchDoctor(ByVal paramData As Dictionary(Of String, String)) As List(Of Dictionary(Of String, String))
        Dim doctors As New List(Of Dictionary(Of String, String))
        For Each row As DataRow In New DoctorBLL().SearchDoctor(paramData("name")).Rows
            doctors.Add(New Dictionary(Of String, String) From {{"label", row("DOC_NAME") & ""}, {"value", row("DO_CODE") & ""}})
        Next
        Return doctors
    End Function
End Class
