#!/bin/bash
# Starts ALRAZO (FrmLogin.Main) with what it needs from stubs/: MariaDB with the ERP schema and
# the transfer server stand-in (also the HTTP proxy for the vendor's addresses and the barcode
# relay), Xvfb when there is no display, and the native device stand-ins.
set -e
cd "$(dirname "$0")"
APP=ALRAZO/src/bin/Debug
[ -f $APP/ALRAZO.exe ] && [ -d stubs/native/lib ] || { make -s -C stubs/native; dotnet build ALRAZO.slnx -nologo -v q -clp:ErrorsOnly; }
. stubs/env.sh
stubs/TransServer/start.sh
# The barcode relay's address is a local option (BcodeServerIP): point it at this machine.
if [ -f $APP/DBS/dbMain.sdf ]; then
  rm -f $APP/Options/Options.txt
  sqlite3 $APP/DBS/dbMain.sdf "DELETE FROM options WHERE code='BcodeServerIP'; INSERT INTO options (code, detail) VALUES ('BcodeServerIP', '${STUB_HOST:-127.0.0.1}');"
else
  mkdir -p $APP/Options && echo "BcodeServerIP|${STUB_HOST:-127.0.0.1}" > $APP/Options/Options.txt
fi
cd $APP && exec mono ALRAZO.exe
