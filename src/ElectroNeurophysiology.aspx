<%@ Page Language="vb" AutoEventWireup="false" Inherits="EMR_ElectroNeurophysiology" CodeFile="ElectroNeurophysiology.aspx.vb" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>Electro Neurophysiology</title>
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" />
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.min.css" rel="stylesheet"
        type="text/css" />
    <link href="../CSS/jquery.datetimepicker.css" rel="stylesheet" type="text/css" />

    <script type="text/javascript">
        function GetPrintContent(paramData) {
            paramData.PT_NO = '<%=HttpUtility.JavaScriptStringEncode(Request("Pt_No")) %>';
            paramData.docode = '<%=HttpUtility.JavaScriptStringEncode(Request("DoCode")) %>';
            if ('<%=HttpUtility.JavaScriptStringEncode(Request("OPIP")) %>' == "IP") {
                paramData.visitNo = '<%=HttpUtility.JavaScriptStringEncode(Request("IpNo")) %>';
                paramData.date = '<%=Date.Today.ToString("dd/MM/yyyy",System.Globalization.CultureInfo.InvariantCulture) %>';
            } else {
                paramData.visitNo = '<%=HttpUtility.JavaScriptStringEncode(Request("VisitNo")) %>';
                paramData.date = '<%=HttpUtility.JavaScriptStringEncode(Request("Visitdate")) %>';
            }

            paramData.opip = '<%=HttpUtility.JavaScriptStringEncode(Request("OPIP")) %>';
            var url = "";
            url = "../EMR/PrintPreview.aspx?Page=ELECTRONEURO&PT_NO=" + '<%=HttpUtility.JavaScriptStringEncode(Request("PT_NO")) %>' + "&DoCode=" + '<%=HttpUtility.JavaScriptStringEncode(Request("DoCode")) %>' + "&Popup=Y&VisitNo=" + '<%=HttpUtility.JavaScriptStringEncode(Request("VisitNo")) %>' + "&encode=" + $("#hdnencode").val() + "&IpNo=" + '<%=HttpUtility.JavaScriptStringEncode(Request("IpNo")) %>';
            window.open(url, "List", "_blank");
            return
        }
    </script>
</head>
<body>
    <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server">
    </asp:ScriptManager>
    <asp:UpdateProgress ID="updateProgress1" runat="server">
        <ProgressTemplate>
            <div class="divLoadStatus" style="top: 40px">
                Working...Please Wait...
            </div>
        </ProgressTemplate>
    </asp:UpdateProgress>
    <div id="SummaryDiv" style="width: 100%; padding: 3px !important; box-sizing: border-box;">
        <div class="TitleDisplay">
            <label id="lblTitle" runat="server">
                Electro Neurophysiology
            </label>
            <label class="SubText">
                Consultant Doctor</label>
            <input type="text" id="txtDoctor" runat="server" style="width: 220px;" placeholder="Select Consultant" class="Mandatory" />
                <input type="hidden" id="hdnConsultantDocode" />
                <input type="hidden" id="hdnencode" runat="server" />
            </div>
            <div style="width: 47%; float: left; padding: 10px;">
                <label class="SubText">
                    Diagnosis/Clinical Data</label>
                <textarea id="txtDiagnosis" runat="server" maxlength="500" style="width: 100%; height: 75px;"></textarea>
            </div>
            <div style="width: 47%; float: left; padding: 10px;">
                <label class="SubText">
                    Medication taken/Notes</label>
                <textarea id="txtMedication" runat="server" maxlength="500" style="width: 100%; height: 75px;"
                    class="Mandatory"></textarea>

        </div>
        <input type="button" id="btnLoad" runat="server" class="NewButton" value="" style="min-width: 90px;
            height: 30px; display: none;" />
    </div>
    </form>
</body>
</html>
