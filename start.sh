#!/bin/bash
# Starts BootDisk2BootStick under Mono, building it first when its sources changed, with the
# stand-ins of stubs/ and the settings that Mono needs on Linux. "./start.sh test" builds and
# runs the tests instead.
set -e
root=$(cd "$(dirname "$0")" && pwd)
out=$root/stubs/bin
exe=$root/src/bin/Debug/net48/BootDisk2BootStick.exe
mkdir -p "$out/locale"
[ "$out/libkernel32.so" -nt "$root/stubs/kernel32.c" ] || gcc -shared -fPIC -o "$out/libkernel32.so" "$root/stubs/kernel32.c"
# RawAccess carries sectors as strings through Encoding.Default; under an ISO-8859-1 locale Mono
# takes Windows-1252 for it, as Windows does, and the bytes come back unchanged.
[ -d "$out/locale/en_US.ISO-8859-1" ] || localedef -i en_US -f ISO-8859-1 "$out/locale/en_US.ISO-8859-1"
if [ "$1" = test ]; then
    dotnet build -nologo -v q "$root/tests"
    runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
    export HOME=$(mktemp -d) BOOTDISK_DRIVES=$(mktemp -d)
    set -- "$runner" "$root/tests/bin/Debug/net48/BootDisk2BootStick.Tests.dll" -noappdomain
elif [ ! -f "$exe" ] || [ -n "$(find "$root/src" -newer "$exe" -type f -not -path '*/bin/*' -not -path '*/obj/*')" ]; then
    dotnet build -nologo -v q "$root/src"
fi
# Only now, so that dotnet runs without them: the kernel32 stand-in serves both DllImport (through
# LD_PRELOAD) and Declare (through LD_LIBRARY_PATH).
exec env PATH="$root/stubs:$PATH" LD_PRELOAD="$out/libkernel32.so" LD_LIBRARY_PATH="$out" \
    LOCPATH="$out/locale" LC_ALL=en_US.ISO-8859-1 MONO_IOMAP=all mono "${@:-$exe}"
