#!/usr/bin/env bash
# Builds everything (./build.sh) and runs every test assembly under Mono and Xvfb.
# Prints one closing line "N passed, N failed" summed over the assemblies; exits non-zero on any failure.
set -u
cd "$(dirname "$0")"
./build.sh || exit 1
runner=$(ls -d "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
export MONO_IOMAP=all
# The pty shim (stubs/Rig): lets the rig-control tests open a socat pseudo-terminal as a serial port.
export LD_PRELOAD=$PWD/stubs/Rig/libptyshim.so
passed=0; failed=0; status=0
for dll in 001_TelteRix/tests/bin/Debug/net48/TelteRix.Tests.dll \
           002_MigrateMacros/tests/bin/Debug/net48/MigrateMacros.Tests.dll \
           003_MigratePreferences/tests/bin/Debug/net48/MigratePreferences.Tests.dll; do
  out=$(timeout 1500 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$dll" -noshadow -parallel none 2>&1) || status=1
  echo "$out"
  line=$(echo "$out" | grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" | tail -1)
  total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/'); fail=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
  skip=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  [ -n "$line" ] || { status=1; continue; }
  passed=$((passed + total - fail - skip)); failed=$((failed + fail))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && exit $status || exit 1
