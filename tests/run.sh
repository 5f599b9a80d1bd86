#!/usr/bin/env bash
# Builds the program and its tests, starts what the tests talk to (the SQL Server stand-in on port
# 14331, the FTP server on port 2122 with the shops NEG01 and NEG02, and an HTTP server on port 80
# for the update check, whose host names in the main window, updates.example and ping.example, are
# pointed at this machine in /etc/hosts, and the PDF printer of tools/printer.sh), runs the tests
# under a display and stops the servers.
set -u
cd "$(dirname "$0")/.."
dotnet build tests/Scontistica.Tests/Scontistica.Tests.vbproj -nologo -v q -clp:ErrorsOnly || exit 1
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q -clp:ErrorsOnly || exit 1
source tools/printer.sh
work=$(mktemp -d)
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServerStandIn.dll 14331 "$work/db" src/Database/Scontistica.sql > "$work/sql.log" 2>&1 &
sql=$!
/usr/bin/python3 tools/ftpserver.py 2122 "$work/ftp" scontistica NEG01 NEG02 > "$work/ftp.log" 2>&1 &
ftp=$!
grep -q "updates.example" /etc/hosts || echo "127.0.0.1 updates.example ping.example" >> /etc/hosts
mkdir -p "$work/www/UpdatesFolder/Scontistica"
/usr/bin/python3 -m http.server 80 --bind 127.0.0.1 --directory "$work/www" > "$work/www.log" 2>&1 &
www=$!
trap 'kill $sql $ftp $www 2>/dev/null; rm -rf "$work"' EXIT
for port in 14331 2122 80; do
  for i in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null && break; sleep 0.2; done
done
export SCONTISTICA_FTP_ROOT="$work/ftp" SCONTISTICA_UPDATE_FOLDER="$work/www/UpdatesFolder/Scontistica"
cd tests/Scontistica.Tests/bin/Debug
MONO_IOMAP=all timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe Scontistica.Tests.dll -noshadow | tee "$work/out.txt"
rc=${PIPESTATUS[0]}
sum=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$work/out.txt" | tail -1 | tr -dc '0-9 ')
set -- $sum
[ $# -eq 4 ] && echo "$(($1 - $2 - $3 - $4)) passed, $(($2 + $3)) failed, $4 skipped"
[ $rc -ne 0 ] && cat "$work/sql.log"
exit $rc
