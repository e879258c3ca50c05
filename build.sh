#!/usr/bin/env bash
# Builds everything; "./build.sh test" also runs all tests, under Xvfb. Installs what is missing.
set -e
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xdg-open >/dev/null || ! command -v xdotool >/dev/null; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb xauth xdg-utils xdotool
fi
dotnet build yRead.slnx -nologo -v q
if [ "$1" = test ]; then
  rm -f tests/results.xml
  status=0
  MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe \
    tests/bin/Debug/net48/Tests.dll -parallel none -xml tests/results.xml || status=$?
  python3 -c "import xml.etree.ElementTree as t; a=t.parse('tests/results.xml').getroot().find('assembly'); print(f\"{a.get('passed')} passed, {int(a.get('failed'))+int(a.get('errors'))} failed, {a.get('skipped')} skipped\")"
  exit $status
fi
