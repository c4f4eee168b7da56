#!/usr/bin/env bash
# Starts ContactMailsys as its users start it (the exe under mono, from its own folder). When the
# data folder (Personal folder + Dormevel/ContactMailsys) is missing, it is laid out first as the
# installer would: the ini, the database made from the schema and the backup folder. The vendor's
# FTP server stand-in and the mail server stand-in are started when they aren't running.
set -e
here=$(cd "$(dirname "$0")" && pwd)
data="$HOME/Dormevel/ContactMailsys"
if [ ! -d "$data" ]; then
  mkdir -p "$data/ini" "$data/DB" "$data/DBBackUp"
  cp "$here/src/data/ContactMailsys.ini" "$data/ini/"
  sqlite3 "$data/DB/ContactMailsysDB.sdf" < "$here/src/data/schema.sql"
fi
# The vendor's FTP server stand-in, unless one is listening already.
if ! (exec 3<>/dev/tcp/127.0.0.1/21) 2>/dev/null; then
  setsid mono "$here/../stubs/FtpServer/bin/Debug/net48/FtpServer.exe" "${TMPDIR:-/tmp}/contactmail-vendor" \
    ftpuser@mailvendor.example YOUR_FTP_PASSWORD 21 >/dev/null 2>&1 &
  sleep 1
fi
# The school's mail server stand-in (SMTP 587, SMTP over SSL 465), unless one is listening already.
if ! (exec 3<>/dev/tcp/127.0.0.1/587) 2>/dev/null; then
  setsid mono "$here/../stubs/MailServer/bin/Debug/net48/MailServer.exe" "${TMPDIR:-/tmp}/contactmail-mailbox" \
    school@localhost secret 587 465 0 0 "$here/../stubs/cert/localhost.pfx" >/dev/null 2>&1 &
  sleep 1
fi
cd "$here/src/bin/Debug/net48"
exec env MONO_IOMAP=all LANG=ja_JP.UTF-8 MONO_HELP_VIEWER=xchm mono ContactMailsys.exe "$@"
