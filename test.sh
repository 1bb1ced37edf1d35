#!/usr/bin/env bash
# Builds every program and runs all tests: xunit.console under mono, on a virtual display.
# Each test assembly's results land in its folder as results.xml.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build Programs.slnx -nologo -v quiet || exit 1
status=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  dir=$(dirname "$dll")
  rm -f "$dir/results.xml"
  (cd "$dir" && xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe "$(basename "$dll")" \
    -noshadow -parallel none -xml results.xml) || status=1
done
exit $status
