#!/bin/bash
# Starts a program on this machine, after `bash test.sh` has built it:
#   bash run.sh HotkeyManager [arguments]   or   bash run.sh MicrosoftEdgeManager
# It runs under Mono in Xvfb with a window manager, with stubs/ on the PATH.
cd "$(dirname "$0")"
program=$1
shift
if [ "$program" = HotkeyManager ]; then
  # Windows keeps its version in the registry; the host's values are written into Mono's registry.
  csharp -e 'var key = @"HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion";
    Microsoft.Win32.Registry.SetValue(key, "CurrentMajorVersionNumber", 10);
    Microsoft.Win32.Registry.SetValue(key, "CurrentBuildNumber", "19045");'
  exe=HotkeyManager/src/bin/Debug/net48/HotkeyManager.exe
  export LD_PRELOAD=$PWD/HotkeyManager/src/bin/Debug/net48/libUser32.so
else
  exe=MicrosoftEdgeManager/src/bin/Debug/net48/MicrosoftEdgeManager.exe
fi
export PATH=$PWD/stubs/powershell/bin/Debug/net48:$PATH LOCALAPPDATA=${LOCALAPPDATA:-$HOME/.local/share} temp=${temp:-/tmp} MONO_IOMAP=all
xvfb-run -a -s "-screen 0 1024x768x24" bash -c 'openbox & exec mono "$0" "$@"' "$exe" "$@"
