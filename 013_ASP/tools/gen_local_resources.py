#!/usr/bin/env python3
"""Writes site/App_LocalResources/<page or control>.resx for every view whose markup uses
meta:resourcekey or whose classes read GetLocalResourceObject/GetLocalResourceString: the
markup's own default texts, English defaults found in the compiled classes, else the key in
words."""
import re, os, glob, json
from xml.sax.saxutils import escape
HERE = os.path.dirname(os.path.abspath(__file__))
SRC = os.path.join(HERE, '..', 'src')
SITE = os.path.join(HERE, '..', 'site')
OUT = os.path.join(SITE, 'App_LocalResources')
os.chdir(SRC)
LOCALIZABLE = ('Text', 'ToolTip', 'HeaderText', 'ErrorMessage', 'Title', 'AlternateText', 'NavigateUrl', 'FooterText', 'InitialValue', 'EmptyDataText')

def words(key):
    k = key.split('.')[0]
    k = re.sub(r'^(MSG|LBL|BTN|BUTTON|GRID_FIELD|LABEL|CHK|TXT|LNK|LINK)_', '', k)
    k = re.sub(r'_(BUTTON|BTN|LABEL|LBL|TEXT)$', '', k)
    w = k.replace('_', ' ').strip().lower()
    return (w[:1].upper() + w[1:]) if w else key

def english(v):
    return v is not None and v.strip() != '' and all(ord(c) < 128 for c in v) and '<%' not in v

# texts of a few keys whose words alone read badly
TEXTS = {'MSG_NO_SLABATCHS': 'No batches with a processing deadline',
         'CUSTOM_PARAMETERS_LIST_PROMPT.Text': 'Parameters:',
         'MSG_USER_DOESNT_HAVE_ADMIN_PERMISSION.Text': 'You have no permission to use this page. Ask an administrator for access.',
         'SELECT_PROJECT_ITEM.Text': '<Select a project>',
         # read by code only (Notifications, UsersPrincipal)
         'UNSUBSCRIBE_CONFIRM_MSG': 'Switch this notification off and remove its recipients?',
         'PAGE_LIM_NOTIF_SUBJ_TEMPLATE': 'Licence pages are running low',
         'PAGE_LIM_NOTIF_BODY_TEMPLATE': 'The pages left under the licence have fallen below the set share of its page limit.',
         'DAY_LIM_NOTIF_SUBJ_TEMPLATE': 'The licence expires soon',
         'DAY_LIM_NOTIF_BODY_TEMPLATE': 'The licence expires within the set number of days.',
         'NEW_PERM_REQUEST_NOTIF_SUBJ_TEMPLATE': 'New permission request',
         'NEW_PERM_REQUEST_NOTIF_BODY_TEMPLATE': 'A user has asked for permissions in the monitoring console.',
         'MSG_NO_USERS_FOUND': 'No users found.',
         # service and permission pages whose markup has no English text
         'ADATA_DELETE_HEADER.Text': 'Data to delete',
         'ADATA_OLDER_HEADER.Text': 'Older than',
         'AEVENT_LOG_ON_CHK.Text': 'Event log records',
         'AREPORTDATA_ON_CHK.Text': 'Report data',
         'ATTENTION_ON_LBL.Text': 'Attention!',
         'ATTENTION_ON_TXT_LBL.Text': 'The application server deletes the chosen data every day.',
         'AUTOMATIC_NAME_TAB.HeaderText': 'Automatic clean-up',
         'AUTOMATIC_ON_CHK.Text': 'Clean up automatically',
         'AUTOMATIC_TXT_LBL.Text': 'Data older than the given number of days is deleted every day.',
         'CANCEL_MSG.Text': 'The clean-up was stopped.',
         'COMPLETE_MSG.Text': 'The clean-up is complete.',
         'DATA_DELETE_HEADER.Text': 'Data to delete',
         'DELETE_BATCHS_DESCRIPTION.Text': 'Completed and aborted batches kept for delayed removal',
         'EVENTLOG_CHK.Text': 'Event log records',
         'LAST_DATE_HEADER.Text': 'Last clean-up',
         'LAST_DATE_VALUE_HEADER.Text': 'Records',
         'MANUAL_NAME_TAB.HeaderText': 'Manual clean-up',
         'NEED_DEL_HEADER.Text': 'Show',
         'OLDEST_LBL.Text': 'Delete data older than',
         'PROCESSED_BATCHS_CHK.Text': 'Completed batches',
         'REPORT_DATA_CHK.Text': 'Report data',
         'SETTING_BATCHS_DESC.Text': 'Completed batches are deleted by the application server.',
         'STORE_CANCEL_BTN.Text': 'Cancel',
         'CONNECT_EXISTING_DATABASE_HEADER': 'Connect to an existing database',
         'CONNECT_EXISTING_DB.Text': 'Connect to an existing database',
         'CREATE_NEW_DB.Text': 'Create a new database',
         'CREATION_DATABASE_HEADER': 'Create a new database',
         'CURRENT_SERVER_PROJECT.Text': 'Projects of the server',
         'CUSTOM_LOGIN': 'Login and password',
         'DATABASE_AUTHENTICATION_HEADER': 'Database log-on',
         'DB_NAME_LABEL.Text': 'Database name',
         'DB_NAME_VALIDATOR.Text': 'Enter the database name.',
         'FILE_STORAGE_NOT_CONFIGURED': 'Not set',
         'NO_WIN_ADMIN_MESSAGE.Text': 'Configuring the server needs the rights of a Windows administrator.',
         'SCRIPT_LABEL.Text': 'Upgrade script',
         'SERVER_AUTHENTICATION_HEADER': 'Server log-on',
         'SQLSERVER_NAME_VALIDATOR.Text': 'Enter the server name.',
         'SQL_AUTHENTICATED_USER_VALIDATOR.Text': 'Enter the login.',
         'TESTCONNECTION_BUTTON.Text': 'Test connection',
         'UPDATE_MONITORING_TO_REQUIRED.Text': 'The database (version {1}) is newer than this console needs (version {0}); update the console.',
         'UPDATE_TO_REQUIRED.Text': 'Upgrade to the required version',
         'UPGRADE_EXISTING_DB.Text': 'Upgrade the database',
         'UPGRADE_HEADER.Text': 'Upgrade the database with a script',
         'WIN_AUTHENTICATED_USER': 'Windows authentication',
         'MSG_RESET_PASSWORD_CONFIRM.Text': 'Reset the password to the default one?',
         'MSG_RESET_PASSWORD_CONFIRM_AU.Text': 'Reset the password and mail the new one to the user?',
         'USER_ALSO_RESET_PASSWORD.Text': 'The password is reset as well.',
         'USER_DETAILS_USER_EMAIL_IS_BAD': 'The e-mail address is not valid.',
         'USER_DETAILS_USER_EMAIL_REQUIRED': 'Enter the e-mail address.',
         'SERVICE_NAME.Text': 'Batches with free documents',
         'SERVICE_NAME_PROSESSING.Text': 'Create tasks',
         'SERVICE_SHORT_DESCRIPTION.Text': 'Documents that are in no task get tasks at their stage again.',
         'SERVICE_TIME_DESCRIPTION.Text': 'This may take some time.',
         'ALL_EVENT_TYPE.Text': 'All event types',
         'CUSTOM_EVENT_TYPE_WRITE.Text': 'Chosen event types',
         'EVENTLOG_WRITEMODE_CHANGE_BTN.Text': 'Change',
         'EVENTLOG_WRITEMODE_NAME.Text': 'Event log write mode',
         'EVENTLOG_WRITEMODE_PROMPT.Text': 'Events written to the log:',
         'EVENTLOG_WRITEMODE_SHORT_DESCRIPTION.Text': 'After a change of the mode, restart the web server.',
         'EVENT_TYPES_NAME.HeaderText': 'Event type',
         'NO_EVENT_WRITE.Text': 'No events',
         'NO_REPORT_EVENT_TYPE.Text': 'All event types but report data',
         'SELECTED_EVENT_TYPES.Text': 'Event types',
         'SCAN_STATION_DESCRIPTION.Text': 'The scanning station scans documents and sends them to the server as batches.',
         'SCAN_STATION_INSTALL_HELP.Text': 'How to install',
         'SCAN_STATION_REQ_DESCRIPTION.Text': 'See the requirements before you install it.',
         'SCAN_STATION_REQ_HELP.Text': 'Requirements',
         'SCAN_STATION_TITLE.Text': 'Scanning station',
         'AD_CONNECTION_SETTINGS_LBL.Text': 'Directory',
         'AD_PATH_LBL.Text': 'Directory path',
         'GROUPS_SEARCH_CHK.Text': 'Search groups',
         'IMPORT_RUN_BTN.Text': 'Imported',
         'IMPORT_SUBGROUPS_CHK.Text': 'Import subgroups',
         'IMPORT_USER_FROM_GROUPS_CHK.Text': 'Import the users of the groups',
         'POPUP_WINDOW_TITLE.Text': 'Import from the directory',
         'SEARCH_IMPORT_SETTINGS_LBL.Text': 'Search',
         'FIND_NAME_LBL.Text': 'Name begins with'}
res = {}   # file name -> {key: value}
def put(fname, key, value):
    d = res.setdefault(fname, {})
    if key in TEXTS: value = TEXTS[key]
    if key == 'PAGE_NAME.Title' and not english(value):
        n = re.sub(r'([a-z])([A-Z])', r'\1 \2', fname.split('.')[0])
        value = n[:1].upper() + n[1:].lower()
    if key not in d or (not english(d[key]) and english(value)):
        d[key] = value if english(value) else words(key)

views = [f for f in glob.glob('**/*.as?x', recursive=True) + glob.glob('**/*.master', recursive=True)
         if os.path.basename(f) not in ('MonitoringTasks.aspx', 'CustomReportPage.aspx', 'Monitoring.master')]
class_files = {}   # class name -> set of view file names
for f in views:
    s = open(f, encoding='utf-8-sig').read()
    fn = os.path.basename(f)
    m = re.search(r'<%@\s*(Page|Control|Master)((?:[^%"]|"[^"]*")*)%>', s)
    if m:
        inh = re.search(r'Inherits="([^"]+)"', m.group(2))
        if inh: class_files.setdefault(inh.group(1), set()).add(fn)
        rk = re.search(r'meta:resourcekey="([^"]+)"', m.group(2))
        if rk:
            t = re.search(r'\bTitle="([^"]*)"', m.group(2))
            put(fn, rk.group(1) + '.Title', t.group(1) if t else None)
    # local resource expressions: <%$ Resources:KEY %> (no class name)
    for lm in re.finditer(r'<%\$\s*Resources\s*:\s*([^,%\s]+)\s*%>', s):
        put(fn, lm.group(1), None)
    # keys that the view's binding expressions read: <%# GetLocalResourceString("KEY") %>
    for lm in re.finditer(r'GetLocalResource(?:Object|String)\("([^"]+)"\)', s):
        put(fn, lm.group(1), None)
    body = re.sub(r'<%@[^%]*%>', '', s)
    for em in re.finditer(r'<([\w:]+)((?:[^>"\']|"[^"]*"|\'[^\']*\')*?)(/?)>', body):
        attrs = em.group(2)
        rk = re.search(r'meta:resourcekey="([^"]+)"', attrs)
        if not rk: continue
        a = dict(re.findall(r'([\w\-]+)\s*=\s*"([^"]*)"', attrs))
        found = False
        for p in LOCALIZABLE:
            if p in a:
                put(fn, rk.group(1) + '.' + p, a[p]); found = True
        if not found:
            inner = None
            if not em.group(3):
                end = body.find('</' + em.group(1), em.end())
                if end > 0:
                    inner = re.sub(r'\s+', ' ', body[em.end():end]).strip()
                    if '<' in inner: inner = None
            put(fn, rk.group(1) + '.Text', inner)

# compiled classes: their virtual path
cs_files = glob.glob('**/*.cs', recursive=True)
texts = {}
for f in cs_files:
    s = open(f, encoding='utf-8-sig').read()
    for m in re.finditer(r'class (\w+)\s*:\s*(?:global::)?([\w\.]+)', s):
        nxt = re.search(r'\bclass \w+', s[m.end():])
        vp = re.search(r'AppRelativeVirtualPath = "~/([^"]+)"', s[m.end():m.end() + (nxt.start() if nxt else len(s))])
        if vp and m.group(1).endswith(('_aspx', '_ascx', '_master')):
            class_files.setdefault('ASP.' + m.group(1), set()).add(os.path.basename(vp.group(1)))
            class_files.setdefault(m.group(2), set()).add(os.path.basename(vp.group(1)))
# base classes: a key read in a base is looked up under the view of the class derived from it
bases = {}
for f in cs_files:
    s = open(f, encoding='utf-8-sig').read()
    for m in re.finditer(r'class (\w+)\s*:\s*(?:global::)?([\w\.]+)', s):
        bases.setdefault(m.group(2).replace('ASP.', ''), set()).add(m.group(1))
def views_of(cls, seen=None):
    seen = seen or set()
    if cls in seen: return set()
    seen.add(cls)
    r = set(class_files.get(cls, ())) | set(class_files.get('ASP.' + cls, ()))
    for d in bases.get(cls, ()):
        r |= views_of(d, seen)
    return r
for f in cs_files:
    s = open(f, encoding='utf-8-sig').read()
    classes = [(m.start(), m.group(1)) for m in re.finditer(r'\bclass (\w+)', s)]
    for m in re.finditer(r'GetLocalResource(?:Object|String)\("([^"]+)"\)', s):
        owner = None
        for pos, c in classes:
            if pos < m.start(): owner = c
        if not owner: continue
        key = m.group(1)
        prop = key.split('.')[-1] if '.' in key else None
        default = None
        if prop:
            before = s[max(0, m.start() - 600):m.start()]
            dm = re.findall(r'\.%s = "((?:[^"\\]|\\.)*)";' % re.escape(prop), before)
            if dm: default = dm[-1].encode().decode('unicode_escape') if '\\' in dm[-1] else dm[-1]
        for fn in views_of(owner):
            put(fn, key, default)

# compiled classes that read their keys through a helper (LocalText(key), CreateLabel(id, key), ...):
# every key-like literal of the file
for f in cs_files:
    s = open(f, encoding='utf-8-sig').read()
    if not re.search(r'GetLocalResource(?:Object|String)\((?!")', s): continue
    classes = [(m.start(), m.group(1)) for m in re.finditer(r'\bclass (\w+)', s)]
    for m in re.finditer(r'"([A-Z][A-Z0-9]*_[A-Z0-9_]+(?:\.(?:Text|HeaderText|ToolTip|ErrorMessage|Title))?)"', s):
        owner = None
        for pos, c in classes:
            if pos < m.start(): owner = c
        if owner:
            for fn in views_of(owner):
                put(fn, m.group(1), None)

HEAD = '''<?xml version="1.0" encoding="utf-8"?>
<root>
  <resheader name="resmimetype"><value>text/microsoft-resx</value></resheader>
  <resheader name="version"><value>2.0</value></resheader>
  <resheader name="reader"><value>System.Resources.ResXResourceReader, System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089</value></resheader>
  <resheader name="writer"><value>System.Resources.ResXResourceWriter, System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089</value></resheader>
'''
os.makedirs(OUT, exist_ok=True)
for f in glob.glob(os.path.join(OUT, '*.resx')): os.remove(f)
for fn, d in sorted(res.items()):
    with open(os.path.join(OUT, fn + '.resx'), 'w', encoding='utf-8') as o:
        o.write(HEAD)
        for k in sorted(d):
            o.write('  <data name="%s" xml:space="preserve"><value>%s</value></data>\n' % (escape(k, {'"': '&quot;'}), escape(d[k])))
        o.write('</root>\n')
print(len(res), 'files', sum(len(d) for d in res.values()), 'keys')
