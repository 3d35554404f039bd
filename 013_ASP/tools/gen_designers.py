#!/usr/bin/env python3
"""Writes src/Designer/*.designer.cs: the control fields of the console's page and control
classes, taken from their markup (controls with runat=server and an ID outside templates) and
from the compiled ASP.* classes (this.x = @__ctrl), less the fields the classes already declare."""
import re, os, glob, sys
SRC = os.path.join(os.path.dirname(os.path.abspath(__file__)), '..', 'src')
os.chdir(SRC)
proj = open('../Administration.csproj').read()
removed = set()
for m in re.finditer(r'<Compile Remove="([^"]+)"', proj):
    removed |= {p.replace('src/', '', 1) for p in m.group(1).split(';')}
cs_files = [f for f in glob.glob('**/*.cs', recursive=True) if f not in removed and not f.startswith('Designer/')]
SKIP_MARKUP = {'MonitoringTasks.aspx', 'CustomReportPage.aspx', 'Monitoring.master'}

def strip_comments(s):
    s = re.sub(r'/\*.*?\*/', '', s, flags=re.S)
    return re.sub(r'//[^\n]*', '', s)

classes = {}   # name -> dict(base, members set, files, partial)
for f in cs_files:
    s = strip_comments(open(f, encoding='utf-8-sig').read())
    ranges = []
    for nm in re.finditer(r'namespace\s+ASP\s*\{', s):
        d = 0; j = nm.end() - 1
        while j < len(s):
            if s[j] == '{': d += 1
            elif s[j] == '}':
                d -= 1
                if d == 0: break
            j += 1
        ranges.append((nm.start(), j))
    ns = 'ASP.' if ranges else ''
    for m in re.finditer(r'\b(public|internal)?\s*(abstract\s+|sealed\s+)?(partial\s+)?class\s+(\w+)\s*(?::\s*([\w\.:<>]+))?', s):
        name = ('ASP.' if any(a <= m.start() <= b for a, b in ranges) else '') + m.group(4)
        c = classes.setdefault(name, {'base': None, 'members': set(), 'files': [], 'partial': False, 'assign': {}})
        if m.group(5): c['base'] = m.group(5).replace('global::', '')
        c['files'].append(f)
        c['partial'] |= bool(m.group(3))
        # members declared in the class body
        i = s.find('{', m.end()); d = 0; j = i
        while j < len(s):
            if s[j] == '{': d += 1
            elif s[j] == '}':
                d -= 1
                if d == 0: break
            j += 1
        body = s[i:j]
        for mm in re.finditer(r'(?:protected|public|private|internal)\s+(?:static\s+|readonly\s+|new\s+|virtual\s+|override\s+)*[\w\.:<>\[\]?]+\s+(\w+)\s*(?:;|=|\{|\()', body):
            c['members'].add(mm.group(1))
        for mm in re.finditer(r'event\s+[\w\.]+\s+(\w+)', body):
            c['members'].add(mm.group(1))
        if ns:
            for chunk in re.split(r'\n\s*(?:private|protected|public|internal)\s', s)[1:]:
                types = {}
                for mm in re.finditer(r'([\w\.:]+)\s+@?(\w+)\s*=\s*new\s+([\w\.:]+)\s*\(', chunk):
                    types[mm.group(2)] = mm.group(3)
                for mm in re.finditer(r'@?(\w+)\s*=\s*new\s+([\w\.:]+)\s*\(', chunk):
                    types.setdefault(mm.group(1), mm.group(2))
                for mm in re.finditer(r'@?(\w+)\s*=\s*\(\(([\w\.:]+)\)\(this\.LoadControl', chunk):
                    types.setdefault(mm.group(1), mm.group(2))
                locals_ = set(re.findall(r'[\w\.:>\]]\s+@?(\w+)\s*(?:=|;)', chunk))
                for mm in re.finditer(r'(?<![\w\.])(?:this\.)?@?(\w+)\s*=\s*@?(\w+)\s*;', chunk):
                    lhs, rhs = mm.group(1), mm.group(2)
                    if rhs in types and lhs not in types and lhs != rhs and lhs not in locals_:
                        t = types[rhs].replace('global::', '')
                        if t.split('.')[-1] in ('LiteralControl', 'CompiledTemplateBuilder', 'CompiledBindableTemplateBuilder'): continue
                        if '.' not in t and t.endswith(('_ascx', '_aspx', '_master')): t = 'ASP.' + t
                        c['assign'][lhs] = t

def resolve(name):
    if name in classes: return name
    if ('ASP.' + name) in classes: return 'ASP.' + name
    return None

def all_members(name, seen=None):
    seen = seen or set()
    n = resolve(name)
    if not n or n in seen: return set()
    seen.add(n)
    c = classes[n]
    res = set(c['members'])
    if c['base']: res |= all_members(c['base'], seen)
    return res

HTML = {'form': 'System.Web.UI.HtmlControls.HtmlForm', 'head': 'System.Web.UI.HtmlControls.HtmlHead',
        'img': 'System.Web.UI.HtmlControls.HtmlImage', 'a': 'System.Web.UI.HtmlControls.HtmlAnchor',
        'table': 'System.Web.UI.HtmlControls.HtmlTable', 'tr': 'System.Web.UI.HtmlControls.HtmlTableRow',
        'td': 'System.Web.UI.HtmlControls.HtmlTableCell', 'th': 'System.Web.UI.HtmlControls.HtmlTableCell',
        'link': 'System.Web.UI.HtmlControls.HtmlLink', 'title': 'System.Web.UI.HtmlControls.HtmlTitle',
        'select': 'System.Web.UI.HtmlControls.HtmlSelect', 'textarea': 'System.Web.UI.HtmlControls.HtmlTextArea'}
INPUT = {'button': 'HtmlInputButton', 'submit': 'HtmlInputSubmit', 'reset': 'HtmlInputReset', 'checkbox': 'HtmlInputCheckBox',
         'radio': 'HtmlInputRadioButton', 'hidden': 'HtmlInputHidden', 'password': 'HtmlInputPassword', 'file': 'HtmlInputFile',
         'image': 'HtmlInputImage', 'text': 'HtmlInputText'}
UI_NS = {'ScriptManager', 'ScriptManagerProxy', 'UpdatePanel', 'UpdateProgress', 'Timer'}
SINGLE = {'ContentTemplate', 'ProgressTemplate'}

def markup_fields(path):
    s = open(path, encoding='utf-8-sig').read()
    s = re.sub(r'<%--.*?--%>', '', s, flags=re.S)
    s = re.sub(r'<!--.*?-->', '', s, flags=re.S)
    regs = {}
    for m in re.finditer(r'<%@\s*Register\s+([^%]*)%>', s, flags=re.I):
        a = dict((k.lower(), v) for k, v in re.findall(r'(\w+)\s*=\s*"([^"]*)"', m.group(1)))
        if 'tagprefix' not in a: continue
        if 'src' in a:
            regs[(a['tagprefix'].lower(), a.get('tagname', '').lower())] = ('src', a['src'])
        else:
            regs[(a['tagprefix'].lower(), None)] = ('ns', a.get('namespace', ''))
    fields = []
    depth = []  # stack of tag names
    for m in re.finditer(r'<(/?)([\w:]+)((?:[^>"\']|"[^"]*"|\'[^\']*\')*?)(/?)>', s):
        close, tag, attrs, selfclose = m.group(1), m.group(2), m.group(3), m.group(4)
        if tag.startswith('%'): continue
        if close:
            while depth and depth[-1] != tag.lower(): depth.pop()
            if depth: depth.pop()
            continue
        in_template = any(t.endswith('template') and t not in {x.lower() for x in SINGLE} for t in [d.split(':')[-1] for d in depth])
        a = dict((k.lower(), v) for k, v in re.findall(r'([\w:\-]+)\s*=\s*"([^"]*)"', attrs))
        if not selfclose and tag.lower() not in ('br', 'hr', 'input', 'img', 'meta', 'link', 'col'):
            depth.append(tag.lower())
        if 'runat' not in a or 'id' not in a or in_template: continue
        fid = a['id']
        if ':' in tag:
            pfx, name = tag.split(':', 1)
            name = {'literal': 'Literal', 'sqldatasource': 'SqlDataSource'}.get(name, name)
            t = None
            if (pfx.lower(), name.lower()) in regs:
                src = regs[(pfx.lower(), name.lower())][1]
                t = control_type(src)
            elif pfx.lower() == 'asp' and ('asp', None) not in regs or (pfx.lower() == 'asp' and name not in ('AutoCompleteExtender', 'ToolkitScriptManager')):
                t = ('System.Web.UI.' if name in UI_NS else 'System.Web.UI.WebControls.') + name
            elif (pfx.lower(), None) in regs:
                t = regs[(pfx.lower(), None)][1] + '.' + name
            if t is None: t = 'AjaxControlToolkit.' + name
        else:
            tl = tag.lower()
            if tl == 'input':
                t = 'System.Web.UI.HtmlControls.' + INPUT.get(a.get('type', 'text').lower(), 'HtmlInputText')
            else:
                t = HTML.get(tl, 'System.Web.UI.HtmlControls.HtmlGenericControl')
        fields.append((fid, t))
    inh = re.search(r'<%@\s*(?:Page|Control|Master)(?:[^%"]|"[^"]*")*?Inherits="([^"]+)"', s, flags=re.I)
    return (inh.group(1) if inh else None), fields

def control_type(src):
    fn = os.path.basename(src.replace('~/', ''))
    cls = 'ASP.' + fn.lower().replace('.', '_')
    if cls in classes: return cls
    p = os.path.join(os.path.dirname(src.replace('~/', '')), fn)
    if not os.path.exists(p):
        cand = [x for x in glob.glob('**/' + fn, recursive=True)]
        p = cand[0] if cand else None
    if p:
        m = re.search(r'Inherits="([^"]+)"', open(p, encoding='utf-8-sig').read())
        if m: return m.group(1)
    return 'System.Web.UI.UserControl'

out = {}
for path in glob.glob('**/*.as?x', recursive=True) + glob.glob('**/*.master', recursive=True):
    if os.path.basename(path) in SKIP_MARKUP: continue
    inh, fields = markup_fields(path)
    if not inh: continue
    if inh.startswith('ASP.'):
        # a view class of UserControlViews.cs: the fields belong to the code-behind it derives from
        if inh not in classes or classes[inh]['files'] != ['ASP/UserControlViews.cs']: continue
        inh = classes[inh]['base']
    for fid, t in fields:
        out.setdefault(inh, {}).setdefault(fid, t)
for name, c in classes.items():
    if not name.startswith('ASP.') or not c['base']: continue
    base = c['base']
    own = c['members']
    for fid, t in c['assign'].items():
        if fid in own: continue
        out.setdefault(base, {})[fid] = t   # the compiled class decides the type

os.makedirs('Designer', exist_ok=True)
for f in glob.glob('Designer/*.designer.cs'): os.remove(f)
need_partial = []
for cls, fields in sorted(out.items()):
    n = resolve(cls)
    if not n: print('no class', cls, file=sys.stderr); continue
    have = all_members(cls)
    todo = [(k, v) for k, v in fields.items() if k not in have]
    if not todo: continue
    if not classes[n]['partial']: need_partial.append((n, classes[n]['files']))
    lines = ['using System.Web.UI;', 'using System.Web.UI.WebControls;', 'using System.Web.UI.HtmlControls;', '', '// Control fields of %s from its view (markup or compiled class); written by tools/gen_designers.py.' % cls, '']
    pre = ''
    if n.startswith('ASP.'):
        lines.append('namespace ASP {'); pre = '    '
    lines.append(pre + 'public partial class %s' % n.split('.')[-1])
    lines.append(pre + '{')
    for k, v in sorted(todo):
        lines.append(pre + '    protected %s %s;' % (v if '.' not in v else 'global::' + v, k))
    lines.append(pre + '}')
    if pre: lines.append('}')
    open('Designer/%s.designer.cs' % n.replace('ASP.', 'ASP_'), 'w').write('\n'.join(lines) + '\n')
for n, files in need_partial:
    print('NEEDS PARTIAL', n, files)
