#!/usr/bin/env bash
# Builds every part (TalneVio.slnx) and runs every test project the solution holds (*/tests/*.Tests.*proj) with
# xunit.runner.console under Mono. Starts what the tests need: Xvfb where there is no display,
# and the SQL Server stand-in (stubs/SqlServer) with the installed database once they are built.
# Ends with the line 'N passed, N failed'.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build TalneVio.slnx -nologo -clp:ErrorsOnly -v:q || { echo "0 passed, 1 failed"; exit 1; }

runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
# The runner's folder is the one the programs under test take as their own (Application.StartupPath); it runs from a
# copy in .testrun, so that what they put beside themselves stays in this tree.
mkdir -p .testrun/runner && cp "$(dirname "$runner")"/xunit.* .testrun/runner/ && runner=.testrun/runner/xunit.console.exe
# the test projects that the solution holds
mapfile -t dlls < <(grep -o 'Path="[^"]*/tests/[^"/]*\.Tests\.[a-z]*proj"' TalneVio.slnx |
  sed -E 's|Path="(.*)/([^/]*)\.[a-z]*proj"|\1/bin/Debug/net48/\2.dll|')
pids=()
if [ -z "${DISPLAY:-}" ]; then
  exec 3< <(Xvfb -displayfd 1 -screen 0 1280x1024x24 2>/dev/null) ; pids+=($!)
  read -r -t 10 display <&3
  export DISPLAY=":$display"
  for _ in $(seq 1 50); do [ -S "/tmp/.X11-unix/X$display" ] && break; sleep 0.1; done
fi
[ -f stubs/setup-test-services.sh ] && source stubs/setup-test-services.sh
trap 'for p in "${pids[@]}"; do kill "$p" 2>/dev/null; done' EXIT

# Mono finalizes every object of a test assembly's AppDomain when it unloads it; freeing System.Drawing's fonts there
# has crashed libgdiplus (a double free), and Mono's crash report then hung. The domains stay loaded
# (MONO_NO_UNLOAD), and a run that hangs all the same is stopped.
export MONO_NO_UNLOAD=1
rm -f .testrun/results.xml
timeout -k 30 2700 mono "$runner" "${dlls[@]}" -noshadow -parallel none -nologo -xml .testrun/results.xml
rc=$?
passed=$(grep -o 'result="Pass"' .testrun/results.xml 2>/dev/null | wc -l)
failed=$(grep -o 'result="Fail"' .testrun/results.xml 2>/dev/null | wc -l)
[ $rc -ne 0 ] && [ "$failed" -eq 0 ] && failed=1
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
