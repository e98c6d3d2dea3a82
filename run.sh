#!/usr/bin/env bash
# Builds kingstart, its stand-ins in stubs/ and its tests, then
#   ./run.sh test    runs the tests under Xvfb, in a fresh folder
#   ./run.sh start   starts kingstart on $DISPLAY
# Both put stubs/ first on PATH (so `shutdown` is the stand-in) and set MONO_IOMAP=all, so that
# the program's "\config.ks" paths reach the files beside it.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/Tests.vbproj -c Release -nologo -v q
app=src/bin/Release/net48
tests=tests/bin/Release/net48
# Built only when missing or older than the source: a running kingsrv or kingstart whose file is
# replaced is named "NAME (deleted)" by Mono, and another copy no longer finds it by its name.
for out in $app $tests; do
  [ $out/libkernel32.so -nt stubs/kernel32.c ] || gcc -shared -fPIC -o $out/libkernel32.so stubs/kernel32.c
  [ $out/kingsrv -nt stubs/kingsrv.c ] || gcc -o $out/kingsrv stubs/kingsrv.c
done
export PATH="$PWD/stubs:$PATH" MONO_IOMAP=all
case "${1:-}" in
  test)
    fresh=$(mktemp -d)
    trap 'rm -rf "$fresh"' EXIT
    cp -r $tests/. "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/. "$fresh"
    export MONO_REGISTRY_PATH="$fresh/registry" SHUTDOWN_STUB_LOG="$fresh/shutdown.log"
    rc=0
    # A window manager, as on a desktop: without one, X windows are never minimised.
    xvfb-run -a sh -c 'openbox & sleep 1; exec mono "$0"/xunit.console.exe "$0"/Tests.exe -noshadow -parallel none "$@"' "$fresh" "${@:2}" |
      tee "$fresh/summary" || rc=$?
    grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$fresh/summary" |
      awk -F'[:,] *' '{ print $2 - $4 - $6 - $8 " passed, " $4 + $6 " failed" }'
    exit $rc
    ;;
  start)
    # Mono's copy under the program's name: another copy of kingstart sees this one by that name.
    [ -e $app/kingstart ] || cp "$(readlink -f "$(command -v mono)")" $app/kingstart
    cd $app && exec ./kingstart kingstart.exe
    ;;
  *) echo "usage: $0 test|start" >&2; exit 2 ;;
esac
