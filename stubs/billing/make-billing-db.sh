#!/bin/sh
# Stand-in for the billing application's database: builds it from billing.sql with sqlite3, as a
# Jet-style file TARGET/Sample.mdb (default TARGET: the current folder) and as the SQL Server
# catalog "Sample", i.e. the file Sample.db in $AGENT_SQLSERVER_DIR
# (default: $HOME/.local/share/Agent2015/SqlServer).
# Usage: stubs/billing/make-billing-db.sh [target-folder]
set -e
here=$(cd "$(dirname "$0")" && pwd)
target=${1:-.}
sqldir=${AGENT_SQLSERVER_DIR:-$HOME/.local/share/Agent2015/SqlServer}

mkdir -p "$target" "$sqldir"
rm -f "$target/Sample.mdb"
sqlite3 -bail "$target/Sample.mdb" < "$here/billing.sql"
cp "$target/Sample.mdb" "$sqldir/Sample.db"
echo "$target/Sample.mdb"
echo "$sqldir/Sample.db"
