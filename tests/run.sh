#!/usr/bin/env bash
# Builds ZenneLin, its stand-ins and the tests, starts what the tests need (Xvfb, the SQL Server and
# reference-data stand-ins, with a fresh database), runs every test under Mono, then stops them.
set -uo pipefail
cd "$(dirname "$0")/.."
root=$(pwd)
dotnet build ZenneLin.slnx -nologo -v q || exit 1

out="$root/tests/bin/Debug/net48"
work="$root/tests/bin/run"
rm -rf "$work" && mkdir -p "$work/sqldata"
# A fresh start beside the program too: the folders it and the tests write files into.
(cd "$out" && rm -rf EDIFile ExcelFile LogUpdate Txt XML XMLFile download p*work *\\*)
# The gateway's folders (xml_doc_path, backup_gateway_app), as the build makes them beside the program.
(cd "$out" && mkdir -p XML/Out XML/In XML/App/Out XML/App/In XML/Audit)
export MONO_IOMAP=all
# As on its home system: dd/MM/yyyy dates with Gregorian years, which its SQL, flat files and XML expect
# (Mono takes the culture from LANG; a th_TH one brings the Buddhist calendar), and the Thai ANSI code page
# (874) for its flat files (Mono takes it from LC_CTYPE's charset).
unset LC_ALL
export LANG=en_GB.UTF-8 LC_CTYPE=th_TH.TIS-620

pids=()
cleanup() { for p in "${pids[@]}"; do kill "$p" 2>/dev/null; done; }
trap cleanup EXIT

if [ -z "${DISPLAY:-}" ]; then
  # Xvfb picks a free display and writes its number once it is ready.
  Xvfb -displayfd 3 -screen 0 1280x1024x24 -nolisten tcp 3>"$work/display" >"$work/xvfb.log" 2>&1 & pids+=($!)
  for i in $(seq 1 100); do [ -s "$work/display" ] && break; sleep 0.1; done
  export DISPLAY=":$(head -1 "$work/display")" ownx=1
fi

# ZL_SQL_PORT lets several copies run side by side: the test folder's Config.csv then points at that port.
port=${ZL_SQL_PORT:-1433}
cp src/Config.csv src/DOReport.ini "$out/"
if [ "$port" != 1433 ]; then
  sed -i "s/|127\.0\.0\.1|/|127.0.0.1,$port|/" "$out/Config.csv"
  sed -i "s/^SERVER=127\.0\.0\.1\r\?\$/SERVER=127.0.0.1,$port/" "$out/DOReport.ini"
fi
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe --port "$port" --data "$work/sqldata" --schema "$root/src/Database" \
  --login sa --password ZenneLin-sa-1 >"$work/sqlserver.log" 2>&1 & pids+=($!)
for i in $(seq 1 100); do grep -q "listening" "$work/sqlserver.log" && break; sleep 0.2; done

# The reference-data stand-in is the HTTP proxy the masters' downloads go through (Mono honours http_proxy).
refport=${ZL_REF_PORT:-8080}
mono stubs/RefData/bin/Debug/net48/RefData.exe --port "$refport" >"$work/refdata.log" 2>&1 & pids+=($!)
for i in $(seq 1 50); do grep -q "listening" "$work/refdata.log" && break; sleep 0.2; done
export http_proxy="http://127.0.0.1:$refport/" HTTP_PROXY="http://127.0.0.1:$refport/"

runner=$(find "$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: *//')/xunit.runner.console/2.9.3/tools/net48" -name xunit.console.exe | head -1)
# Mono can crash or hang as it ends (libgdiplus frees a font twice while the test domain's finalizers run),
# after every test has run: a watchdog ends it then, and the result is read from results.xml, or, where Mono
# died before writing it, from the runner's own lines (it prints [FAIL] for each failed test).
log="$work/xunit.log"
(cd "$out" && exec mono "$runner" ZenneLin.Tests.dll -parallel none -noshadow -xml "$work/results.xml" "$@") >"$log" 2>&1 &
xp=$!
tail -n +1 -f --pid=$xp "$log" & tp=$!
ended=0 crashed=0
for i in $(seq 1 2400); do
  kill -0 $xp 2>/dev/null || break
  if [ -s "$work/results.xml" ] || grep -q "^  Finished: " "$log"; then ended=$((ended + 1)); fi
  grep -q "Native Crash Reporting" "$log" && crashed=$((crashed + 1))
  [ $ended -gt 120 ] || [ $crashed -gt 20 ] && break
  sleep 1
done
kill -0 $xp 2>/dev/null && { echo "mono did not end: stopped"; kill -9 $xp; }
wait $xp $tp 2>/dev/null
# The same libgdiplus fault (a heap the finalizer thread's font frees and the UI thread's text layout both
# use) can also end Mono while the tests run, as can a display it could not open: they then run once more,
# on a fresh database.
if ! grep -q "^  Finished: " "$log" && [ -z "${ZL_RERUN:-}" ]; then
  echo "Mono ended before the tests finished: running them once more"
  cleanup; wait; sleep 2; [ -n "${ownx:-}" ] && unset DISPLAY
  ZL_RERUN=1 exec bash "$0" "$@"
fi
python3 - "$work/results.xml" "$log" <<'PY'
import os, sys, xml.etree.ElementTree as ET
if os.path.exists(sys.argv[1]):
    a = ET.parse(sys.argv[1]).getroot().find("assembly")
    failed = int(a.get('failed')) + int(a.get('errors', 0))
    print(f"tests: {a.get('passed')} passed, {failed} failed, {a.get('skipped')} skipped")
    sys.exit(1 if failed or int(a.get('total')) == 0 else 0)
out = open(sys.argv[2], errors="replace").read()
if "  Finished: " not in out:
    print("tests: the run did not finish"); sys.exit(1)
failed = out.count("[FAIL]") + out.count("[FATAL ERROR]")
print(f"tests: all ran, {failed} failed (Mono ended before writing results.xml)")
sys.exit(1 if failed else 0)
PY
