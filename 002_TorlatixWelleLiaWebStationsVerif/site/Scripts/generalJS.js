// Helpers of the batch list: select or clear every row check box of a table.
function selectAllRows(source, tableId) {
    var table = document.getElementById(tableId);
    if (!table) return;
    var boxes = table.getElementsByTagName("input");
    for (var i = 0; i < boxes.length; i++)
        if (boxes[i].type === "checkbox" && boxes[i] !== source) boxes[i].checked = source.checked;
}
