#!/bin/sh
# Places DevIL.dll, ILU.dll and ILUT.dll in folder $1 as links to Debian's libdevil1c2 libraries,
# which Mono loads for [DllImport("DevIL.dll")] and which the start checks look for.
for pair in DevIL.dll:libIL.so.1 ILU.dll:libILU.so.1 ILUT.dll:libILUT.so.1; do
    lib=$(ldconfig -p | awk -v n="${pair#*:}" '$1 == n { print $NF; exit }')
    [ -n "$lib" ] || { echo "link-devil.sh: ${pair#*:} not found; install libdevil1c2" >&2; exit 1; }
    ln -sf "$lib" "$1/${pair%%:*}"
done
