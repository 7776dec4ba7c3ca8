#!/usr/bin/env bash
# Builds the solution and runs every test assembly in it under Mono (windows under Xvfb).
# Ends with one line "N passed, N failed"; exits non-zero on a build error or a failed test.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
missing=""
command -v mono >/dev/null || missing="$missing mono-devel"
command -v xvfb-run >/dev/null || missing="$missing xvfb xauth"
command -v socat >/dev/null || missing="$missing socat"
# stubs/Win32 (the stand-in for user32.dll and kernel32.dll) is a native library built with gcc and libXss.
command -v gcc >/dev/null || missing="$missing gcc libc6-dev"
[ -f /usr/include/X11/extensions/scrnsaver.h ] || missing="$missing libxss-dev"
if [ -n "$missing" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null || exit 1
fi
if ! dotnet build ElreVex.sln -c Release -nologo -v q; then
  echo "0 passed, 1 failed"; exit 1
fi
runner=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
results=$(mktemp -d)
tests=$(dotnet sln ElreVex.sln list | grep -E '/tests/.*\.(cs|vb)proj$' | tr '\\' '/')
# The tests run with a HOME of their own, so they find none of the Mono settings (~/.mono) that the user or an earlier run
# left: Mono's file dialog, for one, opens at its remembered folder and, when that is gone, at ~/Desktop, where a typed path
# is refused if no such folder exists.
mkdir "$results/home"
# One X server for all test assemblies; -noreset keeps it up between them (a connection made while it resets is dropped).
HOME="$results/home" xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" bash -c '
runner=$1; results=$2; shift 2
for proj in "$@"; do
  name=$(basename "${proj%.*}")
  for try in 1 2; do
    timeout 600 mono "$runner" "$(dirname "$proj")/bin/Release/net48/$name.dll" -noshadow -nologo -xml "$results/$name.xml"
    rc=$?
    # Mono'"'"'s System.Drawing (libgdiplus) can crash natively (a Font finalized while text is laid out), and Mono can hang
    # as it unloads the tests (its timer thread, aborted within a sort, calls Environment.Exit): an assembly whose process
    # died of a signal or was stopped after ten minutes, before writing its results, runs once more. A failed test does not.
    [ $rc = 124 ] && why="was stopped after ten minutes" || why="died of signal $((rc - 128))"
    [ $try = 1 ] && [ $rc -gt 128 -o $rc = 124 ] && [ ! -f "$results/$name.xml" ] || break
    echo "$name $why before writing its results: running it once more"
  done
done' run "$runner" "$results" $tests
# A test assembly that wrote no results counts as one failure.
missing=$(( $(echo $tests | wc -w) - $(ls "$results"/*.xml 2>/dev/null | wc -l) ))
python3 - "$results" "$missing" <<'PY'
import glob, sys, xml.etree.ElementTree as ET
p, f = 0, int(sys.argv[2])
for x in glob.glob(sys.argv[1] + "/*.xml"):
    for a in ET.parse(x).getroot().iter("assembly"):
        p += int(a.get("passed", 0)); f += int(a.get("failed", 0)) + int(a.get("errors", 0))
print(f"{p} passed, {f} failed")
sys.exit(1 if f else 0)
PY
