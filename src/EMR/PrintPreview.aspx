<%@ Page Language="vb" AutoEventWireup="false" Inherits="EMR_PrintPreview" CodeBehind="PrintPreview.aspx.vb" %>

<!DOCTYPE html>
<html>
<head>
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>Electro Neurophysiology</title>
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
</head>
<body onload="window.print();">
    <% If Study IsNot Nothing Then %>
    <table class="TableData" style="width: 100%;">
        <tr><th class="TableHead" colspan="2">Electro Neurophysiology</th></tr>
        <tr><td class="SubText">Patient No</td><td><%= Field("PT_NO") %></td></tr>
        <tr><td class="SubText">Date</td><td><%= StudyDate %></td></tr>
        <tr><td class="SubText">Consultant</td><td><%= Field("DOC_NAME") %></td></tr>
        <tr><td class="SubText">Diagnosis/Clinical Data</td><td><%= Field("DIAGNOSIS") %></td></tr>
        <tr><td class="SubText">Medication taken/Notes</td><td><%= Field("MEDICATION") %></td></tr>
        <tr><td class="SubText">Nerve Conduction - Nerve 1</td><td><%= Field("NERVE1") %></td></tr>
        <tr><td class="SubText">Nerve Conduction - Nerve 2</td><td><%= Field("NERVE2") %></td></tr>
        <tr><td class="SubText">Nerve Conduction - Nerve 3</td><td><%= Field("NERVE3") %></td></tr>
        <tr><td class="SubText">Nerve Conduction - Nerve 4</td><td><%= Field("NERVE4") %></td></tr>
        <tr><td class="SubText">Nerve Conduction - Nerve 5</td><td><%= Field("NERVE5") %></td></tr>
        <tr><td class="SubText">Nerve Conduction - Nerve 6</td><td><%= Field("NERVE6") %></td></tr>
        <tr><td class="SubText">Nerve Conduction - Nerve 7</td><td><%= Field("NERVE7") %></td></tr>
        <tr><td class="SubText">EMG</td><td><%= Field("EMG") %></td></tr>
        <tr><td class="SubText">Evoked Potential 1</td><td><%= Field("POTEN1") %></td></tr>
        <tr><td class="SubText">Evoked Potential 2</td><td><%= Field("POTEN2") %></td></tr>
        <tr><td class="SubText">Evoked Potential 3</td><td><%= Field("POTEN3") %></td></tr>
        <tr><td class="SubText">EEG</td><td><%= Field("EEG") %></td></tr>
    </table>
    <% End If %>
</body>
</html>
