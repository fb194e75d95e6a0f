#!/bin/sh
# Stand-in for the installers of the editing kit and the game: writes the two registry values the
# launchers read into Mono's registry (HKEY_LOCAL_MACHINE), pointing at stubs/kit and stubs/game.
# Both values end with a separator, as 002 appends names to them directly.
here=$(cd "$(dirname "$0")" && pwd)
root=/etc/mono/registry/LocalMachine
[ "$(id -u)" = 0 ] || root="$HOME/.mono/registry/LocalMachine"
write() { # key folder, value name, value
    mkdir -p "$root/$1"
    printf '<values>\n<value name="%s"\ntype="string">%s</value>\n</values>\n' "$2" "$3" > "$root/$1/values.xml"
}
write "software/microsoft/halo 2" tools_directory "$here/kit/"
write "software/microsoft/microsoft games/halo 2/1.0" GameInstallDir "$here/game/"
