#!/bin/bash
# Builds the stand-in for the Microsoft Access (Jet) ODBC driver:
# bin/libjetodbc.so, which hands the work on to Debian's SQLite ODBC driver,
# and bin/odbcinst.ini, which registers it under the name
# "Microsoft Access Driver (*.mdb)". Use it with ODBCSYSINI=<this folder>/bin.
# Needs: apt-get install unixodbc unixodbc-dev libsqliteodbc libsqlite3-dev gcc
set -euo pipefail

here="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
bin="$here/bin"

# The SQLite ODBC driver's folder differs between x86 and Arm.
odbcso="$(dpkg -L libsqliteodbc 2>/dev/null | grep '/libsqlite3odbc\.so$' | head -n 1 || true)"
if [ -z "$odbcso" ]; then
    odbcso="$(find /usr/lib /usr/local/lib -name libsqlite3odbc.so 2>/dev/null | head -n 1 || true)"
fi
if [ -z "$odbcso" ] || [ ! -e "$odbcso" ]; then
    echo "build.sh: libsqlite3odbc.so not found (apt-get install libsqliteodbc)" >&2
    exit 1
fi
odbcdir="$(dirname "$odbcso")"

mkdir -p "$bin"
tmp="$bin/libjetodbc.so.tmp.$$"
trap 'rm -f "$tmp"' EXIT

# --no-as-needed keeps the dependency on the SQLite ODBC driver, where
# unixODBC finds every ODBC function this library does not define; the rpath
# lets the loader find it outside the usual library folders.
gcc -shared -fPIC -O2 -Wall \
    -DSQLITEODBC_SO="\"$odbcso\"" \
    -o "$tmp" "$here/jetodbc.c" \
    -Wl,--no-as-needed "$odbcso" -Wl,-rpath,"$odbcdir" -Wl,--as-needed \
    -ldl -lm -lpthread
# Replace by rename, so a program that has the old library loaded keeps it.
mv -f "$tmp" "$bin/libjetodbc.so"

cat > "$bin/odbcinst.ini" <<INI
[Microsoft Access Driver (*.mdb)]
Description=Stand-in for the Access (Jet) driver, running SQLite
Driver=$bin/libjetodbc.so
INI

echo "Built $bin/libjetodbc.so"
echo "Run the program with: ODBCSYSINI=$bin"
