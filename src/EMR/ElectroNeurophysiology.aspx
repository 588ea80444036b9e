<%@ Page Language="vb" AutoEventWireup="false" Inherits="EMR_ElectroNeurophysiology" CodeBehind="ElectroNeurophysiology.aspx.vb" %>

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
    <script src="../jqueryui/js/jquery.min.js" type="text/javascript"></script>
    <script src="../jqueryui/js/jquery-ui.js" type="text/javascript"></script>
    <script src="ElectroNeurophysiology.js" type="text/javascript"></script>

    <script type="text/javascript">
        function GetVisitParams(paramData) {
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
            return paramData;
        }

        function GetPrintContent(paramData) {
            GetVisitParams(paramData);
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
        <div style="clear: both; padding: 10px;">
            <table class="TableData" style="width: 100%;">
                <tr><td class="SubText">Nerve Conduction - Nerve 1</td><td><textarea class="Electro" data-key="nerve1"></textarea></td></tr>
                <tr><td class="SubText">Nerve Conduction - Nerve 2</td><td><textarea class="Electro" data-key="nerve2"></textarea></td></tr>
                <tr><td class="SubText">Nerve Conduction - Nerve 3</td><td><textarea class="Electro" data-key="nerve3"></textarea></td></tr>
                <tr><td class="SubText">Nerve Conduction - Nerve 4</td><td><textarea class="Electro" data-key="nerve4"></textarea></td></tr>
                <tr><td class="SubText">Nerve Conduction - Nerve 5</td><td><textarea class="Electro" data-key="nerve5"></textarea></td></tr>
                <tr><td class="SubText">Nerve Conduction - Nerve 6</td><td><textarea class="Electro" data-key="nerve6"></textarea></td></tr>
                <tr><td class="SubText">Nerve Conduction - Nerve 7</td><td><textarea class="Electro" data-key="nerve7"></textarea></td></tr>
                <tr><td class="SubText">EMG</td><td><textarea class="Electro" data-key="emg"></textarea></td></tr>
                <tr><td class="SubText">Evoked Potential 1</td><td><textarea class="Electro" data-key="poten1"></textarea></td></tr>
                <tr><td class="SubText">Evoked Potential 2</td><td><textarea class="Electro" data-key="poten2"></textarea></td></tr>
                <tr><td class="SubText">Evoked Potential 3</td><td><textarea class="Electro" data-key="poten3"></textarea></td></tr>
                <tr><td class="SubText">EEG</td><td><textarea class="Electro" data-key="eeg"></textarea></td></tr>
            </table>
            <input type="button" class="NewButton" value="Save" onclick="SaveElectro();" />
            <input type="button" class="NewButton" value="Print" onclick="GetPrintContent({});" />
            <div id="divElectroHistory"></div>
        </div>
        <input type="button" id="btnLoad" runat="server" class="NewButton" value="" style="min-width: 90px;
            height: 30px; display: none;" />
    </div>
    </form>
</body>
</html>
