// Script functions of the account site's pages (log-on, registration, personal page, profile, requests).

// Value of an attribute of the page body (the code-behind writes the page's parameters there).
function gsGetAttribute(name) {
    var body = document.getElementById('mainBody') || document.body;
    var value = body ? body.getAttribute(name) : null;
    return value === null ? '' : value;
}

// Time of the last unload of a page of the site, kept in a cookie.
var gsUnloadCookie = 'WelleLiaUnloadTime';

function registerUnloadTime() {
    window.onbeforeunload = function () {
        document.cookie = gsUnloadCookie + '=' + new Date().getTime() + '; path=/';
    };
}

function checkUnloadTime() {
    registerUnloadTime();
}

// Back to the log-on page after the idle time the page carries (body attribute userIdleTimeout, minutes; 0 = never).
var gsIdleTimer = null;
function gsResetIdleTimer() {
    var minutes = parseInt(gsGetAttribute('userIdleTimeout'), 10);
    if (gsIdleTimer) { window.clearTimeout(gsIdleTimer); }
    if (minutes > 0) {
        gsIdleTimer = window.setTimeout(function () { window.location.href = 'Login.aspx'; }, minutes * 60000);
    }
}

function pageLoaded() {
    document.onmousemove = document.onkeydown = gsResetIdleTimer;
    gsResetIdleTimer();
}
