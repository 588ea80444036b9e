''' <summary>
''' Shows a printable electroneurophysiology study. Page_Load acts only when the Page query value is
''' ELECTRONEURO: it loads the study named by encode, or for encode 0 the newest for the admission
''' (IpNo preferred over VisitNo). It keeps the first row in Study and its dd/MM/yyyy date in
''' StudyDate. Field HTML-encodes one column of Study and needs Study to be set.
''' </summary>
Public Class EMR_PrintPreview
    Inherits System.Web.UI.Page

    Protected Study As DataRow
    Protected StudyDate As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim commFun As New GenFunction
        commFun.CheckSession()
        If Request("Page") = "ELECTRONEURO" Then
            Dim visitNo As String = If(Request("IpNo") <> "", Request("IpNo"), Request("VisitNo"))
            Dim dtElectro As DataTable = New InvestigationBLL().LoadElectroNeurophysiology(Request("PT_NO"), visitNo, Request("DoCode"), Val(Request("encode")))
            If dtElectro.Rows.Count > 0 Then
                Study = dtElectro.Rows(0)
                If Not IsDBNull(Study("PHY_DATE")) Then StudyDate = commFun.GetDateString(CDate(Study("PHY_DATE")), "dd/MM/yyyy")
            End If
        End If
    End Sub

    Protected Function Field(ByVal name As String) As String
        Return Server.HtmlEncode(Study(name) & "")
    End Function
End Class
