#!/usr/bin/env bash
# Starts the real services the tests use, on 127.0.0.1 only (as root; .ci/run installs the packages):
#   ftp: vsftpd with vsftpd.conf beside this file, local user vptest (password vptest);
#   db:  PostgreSQL's cluster, with the role and database vptest (password vptest), reached through ODBC.
# No argument starts both. It does nothing to a service that already answers.
set -eu
here="$(cd "$(dirname "$0")" && pwd)"
up() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
if [ "${1:-ftp}" = ftp ]; then
  id vptest >/dev/null 2>&1 || useradd -m -s /bin/sh vptest
  echo vptest:vptest | chpasswd
  mkdir -p /var/run/vsftpd/empty
  up 21 || vsftpd "$here/vsftpd.conf"
fi
if [ "${1:-db}" = db ]; then
  ver="$(ls /etc/postgresql | sort -n | tail -1)"
  up 5432 || pg_ctlcluster "$ver" main start
  sql() { runuser -u postgres -- psql -qtAc "$1"; }
  [ "$(sql "SELECT 1 FROM pg_roles WHERE rolname = 'vptest'")" = 1 ] || sql "CREATE ROLE vptest LOGIN PASSWORD 'vptest'"
  [ "$(sql "SELECT 1 FROM pg_database WHERE datname = 'vptest'")" = 1 ] || sql "CREATE DATABASE vptest OWNER vptest"
fi
