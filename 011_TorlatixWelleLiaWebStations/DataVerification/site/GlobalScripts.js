// Script functions of the DataVerification station pages and of the Silverlight application they host.

// Value of an attribute of the page body (the code-behind writes the applications' parameters there);
// the Silverlight applications call it through HtmlPage.Window.Invoke("gsGetAttribute", name).
function gsGetAttribute(name) {
    var body = document.getElementById('mainBody') || document.body;
    var value = body ? body.getAttribute(name) : null;
    return value === null ? '' : value;
}

// Time of the last unload of a station page, kept in a cookie: a page that loads right after one
// of the station's own pages unloaded is a navigation inside the station, not a reopened window.
var gsUnloadCookie = 'WelleLiaUnloadTime';

function registerUnloadTime() {
    window.onbeforeunload = function () {
        document.cookie = gsUnloadCookie + '=' + new Date().getTime() + '; path=/';
    };
}

function checkUnloadTime() {
    registerUnloadTime();
}

// Log-off after the idle time the page carries (body attribute userIdleTimeout, minutes; 0 = never).
var gsIdleTimer = null;
function gsResetIdleTimer() {
    var minutes = parseInt(gsGetAttribute('userIdleTimeout'), 10);
    if (gsIdleTimer) { window.clearTimeout(gsIdleTimer); }
    if (minutes > 0) {
        gsIdleTimer = window.setTimeout(function () { window.location.href = 'Login.aspx'; }, minutes * 60000);
    }
}

function pageLoaded() {
    var loader = document.getElementById('loader');
    if (loader && document.getElementById('silverlightControlHost')) { loader.style.display = 'none'; }
    document.onmousemove = document.onkeydown = gsResetIdleTimer;
    gsResetIdleTimer();
}

// Log-on page: focus on the login box.
function loadAndFocus() {
    pageLoaded();
    var box = document.getElementById('LoginTextBox');
    if (box) { box.focus(); }
}

function showWaitCursor() {
    document.body.style.cursor = 'wait';
}

function onSilverlightLoaded(sender, args) {
    var loader = document.getElementById('loader');
    if (loader) { loader.style.display = 'none'; }
}

function onSilverlightError(sender, args) {
    var appSource = sender && sender.getHost ? sender.getHost().Source : '';
    var message = 'Unhandled error in the Silverlight application ' + appSource + '\n' +
        'Code: ' + args.ErrorCode + '\nCategory: ' + args.ErrorType + '\nMessage: ' + args.ErrorMessage;
    throw new Error(message);
}
