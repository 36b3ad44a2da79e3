#!/usr/bin/env bash
# Starts ZenneLin with the stand-ins it needs: builds it, starts the SQL Server stand-in (database files in
# run/data) and the reference-data server (the masters' HTTP proxy), runs the program, and stops the stand-ins when it closes.
set -uo pipefail
cd "$(dirname "$0")"
root=$(pwd)
dotnet build ZenneLin.slnx -nologo -v q || exit 1
mkdir -p run/data
export MONO_IOMAP=all
# As on its home system: dd/MM/yyyy dates with Gregorian years, which its SQL, flat files and XML expect
# (Mono takes the culture from LANG; a th_TH one brings the Buddhist calendar), and the Thai ANSI code page
# (874) for its flat files (Mono takes it from LC_CTYPE's charset).
unset LC_ALL
export LANG=en_GB.UTF-8 LC_CTYPE=th_TH.TIS-620

pids=()
cleanup() { for p in "${pids[@]}"; do kill "$p" 2>/dev/null; done; }
trap cleanup EXIT
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe --port 1433 --data "$root/run/data" --schema "$root/src/Database" \
  --login sa --password ZenneLin-sa-1 >run/sqlserver.log 2>&1 & pids+=($!)
for i in $(seq 1 100); do grep -q "listening" run/sqlserver.log && break; sleep 0.2; done

# The masters download their reference files through the reference-data stand-in, set as the HTTP proxy.
mono stubs/RefData/bin/Debug/net48/RefData.exe --port 8080 >run/refdata.log 2>&1 & pids+=($!)
export http_proxy="http://127.0.0.1:8080/" HTTP_PROXY="http://127.0.0.1:8080/"

cd src/bin/Debug/net48 && mono ZenneLin.exe
