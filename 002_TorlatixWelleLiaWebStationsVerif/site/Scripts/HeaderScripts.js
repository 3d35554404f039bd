// The header of the pages: the log-off link ends the server session first.
function logOff(sessionId) { runCloseSessionHandler(sessionId); window.location.href = "Login.aspx"; }
