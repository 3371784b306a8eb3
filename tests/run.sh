#!/bin/bash
# Builds the program and its tests, runs the tests under Mono (inside Xvfb when there is no
# screen) with a HOME of their own, so that no stored setting of the user is read or written,
# and prints as its last line "N passed, N failed".
cd "$(dirname "$0")" || exit 1
dotnet build -nologo -v q ARKPntEditor.Tests.vbproj || { echo "0 passed, 1 failed"; exit 1; }
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
home=$(mktemp -d)
screen=(); [ -z "$DISPLAY" ] && screen=(xvfb-run -a -s "-screen 0 1280x1024x24")
HOME="$home" timeout 900 "${screen[@]}" mono "$runner" bin/Debug/net48/ARKPntEditor.Tests.dll | tee "$home/out"
summary=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' "$home/out" | tail -1)
rm -rf "$home"
read -r total errors failed <<< "$(echo "$summary" | tr -dc '0-9 ')"
[ -z "$summary" ] && { total=1; errors=1; failed=0; }
echo "$((total - errors - failed)) passed, $((errors + failed)) failed"
[ $((errors + failed)) -eq 0 ]
