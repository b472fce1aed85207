#!/bin/sh
# table.bat for this machine (a shell script under the Windows name, so the call stays as it is).
# compmstform (017) runs it from beside the program to load the year schema into a new database:
#   table.bat <ProgramPath>\mysql\bin\mysql <server> <port> <user> <database> <ProgramPath>\table.sql
# with the password in MYSQL_PWD, which the mysql client reads; a password word before <database>
# is still taken when a caller gives one.
# Mono splits the argument line as a shell would and drops the backslashes, so the first and last
# words may come without them ("...mysqlbinmysql", "<ProgramPath>table.sql"): the table.sql meant
# is then the one beside this script, as <ProgramPath>\table.sql is on Windows.
# After table.sql it loads tabledata.sql from beside table.sql (else beside this script): the default
# rows a new year database needs (account groups, book accounts, entry pads, menus).
# Like the Windows batch, it feeds table.sql to the mysql client: the one named by the first
# argument when it stands there, else the mysql on PATH; over TCP as on Windows (here "localhost"
# would otherwise mean the Unix socket).
[ $# -ge 6 ] || { echo "usage: table.bat mysql server port user [password] database table.sql" >&2; exit 1; }
client=$(printf '%s' "$1" | tr '\\' '/')
[ -x "$client" ] || client=mysql
server=$2; port=$3; user=$4
if [ $# -ge 7 ]; then password=$5; shift 5; else password=; shift 4; fi
database=$1
script=$(printf '%s' "$2" | tr '\\' '/')
[ -f "$script" ] || script=$(dirname "$0")/table.sql
data=$(dirname "$script")/tabledata.sql
[ -f "$data" ] || data=$(dirname "$0")/tabledata.sql
if [ -n "$password" ]; then
  set -- "$client" --protocol=tcp -h"$server" -P"$port" -u"$user" -p"$password" "$database"
else
  set -- "$client" --protocol=tcp -h"$server" -P"$port" -u"$user" "$database"
fi
"$@" < "$script" || exit
[ -f "$data" ] || exit 0
exec "$@" < "$data"
