#!/bin/bash
# Starts BootDisk2BootStick under Mono, building it first when its sources changed, with the
# stand-ins of stubs/ and the settings that Mono needs on Linux. "./start.sh test" builds and
# runs the tests instead.
set -e
root=$(cd "$(dirname "$0")" && pwd)
out=$root/stubs/bin
exe=$root/src/bin/Debug/net48/BootDisk2BootStick.exe
mkdir -p "$out"
[ "$out/libkernel32.so" -nt "$root/stubs/kernel32.c" ] || gcc -shared -fPIC -o "$out/libkernel32.so" "$root/stubs/kernel32.c"
if [ "$1" = test ]; then
    dotnet build -nologo -v q "$root/tests"
    runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
    # A UTF-8 locale, as on most systems: sectors must copy byte for byte whatever Encoding.Default is.
    export HOME=$(mktemp -d) BOOTDISK_DRIVES=$(mktemp -d) LC_ALL=C.UTF-8
    set -- "$runner" "$root/tests/bin/Debug/net48/BootDisk2BootStick.Tests.dll" -noappdomain
elif [ ! -f "$exe" ] || [ -n "$(find "$root/src" -newer "$exe" -type f -not -path '*/bin/*' -not -path '*/obj/*')" ]; then
    dotnet build -nologo -v q "$root/src"
fi
# Only now, so that dotnet runs without them: the kernel32 stand-in serves both DllImport (through
# LD_PRELOAD) and Declare (through LD_LIBRARY_PATH).
exec env PATH="$root/stubs:$PATH" LD_PRELOAD="$out/libkernel32.so" LD_LIBRARY_PATH="$out" \
    MONO_IOMAP=all mono "${@:-$exe}"
