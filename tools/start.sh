#!/usr/bin/env bash
# Starts the program with what it needs: bash tools/start.sh [output folder] [shop code...]
# Builds the program and the SQL Server stand-in when they aren't built yet, starts the stand-in
# (port 14330, databases in data/) and, when shop codes are given, the FTP server (port 2121, root
# data/ftp, one account per code, password = FTPPassword of the folder's Generale.xml), each unless
# something already listens on its port; sets up the PDF printer (tools/printer.sh); runs
# Scontistica.exe from the folder (default src/bin/Debug) and, when it ends, stops the servers it
# started.
set -u
root=$(cd "$(dirname "$0")/.." && pwd)
dir=${1:-$root/src/bin/Debug}
shift $(($# > 0))
sqlserver=$root/stubs/SqlServer/bin/Debug/net10.0/SqlServerStandIn.dll
[ -f "$dir/Scontistica.exe" ] || dotnet build "$root/src/Scontistica.vbproj" -nologo -v q -clp:ErrorsOnly || exit 1
[ -f "$sqlserver" ] || dotnet build "$root/stubs/SqlServer/SqlServer.vbproj" -nologo -v q -clp:ErrorsOnly || exit 1
cd "$dir" || exit 1
mkdir -p "$root/data"
listening() { (exec 3<>/dev/tcp/127.0.0.1/$1) 2>/dev/null; }
started=""
trap '[ -n "$started" ] && kill $started 2>/dev/null' EXIT
if ! listening 14330; then
  dotnet "$sqlserver" 14330 "$root/data" "$root/src/Database/Scontistica.sql" > "$root/data/sqlserver.log" 2>&1 &
  started="$started $!"
fi
if [ $# -gt 0 ] && ! listening 2121; then
  password=$(sed -n 's/.*key="FTPPassword" value="\([^"]*\)".*/\1/p' ConfigurationFiles/Generale.xml)
  /usr/bin/python3 "$root/tools/ftpserver.py" 2121 "$root/data/ftp" "$password" "$@" > "$root/data/ftp.log" 2>&1 &
  started="$started $!"
fi
source "$root/tools/printer.sh"
for port in 14330 $([ $# -gt 0 ] && echo 2121); do
  for i in $(seq 100); do listening $port && break; sleep 0.2; done
done
if [ -n "${DISPLAY:-}" ]; then
  MONO_IOMAP=all mono Scontistica.exe
else
  MONO_IOMAP=all xvfb-run -a mono Scontistica.exe
fi
