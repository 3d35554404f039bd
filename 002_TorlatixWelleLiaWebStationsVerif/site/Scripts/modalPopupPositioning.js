// Keeps a dialog opened from the batch list in the middle of the window.
function centerPopup(element) {
    if (!element) return;
    element.style.position = "fixed";
    element.style.left = Math.max(0, (window.innerWidth - element.offsetWidth) / 2) + "px";
    element.style.top = Math.max(0, (window.innerHeight - element.offsetHeight) / 2) + "px";
}
