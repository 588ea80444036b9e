' Tests through the site as `bash site.sh test` serves it: a copy with a fresh database holding example.sql.
Public Class PageTests
    ''' <summary>
    ''' One shared client serves every test; each test uses its own patient number, so rows saved by
    ''' one test don't appear in another's loads.
    ''' </summary>
    Private Shared ReadOnly Client As New HttpClient With {.BaseAddress = New Uri(Environment.GetEnvironmentVariable("SITE_URL")), .Timeout = TimeSpan.FromMinutes(5)}
    Private Const Page As String = "EMR/ElectroNeurophysiology.aspx"

    ''' <summary>
    ''' Posts {"paramData": {...}} as JSON to Page/method, the ASP.NET page-method form, and unwraps
    ''' the "d" property that holds the answer. .Result blocks until the response arrives.
    ''' </summary>
    Private Shared Function Post(ByVal method As String, ByVal paramData As Dictionary(Of String, String)) As JsonElement
        Dim body As New StringContent(JsonSerializer.Serialize(New Dictionary(Of String, Object) From {{"paramData", paramData}}), Encoding.UTF8, "application/json")
        Dim answer = Client.PostAsync(Page & "/" & method, body).Result
        Return JsonDocument.Parse(answer.Content.ReadAsStringAsync().Result).RootElement.GetProperty("d")
    End Function

    ' A study as the page's Save sends it.
    Private Shared Function Study(ByVal ptNo As String, ByVal visitNo As String, ByVal opip As String, ByVal studyDate As String) As Dictionary(Of String, String)
        ' Field values vary with the visit and date so assertions can find them; for example,
        ' nerve1 becomes "nerve1 " plus the date. An empty encode asks for an insert.
        Dim fields As New Dictionary(Of String, String) From {{"ptno", ptNo}, {"docode", "D01"}, {"visitNo", visitNo}, {"consultantcode", "D02"},
            {"opip", opip}, {"medication", "Pregabalin"}, {"diagnosis", "Neuropathy"}, {"date", studyDate}, {"emg", "EMG " & visitNo}, {"eeg", "Normal"}, {"encode", ""}}
        For Each key In {"nerve1", "nerve2", "nerve3", "nerve4", "nerve5", "nerve6", "nerve7", "poten1", "poten2", "poten3"}
            fields(key) = key & " " & studyDate
        Next
        Return fields
    End Function

    Private Shared Function Load(ByVal ptNo As String, ByVal visitNo As String, ByVal encode As String) As JsonElement
        Return Post("LoadElectroNeurophysiology", New Dictionary(Of String, String) From {{"ptno", ptNo}, {"visitno", visitNo}, {"docode", "D01"}, {"encode", encode}})
    End Function

    Private Shared Sub AssertPage(ByVal query As String, ByVal ptNo As String, ByVal visitNo As String, ByVal opip As String, ByVal diagnosis As String)
        ' Removing carriage returns lets the expected text, joined with vbLf, match whatever line
        ' endings the page writes.
        Dim html = Client.GetStringAsync(Page & "?" & query).Result.Replace(vbCr, "")
        Assert.Contains(">" & diagnosis & "</textarea>", html)
        Assert.Contains("id=""hdnencode"" type=""hidden"" />", html)
        Assert.DoesNotContain("SearchElectro();", html)

        ' The save uses the same patient and visit as the query, so the reload finds it as the
        ' newest study.
        Dim code = Post("SaveElectro", Study(ptNo, visitNo, opip, "14/12/2026")).GetString()
        html = Client.GetStringAsync(Page & "?" & query).Result
        Assert.Contains("id=""hdnencode"" type=""hidden"" value=""" & code & """", html)
        Assert.Contains("SearchElectro();", html)
    End Sub

    <Fact>
    Public Sub OpPageShowsTheVisitsDiagnosesThenTheNewestStudy()
        ' The expected textarea lists the coded diagnoses as "code - description", the second with
        ' a "? " prefix, then the free-text diagnosis, each ending in a line feed.
        AssertPage("OPIP=OP&pt_no=P001&VisitNo=V001&DoCode=D01&Visitdate=14/12/2026", "P001", "V001", "OP",
                   "E11.40 - Diabetic neuropathy" & vbLf & "? G56.0 - Carpal tunnel syndrome" & vbLf & "Tingling in both hands" & vbLf)
    End Sub

    <Fact>
    Public Sub IpPageShowsTheAdmissionsDiagnosesThenTheNewestStudy()
        ' The inpatient query passes the admission number, admission date, CvSlno and TrSlno,
        ' which GetIPConsultation filters on.
        AssertPage("OPIP=IP&pt_no=P002&IPNo=IP001&DoCode=D01&Admitdate=10/12/2026&CvSlno=1&TrSlno=1", "P002", "IP001", "IP",
                   "G61.0 - Guillain-Barre syndrome" & vbLf & "Weakness of the left leg" & vbLf)
    End Sub

    <Fact>
    Public Sub SaveInsertsThenUpdatesTheSameStudyKeepingApostrophes()
        Dim fields = Study("P003", "V003", "OP", "01/12/2026")
        Dim code = Post("SaveElectro", fields).GetString()
        ' Sending the returned code back as encode turns the second save into an update, which
        ' must answer the same code.
        fields("encode") = code
        fields("medication") = "Patient's own notes"
        Assert.Equal(code, Post("SaveElectro", fields).GetString())

        ' Checks that an apostrophe survives the save and the reload.
        Assert.Equal("Patient's own notes", Load("P003", "V003", code).GetProperty("medication").GetString())
        ' Splitting the history HTML on "data-encode=" and skipping the first piece counts its
        ' rows; exactly one shows the update added no row.
        Assert.Single(Load("P003", "V003", "0").GetProperty("electrodata").GetString().Split("data-encode=").Skip(1))
    End Sub

    <Fact>
    Public Sub LoadGivesTheNewestStudyWithItsHistoryOrOneStudyOrAnEmptyTable()
        ' The newer-dated study is saved first. The encode-0 load must still list it first, so the
        ' order follows the date, not the insertion.
        Dim newer = Post("SaveElectro", Study("P004", "V004", "OP", "05/12/2026")).GetString()
        Dim older = Post("SaveElectro", Study("P004", "V004", "OP", "01/12/2026")).GetString()

        Dim newest = Load("P004", "V004", "0")
        Assert.Equal(newer, newest.GetProperty("encode").GetString())
        Assert.Equal("Dr. Meera Nair", newest.GetProperty("docname").GetString())
        Dim history = newest.GetProperty("electrodata").GetString()
        ' History rows are numbered from 1 in date-descending order, showing the date as
        ' dd/MM/yyyy and the consultant's name.
        Assert.Matches("data-encode='" & newer & "'>\s*<td>1</td>\s*<td>05/12/2026</td>\s*<td>Dr. Meera Nair</td>", history)
        Assert.Matches("data-encode='" & older & "'>\s*<td>2</td>\s*<td>01/12/2026</td>", history)

        Dim one = Load("P004", "V004", older)
        Assert.Equal("nerve7 01/12/2026", one.GetProperty("nerve7").GetString())
        ' Loading one study by its code gives an empty history.
        Assert.Equal("", one.GetProperty("electrodata").GetString())

        Dim none = Load("P004", "V-NONE", "0")
        ' For a visit with no studies, the answer has no encode property and the table body is
        ' empty.
        Assert.False(none.TryGetProperty("encode", Nothing))
        Assert.Matches("<tbody>\s*</tbody>", none.GetProperty("electrodata").GetString())
    End Sub

    <Fact>
    Public Sub SaveAnswersEmptyForAMissingFieldOrAnUnknownStudy()
        Dim fields = Study("P005", "V005", "OP", "01/12/2026")
        ' A save missing the eeg field answers "".
        fields.Remove("eeg")
        Assert.Equal("", Post("SaveElectro", fields).GetString())
        fields = Study("P005", "V005", "OP", "01/12/2026")
        ' An update of a code with no study answers "" through the trailing SELECT.
        fields("encode") = "99999"
        Assert.Equal("", Post("SaveElectro", fields).GetString())
        ' Neither failed save left a study for the visit.
        Assert.False(Load("P005", "V005", "0").TryGetProperty("encode", Nothing))
    End Sub

    <Fact>
    Public Sub ConsultantSearchOffersTheDoctorsWhoseNameHoldsTheText()
        ' "nai" matches exactly one doctor through LIKE; each answer item carries value (DO_CODE)
        ' and label (name).
        Dim doctor = Assert.Single(Post("SearchDoctor", New Dictionary(Of String, String) From {{"name", "nai"}}).EnumerateArray())
        Assert.Equal("D02", doctor.GetProperty("value").GetString())
        Assert.Equal("Dr. Meera Nair", doctor.GetProperty("label").GetString())
    End Sub

    <Fact>
    Public Sub PrintPreviewShowsTheSavedStudy()
        Dim code = Post("SaveElectro", Study("P006", "IP006", "IP", "03/12/2026")).GetString()
        ' VisitNo is left empty so the page takes IpNo, and encode picks the saved study.
        Dim html = Client.GetStringAsync("EMR/PrintPreview.aspx?Page=ELECTRONEURO&PT_NO=P006&DoCode=D01&Popup=Y&VisitNo=&encode=" & code & "&IpNo=IP006").Result
        For Each value In {"P006", "03/12/2026", "Dr. Meera Nair", "Neuropathy", "Pregabalin", "nerve1 03/12/2026", "nerve7 03/12/2026", "EMG IP006", "poten3 03/12/2026", "Normal", "window.print()"}
            Assert.Contains(value, html)
        Next
    End Sub
End Class
