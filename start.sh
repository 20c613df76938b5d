#!/bin/bash
# Installs what is missing, builds and starts the program under Mono with the stand-ins of
# stubs/: the MariaDB server (source database loaded again, target database emptied), ODBC, the
# driver list, mysqldump.exe.
set -e
cd "$(dirname "$0")"
. stubs/env.sh
dpkg -s $PACKAGES >/dev/null 2>&1 || install_packages >&2
dotnet build src -nologo -v q >/dev/null
start_db
reset_db
exec mono src/bin/Debug/net48/CopieDBNew.exe
