// The documents of a batch: the command links open their dialog for the checked documents (see generalJS.js).
document.write('<script type="text/javascript" src="Scripts/generalJS.js"><\/script>');
window.addEventListener("load", function () {
    if (typeof hookListCommands === "function") hookListCommands("document", "rowDocumentId", "isRowSelectedCheckBox", "DocumentPropertiesPage.aspx");
});
