#!/usr/bin/env bash
# Installs what is needed, builds everything and runs every test (see README.md).
set -euo pipefail
cd "$(dirname "$0")"

# Mono runs the net48 build; Xvfb gives the controls a display; sqlite3 builds the shipped databases.
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xauth >/dev/null \
   || ! command -v sqlite3 >/dev/null || ! command -v gcc >/dev/null \
   || [ ! -f /usr/lib/mono/4.5/Mono.Data.Sqlite.dll ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb xauth libmono-sqlite4.0-cil sqlite3 gcc
fi

mkdir -p stubs/shell32/bin
gcc -shared -fPIC -o stubs/shell32/bin/libshell32.so stubs/shell32/shell32.c
dotnet build Solution.slnx -c Release

export LD_LIBRARY_PATH="$PWD/stubs/shell32/bin${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
export MONO_IOMAP=all
runner="$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472)/xunit.console.exe"
tests=()
for project in tests/*/*.*proj; do
  name="$(basename "${project%.*}")"
  tests+=("$(dirname "$project")/bin/Release/net48/$name.dll")
done
xvfb-run -a mono "$runner" "${tests[@]}" -noshadow
