#!/usr/bin/env bash
# Starts ContactMailsys as its users start it (the exe under mono, from its own folder). When the
# data folder (Personal folder + Dormevel/ContactMailsys) is missing, it is laid out first as the
# installer would: the ini, the database made from the schema and the backup folder.
set -e
here=$(cd "$(dirname "$0")" && pwd)
data="$HOME/Dormevel/ContactMailsys"
if [ ! -d "$data" ]; then
  mkdir -p "$data/ini" "$data/DB" "$data/DBBackUp"
  cp "$here/src/data/ContactMailsys.ini" "$data/ini/"
  sqlite3 "$data/DB/ContactMailsysDB.sdf" < "$here/src/data/schema.sql"
fi
cd "$here/src/bin/Debug/net48"
exec env MONO_IOMAP=all LANG=ja_JP.UTF-8 mono ContactMailsys.exe "$@"
