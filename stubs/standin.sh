#!/usr/bin/env bash
# Stand-in for Windows 8.1: lays out the folders and the registry of an installed ValleDor under one
# folder (VALLEDOR_STANDIN, default /tmp/valledor-standin), builds the program with the stand-in
# parts beside it, and starts it under Mono, inside Xvfb when there is no display.
#   bash stubs/standin.sh [ValleDor arguments]   start the program
#   VALLEDOR_BUILD=9200 ...                       a new stand-in is seeded as Windows 8 instead
#   source stubs/standin.sh --env                 only lay out the stand-in and export its variables
top=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
root=${VALLEDOR_STANDIN:-/tmp/valledor-standin}
if [ "$1" != "--env" ]; then
    for project in stubs/StandIn/StandIn.vbproj stubs/WindowsShell/WindowsShell.vbproj src/ValleDor.vbproj; do
        dotnet build "$top/$project" -nologo -v q >/dev/null || exit 1
    done
fi
export SystemDrive="$root/c:" HOME="$root/c:/Users/user"
export windir="$SystemDrive/windows" LocalAppData="$HOME/AppData/Local" XDG_CONFIG_HOME="$HOME/AppData/Roaming"
export MONO_REGISTRY_PATH="$root/registry" MONO_IOMAP=all

if [ ! -d "$MONO_REGISTRY_PATH" ]; then
    mkdir -p "$SystemDrive/Program Files/WindowsApps" "$SystemDrive/ProgramData/Microsoft/Windows/Start Menu/Programs" \
        "$windir/system32" "$SystemDrive/standin" "$HOME/Desktop" "$LocalAppData" "$XDG_CONFIG_HOME/Microsoft/Windows/Start Menu/Programs" \
        "$XDG_CONFIG_HOME/Microsoft/Internet Explorer/Quick Launch/User Pinned/TaskBar"
    cp -r "$top/stubs/WindowsApps/." "$SystemDrive/Program Files/WindowsApps/"
    while IFS='|' read -r key name value; do
        case "$key" in ''|'#'*) continue ;; esac
        value=${value//@DRIVE@/$SystemDrive}; value=${value//@HOME@/$HOME}; value=${value//@BUILD@/${VALLEDOR_BUILD:-9600}}
        value=$(printf '%s' "$value" | sed 's/&/\&amp;/g; s/</\&lt;/g; s/"/\&quot;/g')
        case "$key" in CurrentUser/*) store="$HOME/.mono/registry" ;; *) store="$MONO_REGISTRY_PATH" ;; esac
        sub=${key#*/}; dir="$store/${key%%/*}/${sub,,}"
        mkdir -p "$dir"
        printf '<value name="%s" type="string">%s</value>\n' "$name" "$value" >> "$dir/values.part"
    done < "$top/stubs/registry.txt"
    find "$root" -name values.part | while read -r part; do
        { echo '<values>'; cat "$part"; echo '</values>'; } > "${part%.part}.xml"
        rm "$part"
    done
fi

[ "$1" = "--env" ] && return 0 2>/dev/null

set -e
out="$top/src/bin/Debug/net48"
cp "$top/stubs/WindowsShell/bin/Debug/net48/WindowsShell.dll" "$top/stubs/ValleDor.exe.config" "$out/"
cp "$top/stubs/StandIn/bin/Debug/net48/StandIn.exe" "$windir/system32/cmd.exe"
cp "$top/stubs/StandIn/bin/Debug/net48/StandIn.exe" "$SystemDrive/standin/browser.exe"
cd "$out"
if [ -z "$DISPLAY" ]; then exec xvfb-run -a -s "-screen 0 1280x800x24" mono ValleDor.exe "$@"; fi
exec mono ValleDor.exe "$@"
