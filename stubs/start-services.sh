#!/bin/sh
# Starts the stand-ins the reader and its tests talk to, each unless it already runs: the SQL
# Server stand-in for CAS1 and CAS2 on 127.0.0.1:1433 (store in ./SqlServerData), the SFTP server
# on 127.0.0.1:22 and the SMTP server on 127.0.0.1:2525. Run as root from the checkout.
set -e
cd "$(dirname "$0")/.."

if bash -c 'exec 3<>/dev/tcp/127.0.0.1/1433' 2>/dev/null; then
  echo "A SQL server already listens on 127.0.0.1:1433."
else
  dotnet build -nologo -v q stubs/SqlServer/SqlServer.vbproj
  nohup mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe 1433 SqlServerData >>/tmp/sql-server.log 2>&1 &
  for i in $(seq 1 40); do
    bash -c 'exec 3<>/dev/tcp/127.0.0.1/1433' 2>/dev/null && break
    sleep 0.5
  done
  echo "SQL Server stand-in started on 127.0.0.1:1433, store in $(pwd)/SqlServerData."
fi
sh stubs/sftp-server.sh
sh stubs/smtp-server.sh
