// The electroneurophysiology page's own script; GetVisitParams, in the page, gives the visit from the request.
function PostMethod(method, paramData, done) {
    $.ajax({ type: "POST", url: "ElectroNeurophysiology.aspx/" + method, data: JSON.stringify({ paramData: paramData }),
        contentType: "application/json; charset=utf-8", dataType: "json", success: function (r) { done(r.d); }
    });
}

function LoadElectro(encode, done) {
    var visit = GetVisitParams({});
    PostMethod("LoadElectroNeurophysiology", { ptno: visit.PT_NO, visitno: visit.visitNo, docode: visit.docode, encode: String(encode) }, done);
}

function FillElectro(d) {
    if (d.encode) {
        $(".Electro").each(function () { $(this).val(d[$(this).data("key")]); });
        $("#txtDiagnosis").val(d.diagnosis);
        $("#txtMedication").val(d.medication);
        $("#txtDoctor").val(d.docname);
        $("#hdnConsultantDocode").val(d.consultantcode);
        $("#hdnencode").val(d.encode);
    }
    if (d.electrodata) $("#divElectroHistory").html(d.electrodata);
}

function SearchElectro() {
    LoadElectro(0, FillElectro);
}

function SaveElectro() {
    var empty = $(".Mandatory").filter(function () { return $.trim($(this).val()) == ""; });
    if (empty.length > 0) {
        alert("Please enter " + empty.map(function () { return $.trim($(this).prevAll("label").first().text()); }).get().join(", "));
        return;
    }
    var paramData = GetVisitParams({ consultantcode: $("#hdnConsultantDocode").val(), medication: $("#txtMedication").val(),
        diagnosis: $("#txtDiagnosis").val(), encode: $("#hdnencode").val()
    });
    paramData.ptno = paramData.PT_NO;
    $(".Electro").each(function () { paramData[$(this).data("key")] = $(this).val(); });
    PostMethod("SaveElectro", paramData, function (code) {
        if (code == "") {
            alert("The study could not be saved.");
            return;
        }
        $("#hdnencode").val(code);
        LoadElectro(0, function (d) { $("#divElectroHistory").html(d.electrodata); });
    });
}

$(function () {
    $("#txtDoctor").autocomplete({
        source: function (request, response) { PostMethod("SearchDoctor", { name: request.term }, response); },
        focus: function () { return false; },
        select: function (event, ui) {
            $("#txtDoctor").val(ui.item.label);
            $("#hdnConsultantDocode").val(ui.item.value);
            return false;
        }
    });
    $(document).on("click", "#tblElectroSearch tbody tr", function () { LoadElectro($(this).data("encode"), FillElectro); });
});
