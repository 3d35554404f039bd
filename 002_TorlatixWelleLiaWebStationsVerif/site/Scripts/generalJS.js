// The batch list: the command links (properties, priority, exceptions, stage) open their dialog for the checked
// batches; the link's own postback then refreshes the list. The header check box checks every row.
function checkedRowIds(idElementSuffix, checkBoxSuffix) {
    var ids = [];
    var boxes = document.getElementsByTagName("input");
    for (var i = 0; i < boxes.length; i++) {
        var box = boxes[i];
        if (box.type !== "checkbox" || !box.checked || box.id.indexOf(checkBoxSuffix) < 0) continue;
        var idElement = document.getElementById(box.id.replace(checkBoxSuffix, idElementSuffix));
        if (idElement) ids.push(idElement.innerHTML.replace(/\s/g, ""));
    }
    return ids;
}

// Opens a dialog page (modal where the browser has it) for the ids; returns false when nothing is checked.
function openListDialog(page, ids, type) {
    if (ids.length === 0) return false;
    var url = page + "?type=" + type + "&ids=" + ids.join("_");
    if (page === "BatchPropertiesPage.aspx") url = page + "?batchId=" + ids[0];
    if (page === "DocumentPropertiesPage.aspx") url = page + "?documentId=" + ids[0];
    if (window.showModalDialog) window.showModalDialog(url, null, "dialogWidth:460px;dialogHeight:480px");
    else window.open(url, "_blank", "width=460,height=480");
    return true;
}

function hookListCommands(type, idElementSuffix, checkBoxSuffix, propertiesPage) {
    var commands = { PropertiesButton: propertiesPage, PriorityButton: "ChangePriority.aspx", ExceptionsButton: "SendToExceptions.aspx", StageButton: "SendToStage.aspx" };
    for (var id in commands) {
        var link = document.getElementById(id);
        if (!link) continue;
        (function (page) {
            link.addEventListener("click", function (e) {
                if (!openListDialog(page, checkedRowIds(idElementSuffix, checkBoxSuffix), type)) e.preventDefault();
            });
        })(commands[id]);
    }
    var deleteLink = document.getElementById("DeleteButton");
    if (deleteLink)
        deleteLink.addEventListener("click", function (e) {
            if (checkedRowIds(idElementSuffix, checkBoxSuffix).length === 0 || !window.confirm(window.confirmDeleteText || "Delete?")) e.preventDefault();
        });
    var boxes = document.getElementsByTagName("input");
    for (var i = 0; i < boxes.length; i++)
        if (boxes[i].type === "checkbox" && /selectAll/i.test(boxes[i].id))
            boxes[i].addEventListener("click", function () {
                var all = document.getElementsByTagName("input");
                for (var j = 0; j < all.length; j++)
                    if (all[j].type === "checkbox" && all[j].id.indexOf(checkBoxSuffix) >= 0) all[j].checked = this.checked;
            });
}

window.addEventListener("load", function () {
    if (document.getElementById("BatchTable")) hookListCommands("batch", "rowBatchId", "isRowSelectedCheckBox", "BatchPropertiesPage.aspx");
});
