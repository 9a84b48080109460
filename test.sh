#!/bin/bash
# Builds every part and test project of BelviNia.sln, then runs each test assembly with
# xunit's console runner under Xvfb and Mono, and prints one closing line "N passed, N failed".
cd "$(dirname "$0")"
export HOME="${HOME:-/root}"
export MONO_IOMAP=all
export PATH="$PWD/stubs:$PATH"
export NUGET_PACKAGES="${NUGET_PACKAGES:-$HOME/.nuget/packages}"
dotnet build BelviNia.sln -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
runner="$NUGET_PACKAGES/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
# The programs keep their data under the user's profile: the tests get a throwaway one.
export HOME="$(mktemp -d)"
export XDG_CONFIG_HOME="$HOME/.config" XDG_DATA_HOME="$HOME/.local/share"
passed=0; failed=0; rc=0
for dll in */tests/bin/Debug/net48/*.Tests.dll; do
    [ -f "$dll" ] || continue
    xml="$HOME/$(basename "$dll").xml"
    # The runner runs from the test folder, which holds the program's own files (SoX\, enc\, Dic\ …):
    # the code finds them beside the exe (Application.StartupPath), as in the program.
    cp -n "$(dirname "$runner")"/* "$(dirname "$dll")"/
    # -noreset: a test process connects, leaves and connects again; Xvfb resets when its last
    # client leaves, and under load the second connection came during the reset and was refused.
    timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono "$(dirname "$dll")/xunit.console.exe" "$dll" -noshadow -parallel none -xml "$xml" || rc=1
    if [ -f "$xml" ]; then
        p=$(grep -o '<assembly [^>]*' "$xml" | grep -o ' passed="[0-9]*"' | grep -o '[0-9]*')
        f=$(grep -o '<assembly [^>]*' "$xml" | grep -o ' failed="[0-9]*"' | grep -o '[0-9]*')
        passed=$((passed + ${p:-0})); failed=$((failed + ${f:-0}))
    else
        failed=$((failed + 1))
    fi
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$rc" -eq 0 ]
