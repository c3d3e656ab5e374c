#!/usr/bin/env bash
# Builds Formation.sln and runs the NUnit tests under Mono. This is the README's build-and-test command.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Formation.sln -c Release -nologo -v q
out=$(mktemp -d)
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
mono "$packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe" \
  tests/Formation.Tests/bin/Release/net48/Formation.Tests.dll --work="$out" --noheader | tee "$out/log" || true
passed=$(grep -oP '^\s*Test Count: \d+, Passed: \K\d+' "$out/log")
failed=$(grep -oP '^\s*Test Count: \d+, Passed: \d+, Failed: \K\d+' "$out/log")
echo "$passed passed, $failed failed"
[ "$failed" = 0 ] && [ "$passed" -gt 0 ]
