#!/bin/sh
# Stand-in for Steam, the host program, which is not rebuilt here. It makes a Steam folder with
# SteamApps/common and records its path where Steam does: HKCU\Software\Valve\Steam, value
# SteamPath (Mono keeps HKCU under ~/.mono/registry). Usage: sh stubs/steam.sh [folder]
dir=$(mkdir -p "${1:-$HOME/SteamStandIn}/SteamApps/common" && cd "${1:-$HOME/SteamStandIn}" && pwd)
csharp -e "Microsoft.Win32.Registry.SetValue(@\"HKEY_CURRENT_USER\\Software\\Valve\\Steam\", \"SteamPath\", @\"$dir\");"
echo "Steam stand-in: $dir"
