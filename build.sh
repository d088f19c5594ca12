#!/usr/bin/env bash
# Installs what a new Debian machine lacks, builds every part and runs every test under Mono
# on Xvfb. The last line it prints is "N passed, N failed"; it fails if a build or a test fails.
set -u
cd "$(dirname "$0")"

# mono-devel brings the facade assemblies (System.Runtime, netstandard) that xunit loads.
packages="mono-runtime mono-devel libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil
  libmono-system-xml-linq4.0-cil libmono-sqlite4.0-cil libsqlite3-0 libgdiplus xvfb sqlite3
  gcc libc6-dev"
missing=""
for p in $packages; do
  dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"
done
if [ -n "$missing" ]; then
  sudo=""; [ "$(id -u)" = 0 ] || sudo="sudo"
  $sudo apt-get update -qq && DEBIAN_FRONTEND=noninteractive $sudo apt-get install -y -qq $missing || exit 1
fi

dotnet build build.proj -nologo -v:q || exit 1

if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:99
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  xvfb=$!
  trap 'kill $xvfb' EXIT
  sleep 2
fi
export MONO_IOMAP=all

runner="$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: //')xunit.runner.console/2.9.3/tools/net472"
passed=0; failed=0
for dll in */tests/bin/Debug/net48/*.Tests.dll; do
  # Each test assembly runs under its own copy of the runner in a fresh temporary folder, which
  # is then Application.StartupPath: where the data-binding programs look for their database.
  tmp=$(mktemp -d)
  cp "$runner"/* "$tmp"
  out=$(mono "$tmp/xunit.console.exe" "$PWD/$dll" -nologo -noshadow 2>&1)
  rm -rf "$tmp"
  echo "$out" | grep -E "\[FAIL\]|Total:" 
  total=$(echo "$out" | sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2 \3/p' | tail -1)
  if [ -z "$total" ]; then echo "$out"; failed=$((failed + 1)); continue; fi
  set -- $total
  passed=$((passed + $1 - $3)); failed=$((failed + $2 + $3))
done
echo "$passed passed, $failed failed"
[ "$failed" = 0 ]
