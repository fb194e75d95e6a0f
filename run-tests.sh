#!/bin/bash
# Builds every part and runs every test under Mono. Windows open on $DISPLAY; without one, an
# Xvfb server is started for the run.
cd "$(dirname "$0")" || exit 1
dotnet build All.slnx -nologo -v q || exit 1
if [ -z "$DISPLAY" ]; then
    Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    trap 'kill $!' EXIT
    export DISPLAY=:97
    sleep 2
fi
stubs/install-registry.sh
export MONO_IOMAP=all PATH="$PWD/stubs/bin:$PATH"
status=0
for tests in */Tests/bin/Debug/*.Tests.dll; do
    (cd "$(dirname "$tests")" && mono xunit.console.exe "$(basename "$tests")" -noshadow) || status=1
done
exit $status
