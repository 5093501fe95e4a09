#!/bin/bash
# Installs what the build, the tests and the start need, and starts the local services:
# Firebird (the program's settings), MariaDB (the shop's database), vsftpd (media upload),
# the ERP stand-in's data.
set -euo pipefail
cd "$(dirname "$0")/.."
export DEBIAN_FRONTEND=noninteractive
if ! command -v mono >/dev/null || ! command -v Xvfb >/dev/null || ! command -v isql-fb >/dev/null || ! command -v mysqld >/dev/null || ! command -v vsftpd >/dev/null; then
  apt-get update -qq
  apt-get install -y -qq mono-complete xvfb firebird3.0-server mariadb-server vsftpd >/dev/null
fi
. tools/env.sh
dotnet build -nologo -v q stubs/BpNT/Setup/BpNTSetup.vbproj
mono stubs/BpNT/Setup/bin/Debug/net48/BpNTSetup.exe
