// Scripts shared by the Verification station's pages and the Silverlight applications they host.

// Reads an attribute that the page's code-behind set on <body id="mainBody"> (the hosted apps read their settings so).
function gsGetAttribute(name) {
    var body = document.getElementById("mainBody") || document.body;
    var value = body ? body.getAttribute(name) : null;
    return value === null ? "" : value;
}

function setCookie(name, value, days) {
    var expires = "";
    if (days) {
        var date = new Date();
        date.setTime(date.getTime() + days * 24 * 60 * 60 * 1000);
        expires = "; expires=" + date.toUTCString();
    }
    document.cookie = name + "=" + value + expires + "; path=/";
}

function getCookie(name) {
    var parts = document.cookie.split(";");
    for (var i = 0; i < parts.length; i++) {
        var pair = parts[i].replace(/^\s+/, "").split("=");
        if (pair[0] === name)
            return pair.slice(1).join("=");
    }
    return "";
}

// The time of the last page unload, so that a page shown again from the browser's history reloads itself.
function registerUnloadTime() {
    window.onbeforeunload = function () { setCookie("VerificationUnloadTime", new Date().getTime()); };
}

function checkUnloadTime() {
    registerUnloadTime();
    var unloaded = parseInt(getCookie("VerificationUnloadTime"), 10);
    var loaded = window.name ? parseInt(window.name, 10) : 0;
    window.name = String(new Date().getTime());
    if (unloaded && loaded && unloaded > loaded && performance && performance.navigation && performance.navigation.type === 2)
        window.location.reload();
}

// Closes the server session of a page that is left (the Silverlight application calls it).
function runCloseSessionHandler(sessionId) {
    if (!sessionId)
        return;
    var request = new XMLHttpRequest();
    request.open("GET", "CloseSessionHandler.ashx?id=" + encodeURIComponent(sessionId), false);
    try { request.send(null); } catch (e) { }
}

// Keeps the authentication ticket fresh while a page is open.
function updateAuthTicket() {
    var request = new XMLHttpRequest();
    request.open("GET", "UpdateAuthTicket.ashx", true);
    try { request.send(null); } catch (e) { }
}

// onload of the pages: starts the idle timer (body attribute userIdleTimeout, minutes; 0 = none).
function pageLoaded() {
    var timeout = parseInt(gsGetAttribute("userIdleTimeout"), 10);
    if (timeout > 0) {
        var timer = null;
        var restart = function () {
            if (timer) clearTimeout(timer);
            timer = setTimeout(function () { window.location.href = "Login.aspx"; }, timeout * 60000);
        };
        document.onmousemove = document.onkeydown = restart;
        restart();
    }
    if (typeof updateButtons === "function")
        updateButtons();
}

// The e-form task page reloads itself while the form is being generated or submitted.
function setTaskTimerOnPageLoad() {
    setTimeout(function () { window.location.href = "EFormTask.aspx?getTask=True"; }, 5000);
}

// The dialogs (change priority, send to stage or exceptions, properties) end so.
function closeDialog(result) {
    if (window.opener && window.opener.location) {
        if (result) window.opener.location.reload();
        window.close();
    } else if (window.parent && window.parent !== window) {
        window.parent.location.reload();
    } else {
        history.back();
    }
}
function closeByOk() { closeDialog(true); }
function closeByCancel() { closeDialog(false); }
function closeWithComment(comment) {
    window.returnValue = unescape(comment);
    if (window.opener && window.opener.setRecentComment) window.opener.setRecentComment(window.returnValue);
    closeDialog(false);
}

// Enables the dialog buttons that need a choice: a button with data-needs="<id of a list>" is enabled when the list has a selection.
function updateButtons() {
    var buttons = document.querySelectorAll ? document.querySelectorAll("[data-needs]") : [];
    for (var i = 0; i < buttons.length; i++) {
        var list = document.getElementById(buttons[i].getAttribute("data-needs"));
        buttons[i].disabled = !(list && list.selectedIndex >= 0);
    }
}
function updateControlsState() { updateButtons(); }

function onSilverlightError(sender, args) {
    var message = args ? (args.ErrorType + ": " + args.ErrorCode + " " + args.ErrorMessage) : "Silverlight error";
    if (window.console) console.error(message);
}
