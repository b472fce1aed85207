#!/bin/bash
# Starts the program: MariaDB on 127.0.0.1:3310 (started and loaded by db.sh when needed), then
# CaldaTix.exe from bin/ under Xvfb. Build first with ./build.sh (or dotnet build CaldaTix.slnx).
set -e
cd "$(dirname "$0")"
./db.sh
# The program's first-run code installs a MySQL service unless mysql/my.ini stands beside it;
# here the server is db.sh's, so the file it looks for is written once, with the same port.
mkdir -p bin/mysql
[ -f bin/mysql/my.ini ] || printf '[client]\nport=3310\n[mysqld]\nport=3310\n' > bin/mysql/my.ini
cd bin
MONO_IOMAP=all exec xvfb-run -a -s "-screen 0 1280x1024x24" mono CaldaTix.exe "$@"
