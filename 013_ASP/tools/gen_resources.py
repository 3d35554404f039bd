#!/usr/bin/env python3
"""Writes site/App_GlobalResources/{Resource,FiltersResource}.resx: the neutral (English) values of
the global resources, taken from the "Looks up a localized string similar to ..." comments of
src/Resources/*.Designer.cs (less the "xxx" placeholders), plus the keys the code reads that the designer classes lack."""
import re, os, html
from xml.sax.saxutils import escape
HERE = os.path.dirname(os.path.abspath(__file__))
SRC = os.path.join(HERE, '..', 'src', 'Resources')
OUT = os.path.join(HERE, '..', 'site', 'App_GlobalResources')
EXTRA = {'Resource': {
    'MAIL_SUBJECT_USER_NEW': 'New user account',
    'MSG_CREATED': 'Created',
    'MSG_ERROR_MAILSEND_CONFIG': 'The mail settings are not complete. Set the SMTP server on the Notifications page.',
    'MSG_ERROR_MAILSEND_CONFIG1': 'The message could not be sent: {0}',
    'MSG_ERROR_USER_SAVE': 'The user could not be saved: {0}',
    'MSG_ERROR_USER_SAVE_UNKNOW': 'The user could not be saved.',
    'MSG_FULL_NAME': 'Full name',
    'MSG_ID': 'Id',
    'MSG_LOGIN': 'Login',
    'MSG_USER_MAIL': 'E-mail',
    'MSG_USER_SAVE_SUCCESS': 'The user has been saved.',
    'MSG_DIRECTOR_REPORT_INCLUDE_DETAILS': 'Include details',
    'MSG_DIRECTOR_REPORT_SRVER_PROMPT': 'Server',
}}
# Where the designer text names more values than its only caller passes (string.Format would
# throw), the text keeps to what the caller passes.
FIT = {'Resource': {
    'MSG_ERR_SQL_EXCEPTION': '<div style="font-family:Verdana; font-size:larger;">SQL command returned: <br/>{0} <br/>Please refer to your documentation for details.</div>',
    'SERVICE_MSG_BATCH_PROCESSING': 'Processing batch: {0}..',
    'CLEANUP_ERRMSG_EVENTLOG_DATE_DELETE': 'Unable to delete log records before date {0}:',
    'CLEANUP_MSG_BATCH_DELETE': 'Batch {0} will be deleted',
    'MSG_ERR_CUSTOM_REPORT_XML_DEFAULT_INT': 'Parameter {0}: the default value is not an integer.',
    'MSG_BATCHES_TABLE_HEADER': 'Batches: {0}',
    'MSG_BATCH_DOCUMENTS_HEADER': 'Documents of batch {0}',
    'PERMISSIONSREQUEST_MSG_FORMAT': 'Permission requests: {0}',
    # the report filter descriptions pass the date
    'MSG_REPORT_FILTER_START_DATE': 'Start Date {0}',
    # the other parts of a filter's description pass their value too, and the custom report page its name
    'MSG_REPORT_FILTER_BATCH_TYPE': 'Batch Type {0}',
    'MSG_REPORT_FILTER_OPERATOR': 'Operator {0}',
    'MSG_REPORT_FILTER_STAGE': 'Stage {0}',
    'MSG_REPORT_FILTER_ROLE': 'Role {0}',
    'MSG_REPORT_FILTER_WORKSTATION': 'Workstation {0}',
    'MSG_REPORT_FILTER_PRIORITY': 'Priority {0}',
    'MSG_REPORT_FILTER_TASK_STATE': 'Task State {0}',
    'MSG_REPORT_FILTER_EVENT_TYPE': 'Event Type {0}',
    'MSG_REPORT_FILTER_BATCH': 'Batch {0}',
    'MSG_REPORT_FILTER_ERROR_DESCRIPTION': 'Error Description {0}',
    'MSG_REPORT_FILTER_DOCUMENTID': 'Document ID {0}',
    'MSG_REPORT_FILTER_STAGE_IDS': 'Stages {0}',
    'MSG_CUSTOMREPORT_TITLE': 'Custom Report: {0}',
    'MSG_REPORT_FILTER_FINISH_DATE': 'Finish Date {0}',
    # the failed assertion's message follows
    'MSG_INTERNAL_PROGRAM_ERROR': 'Internal programm error.<br/>{0}',
    # the print version of a batch's documents names the batch
    'MSG_BATCH_DOCUMENTS_REPORT_TITLE': 'Documents Report of batch {0}',
    # the exceptions report's filter text puts the name after it
    'MSG_EXCEPTIONS_REPORT_LBL_SENIOR_OPERATOR': 'Senior Operator',
    # DB-connection page: the success alert is a double-quoted script string and gets no values; the
    # version texts follow the database name and the first one passes the version
    'MSG_TESTCONNECTION_SUCCEEDED': 'Test Connection Succeeded.',
    'MSG_DELETE_PROJECT_CONFIRM': 'Do you want to delete the selected project?',
    'MSG_DATABASE_VERSION': ' - database version {0}',
    'MSG_DATABASE_VERSION_UNKNOWN': ' - database version unknown. Please upgrade database to the required version.',
    'MSG_DATABASE_VERSION_CURRENT_AND_REQUIRED': ' - current version: {0}. Required version: {1}. Please upgrade database to the required version and retry.',
    # batches with free documents: the count found, and the end of the run (no values)
    'SERVICE_MSG_BATCHWITHFREEDOC': 'Batches with free documents: {0}.',
    'SERVICE_MSG_BATCHS_PROCESSING_COMPLETE': 'Processing of the batches is completed.',
}}
HEAD = '''<?xml version="1.0" encoding="utf-8"?>
<root>
  <resheader name="resmimetype"><value>text/microsoft-resx</value></resheader>
  <resheader name="version"><value>2.0</value></resheader>
  <resheader name="reader"><value>System.Resources.ResXResourceReader, System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089</value></resheader>
  <resheader name="writer"><value>System.Resources.ResXResourceWriter, System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089</value></resheader>
'''
os.makedirs(OUT, exist_ok=True)
for name in ('Resource', 'FiltersResource'):
    s = open(os.path.join(SRC, name + '.Designer.cs'), encoding='utf-8-sig').read()
    items = {}
    for m in re.finditer(r'///   Looks up a localized string similar to (.*?)\n\s*/// </summary>\s*\n\s*(?:public|internal) static string (\w+)', s, re.S):
        text = re.sub(r'\n\s*///\s?', '\n', m.group(1))
        if text.endswith('.'): text = text[:-1]
        items[m.group(2)] = html.unescape(text)
    # "xxx" marks names the console takes from the database (role and stage names): left out, so
    # that ResourceHelper falls back to the database's name
    items = {k: v for k, v in items.items() if v != 'xxx'}
    items.update(FIT.get(name, {}))
    for k, v in EXTRA.get(name, {}).items():
        items.setdefault(k, v)
    with open(os.path.join(OUT, name + '.resx'), 'w', encoding='utf-8') as f:
        f.write(HEAD)
        for k in sorted(items):
            f.write('  <data name="%s" xml:space="preserve"><value>%s</value></data>\n' % (k, escape(items[k])))
        f.write('</root>\n')
    print(name, len(items))
