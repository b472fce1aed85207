#!/usr/bin/env python3
"""Loads 105_CaldaTix/src/Database/{defaultsas,table}.sql into scratch databases and PREPAREs
every complete static SELECT/UPDATE/DELETE/INSERT of the code against them (after
../shared/db/prepare_check.py). Unqualified statements are tried in the year database
first, then in defaultsas (the code switches with ChangeDatabase). Failures are listed in
tests/db/prepare_failures.txt, grouped by message.
Usage: prepare_check.py [FRAGMENTS.jsonl]   (default: runs ../shared/db/scan_sql.py)
Server: 127.0.0.1:3310 root (./db.sh)."""
import collections, json, os, re, shutil, subprocess, sys, tempfile

ROOT = os.path.abspath(os.path.join(os.path.dirname(__file__), '..', '..'))
DBDIR = os.path.join(ROOT, '105_CaldaTix', 'src', 'Database')
MYSQL = ['mysql', '-h127.0.0.1', '-P3310', '-uroot', '-N', '--batch']
YEAR = 'chk_garretra'      # scratch year database
DEF = 'chk_defaultsas'     # scratch copy of defaultsas; `defaultsas.` in statements is rewritten


def sql(q, db=None, stdin=None):
    return subprocess.run(MYSQL + ([db] if db else []) + (['-e', q] if q else []),
                          input=stdin, capture_output=True, text=True)


def load():
    for db, f in ((DEF, 'defaultsas.sql'), (YEAR, 'table.sql')):
        sql('DROP DATABASE IF EXISTS `%s`; CREATE DATABASE `%s`' % (db, db))
        r = sql(None, db, open(os.path.join(DBDIR, f)).read())
        if r.returncode:
            sys.exit('%s does not load: %s' % (f, r.stderr.strip()))


def fragments():
    if len(sys.argv) > 1:
        path = sys.argv[1]
    else:
        # scan a copy of the parts' sources (not obj/bin, which builds change meanwhile)
        out = tempfile.mkdtemp()
        src = os.path.join(out, 'src')
        for part in sorted(os.listdir(ROOT)):
            if not re.match(r'\d{3}_', part):
                continue
            shutil.copytree(os.path.join(ROOT, part, 'src'), os.path.join(src, part, 'src'),
                            ignore=shutil.ignore_patterns('obj', 'bin'))
        subprocess.run(['python3', os.path.join(ROOT, '..', 'shared', 'db', 'scan_sql.py'), src, out], check=True,
                       stdout=subprocess.DEVNULL)
        path = os.path.join(out, 'fragments.jsonl')
    for l in open(path):
        yield json.loads(l)


def statements():
    for d in fragments():
        s = d['sql'].strip()
        if not d['strong'] or '{?}' in s or d['file'].startswith(('106', 'tests')) or \
                not re.match(r'(?is)^\(?\s*(select|update|delete|insert)\b', s):
            continue
        s = re.sub(r'(?i);\s*commit\s*;?', ';', s).strip().rstrip(';').strip()
        if ';' in s:
            s = s.split(';')[0]
        s = re.sub(r'(?<!`)@\w+', '1', s)  # parameters -> literal, not `@AG_REFNAME` names
        s = re.sub(r'(?i)`?\bdefaultsas\b`?\.', DEF + '.', s)
        yield d['file'], d['l1'], complete(s)


def complete(s):
    """Closes statements whose tail the code appends: INSERT column lists get a VALUES row,
    a trailing WHERE/AND/OR gets a condition."""
    m = re.match(r'(?is)^insert\s+into\s+\S+\s*\(([^()]*)\)\s*$', s)
    if m:
        return s + ' VALUES (' + ','.join('NULL' for _ in m.group(1).split(',')) + ')'
    if re.search(r'(?i)\b(where|and|or)\s*$', s):
        return s + ' 1=1'
    return s


def prepare(s, db):
    q = "PREPARE st FROM '%s'" % s.replace('\\', '\\\\').replace("'", "\\'")
    r = sql(q, db)
    if r.returncode == 0:
        return None
    m = re.search(r'ERROR \d+ \(\w+\)[^:]*: (.*)', r.stderr)
    return m.group(1) if m else r.stderr.strip()


ISCHEMA = ('tables', 'columns', 'routines', 'schemata', 'views', 'statistics')
SCRATCH = ('temp', 'temp_printmaster', 'temp_inputdesign_master', 'temp_inputdesign_child')


def reason(s, msg):
    """Groups a failure; the first groups are failures the schema cannot remove."""
    t = re.search(r"Table '([^']*)' doesn't exist", msg)
    if t:
        db, _, name = t.group(1).rpartition('.')
        if name in SCRATCH:
            return 'expected: scratch table the code creates at run time'
        if db not in (YEAR, DEF):
            return 'expected: other database named in the code (%s)' % db
        if name.lower().startswith('win32_'):
            return 'expected: WMI query (WQL) of System.Management, not SQL'
    if 'SQL syntax' in msg:
        if re.search(r'\[[\w.]+\]', s):
            return 'expected: DBF/OleDb SQL ([bracket] names)'
        if '{0}' in s or s.count('(') != s.count(')') or \
                re.search(r'(?i)(,|\(|=|\b(where|and|or|on|values|set|from|join|by|select))\s*$', s) or \
                re.match(r'(?is)^insert\b(?!.*\b(values|select)\b)', s):
            return 'expected: statement completed in code (loop-built column list or tail)'
    return 'FAIL: ' + re.sub(r"'[^']*'", "'x'", msg)[:70]


def main():
    load()
    ok = 0
    errs = collections.Counter()
    ex = collections.defaultdict(list)
    stmts = list(statements())
    for f, l, s in stmts:
        msg = prepare(s, YEAR)
        for db in (DEF, 'information_schema'):  # the code's ChangeDatabase targets
            t = re.search(r"Table '%s\.([^'.]*)' doesn't exist" % YEAR, msg or '')
            if t and (db == DEF or t.group(1).lower() in ISCHEMA):
                msg2 = prepare(s, db)
                msg = msg2 if msg2 is None or "doesn't exist" not in msg2 else msg
        if msg is None:
            ok += 1
            continue
        kind = reason(s, msg)
        errs[kind] += 1
        ex[kind].append('%s:%d  %s\n      %s' % (f, l, msg[:120], s[:160]))
    print('statements', len(stmts), 'prepared OK', ok, 'failed', len(stmts) - ok,
          '(unexplained %d)' % sum(n for k, n in errs.items() if k.startswith('FAIL')))
    with open(os.path.join(os.path.dirname(__file__), 'prepare_failures.txt'), 'w') as o:
        for k, n in errs.most_common():
            print(n, k)
            o.write('## %d  %s\n' % (n, k))
            for e in ex[k]:
                o.write('   ' + e + '\n')


if __name__ == '__main__':
    try:
        main()
    finally:
        for db in (YEAR, DEF):
            sql('DROP DATABASE IF EXISTS `%s`' % db)
