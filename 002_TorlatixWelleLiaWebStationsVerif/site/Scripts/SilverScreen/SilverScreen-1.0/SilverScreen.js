// Dims the page while a postback runs (the batch list's long operations).
function silverScreenShow() { document.body.style.opacity = "0.6"; }
function silverScreenHide() { document.body.style.opacity = ""; }
