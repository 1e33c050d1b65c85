#!/usr/bin/env bash
# Installs what is missing, builds every program and stand-in, and runs all tests.
#   bash build.sh          install, build, test
#   bash build.sh start    build ImgContrast and start it under Xvfb (Mono)
set -eo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
export DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1 MONO_IOMAP=all

need=()
command -v mono >/dev/null && command -v mcs >/dev/null || need+=(mono-devel)
command -v xvfb-run >/dev/null || need+=(xvfb xauth)
command -v gcc >/dev/null || need+=(gcc libc6-dev)
command -v make >/dev/null || need+=(make)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends "${need[@]}" xauth fonts-dejavu-core
fi

IMG_OUT=001_ImgContrast/src/bin/Debug/net48
IMG_TEST_OUT=001_ImgContrast/tests/bin/Debug/net48

# native stand-ins (stubs/*.c) for the Windows DLLs ImgContrast calls, built beside its exe and its tests
natives() {
  mkdir -p "$1"
  for c in stubs/*.c; do
    [ -e "$c" ] || continue
    gcc -shared -fPIC -O2 -o "$1/lib$(basename "$c" .c).so" "$c" -lpthread
  done
}

build_001() {
  dotnet build 001_ImgContrast/src/ImgContrast.vbproj -nologo -v q
  natives "$IMG_OUT"
}

if [ "$1" = start ]; then
  build_001
  cd "$IMG_OUT"
  exec xvfb-run -a -s "-screen 0 1600x900x24" mono ImgContrast.exe
fi

# ---- build ----
build_001
[ -f 002_ImagesCmp/src/ImagesCmp.csproj ] && dotnet build 002_ImagesCmp/src/ImagesCmp.csproj -nologo -v q
[ -f 003_sylatec/src/sylatec.csproj ] && dotnet build 003_sylatec/src/sylatec.csproj -nologo -v q

# ---- tests ----
pass=0; fail=0
run_tests() { # $1 = test assembly
  local out; out=$(mktemp)
  set +e
  xvfb-run -a -s "-screen 0 1600x900x24" timeout -k 10 1200 mono "$XUNIT" "$1" -noshadow 2>&1 | tee "$out"
  set -e
  local line; line=$(grep -E 'Total: [0-9]+' "$out" | tail -1)
  local t f e; t=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$line"); f=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$line"); e=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$line")
  if [ -z "$line" ]; then fail=$((fail+1)); else pass=$((pass+t-f)); fail=$((fail+f+e)); fi
}
for p in 001_ImgContrast/tests/*.vbproj 002_ImagesCmp/tests/*.csproj 003_sylatec/tests/*.csproj; do
  [ -f "$p" ] || continue
  dotnet build "$p" -nologo -v q
  XUNIT=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe 2>/dev/null || true)
  d=$(dirname "$p")/bin/Debug/net48
  natives "$d"
  run_tests "$d/$(basename "${p%.*}").dll"
done
echo "$pass passed, $fail failed"
[ "$fail" -eq 0 ] && [ "$pass" -gt 0 ]
