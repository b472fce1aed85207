#!/usr/bin/env python3
"""For every data-entry stored procedure the code calls (Insert_/Update_/Delete_/save_/edit_/Get...
with CommandType.StoredProcedure), checks that 105_CaldaTix/src/Database/{table,defaultsas}.sql
create it and that each call site adds every parameter it declares (MySql.Data throws
"Parameter '...' not found in the collection" otherwise; extra ones are ignored).
Lists missing procedures (exit 1) and call sites that lack a parameter (listed only).
Sites whose parameters come from column names or a helper ("p" & name) are not compared.
Server: 127.0.0.1:3310 root (./db.sh)."""
import collections, os, re, subprocess, sys

ROOT = os.path.abspath(os.path.join(os.path.dirname(__file__), '..', '..'))
DBDIR = os.path.join(ROOT, '105_CaldaTix', 'src', 'Database')
MYSQL = ['mysql', '-h127.0.0.1', '-P3310', '-uroot', '-N', '--batch']
ENTRY = re.compile(r'^(insert|instert|update|delete|save|edit|get)_?[a-z]', re.I)
ADD = re.compile(r'(?:AddWithValue|\.Add|MySqlParameter)\s*\(\s*"[@?]?(\w+)"')


def sql(q, db=None, stdin=None):
    r = subprocess.run(MYSQL + ([db] if db else []) + (['-e', q] if q else []), input=stdin, capture_output=True, text=True)
    if r.returncode:
        sys.exit('%s: %s' % (db, r.stderr.strip()))
    return r.stdout


def call_sites():
    sites = []
    for part in sorted(p for p in os.listdir(ROOT) if re.match(r'\d{3}_', p)):
        for d, _, fs in os.walk(os.path.join(ROOT, part)):
            if re.search(r'[/\\](obj|bin)([/\\]|$)', d):
                continue
            for f in fs:
                if not f.lower().endswith(('.vb', '.cs')):
                    continue
                ls = open(os.path.join(d, f), encoding='utf-8', errors='replace').read().split('\n')
                for i, l in enumerate(ls):
                    if re.match(r"^\s*('|//)", l):
                        continue
                    for m in re.finditer(r'(?:MySqlCommand\(|\w\s*=)\s*"\.?(\w+)"', l):
                        if not ENTRY.match(m.group(1)) or not any('StoredProcedure' in x for x in ls[max(0, i - 15):i + 15]):
                            continue
                        params = []
                        for x in ls[i:i + 200]:
                            if re.search(r'Add\w*\(\s*"[@?]?p"\s*[&+]', x):
                                params = None  # "p" & column name: not compared
                                break
                            params += ADD.findall(x)
                            if re.search(r'Execute(NonQuery|Reader|Scalar)|\.Fill\(', x):
                                break
                        sites.append((m.group(1), '%s:%d' % (os.path.relpath(os.path.join(d, f), ROOT), i + 1), params))
    return sites


def main():
    have = {}
    for db, f in (('chk_proc_year', 'table.sql'), ('chk_proc_def', 'defaultsas.sql')):
        sql('DROP DATABASE IF EXISTS `%s`; CREATE DATABASE `%s`' % (db, db))
        sql(None, db, open(os.path.join(DBDIR, f)).read())
        for r in sql("SELECT r.routine_name, IFNULL(GROUP_CONCAT(p.parameter_name), '') FROM information_schema.routines r "
                     "LEFT JOIN information_schema.parameters p ON p.specific_schema = r.routine_schema AND p.specific_name = r.routine_name "
                     "WHERE r.routine_schema = '%s' GROUP BY r.routine_name" % db).splitlines():
            n, ps = (r.split('\t') + [''])[:2]
            have[n.lower()] = {p.lower() for p in ps.split(',') if p}
        sql('DROP DATABASE `%s`' % db)
    sites = call_sites()
    missing = collections.defaultdict(list)
    short = []
    for name, where, params in sites:
        if name.lower() not in have:
            missing[name].append(where)
        elif params:
            lack = have[name.lower()] - {p.lower() for p in params}
            if lack:
                short.append('%s %s lacks %s' % (where, name, ','.join(sorted(lack))))
    names = {n.lower() for n, _, _ in sites}
    print('data-entry procedures called: %d (%d call sites); created: %d; missing: %d; call sites lacking a parameter: %d'
          % (len(names), len(sites), len(names - set(missing)), len(missing), len(short)))
    for n, w in sorted(missing.items()):
        print('MISSING', n, ' '.join(w))
    for s in short:
        print('SHORT', s)
    sys.exit(1 if missing else 0)


main()
