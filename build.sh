#!/usr/bin/env bash
# Installs what the suite needs, builds everything and runs the tests: ./build.sh
set -e
cd "$(dirname "$0")"
source ./env.sh
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v gcc >/dev/null || ! command -v socat >/dev/null || [ ! -e /usr/include/X11/Xlib.h ] || ! command -v trayer >/dev/null || ! command -v openbox >/dev/null; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get update -qq && apt-get install -y -qq mono-complete xvfb xauth gcc socat libx11-dev trayer openbox >/dev/null
fi
# Native stand-ins: stubs/native/NAME.c -> build/native/libNAME.so
mkdir -p build/native
for c in stubs/native/*.c; do
  [ -e "$c" ] || continue
  gcc -shared -fPIC -O2 -o "build/native/lib$(basename "$c" .c).so" "$c" $([ "$c" = stubs/native/user32.c ] && echo -lX11)
done
ln -sf libkernel32.so build/native/libKernel32.so   # Lib "Kernel32.dll" (file names are case-sensitive here)
dotnet build Suite.slnx -nologo -v q -clp:ErrorsOnly
start_servers
runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
passed=0; failed=0
for dll in build/*.Tests/*.Tests.dll; do
  [ -e "$dll" ] || continue
  rm -rf .run/test-registry
  prepare_registry "$ROOT/.run/test-registry"
  # A test assembly that hangs is ended after 15 minutes and counts as failed.
  xvfb-run -a timeout -k 10 900 mono "$runner" "$dll" -noshadow -parallel none > .run/test.log 2>&1 || true
  out=$(cat .run/test.log); echo "$out"
  line=$(echo "$out" | grep -E 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+' | tail -1)
  if [ -z "$line" ]; then failed=$((failed+1)); continue; fi
  t=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/'); e=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
  f=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/'); s=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  passed=$((passed+t-f-s)); failed=$((failed+f+e))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
