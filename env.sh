# Sourced by test.sh and start.sh: the run-time settings of the Windows stand-ins.
# WIN_DRIVE_ROOT is the folder under which drive X: is the folder x (c:\teltarex -> $WIN_DRIVE_ROOT/c/teltarex).
TOP="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
NATIVE="$TOP/stubs/native/lib"
export WIN_DRIVE_ROOT="${WIN_DRIVE_ROOT:-$TOP/.run/root}"
mkdir -p "$WIN_DRIVE_ROOT/c"
# Mono's own registry (Microsoft.Win32.Registry): the key of the .NET 4.8 that Mono implements.
export MONO_REGISTRY_PATH="$TOP/.run/mono-registry"; K="$MONO_REGISTRY_PATH/LocalMachine/software/microsoft/net framework setup/ndp/v4/full"
[ -f "$K/values.xml" ] || { mkdir -p "$K"; printf '<values>\n<value name="Release" type="int">528040</value>\n</values>\n' > "$K/values.xml"; }
export LD_LIBRARY_PATH="$NATIVE${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
RUNENV=(env)
# Mono takes the profile folders (AppData) from the XDG variables: Windows-style folders on drive C:,
# with the environment a Windows session has; the practice's culture is French.
[ -f "$NATIVE/libwinpath.so" ] && RUNENV=(env "LD_PRELOAD=$NATIVE/libwinpath.so" LANG=fr_FR.UTF-8
  'XDG_CONFIG_HOME=C:\Users\Teltarex\AppData\Roaming' 'XDG_DATA_HOME=C:\Users\Teltarex\AppData\Local'
  'APPDATA=C:\Users\Teltarex\AppData\Roaming' 'LOCALAPPDATA=C:\Users\Teltarex\AppData\Local' 'windir=C:\Windows' 'ProgramFiles=C:\Program Files' 'ProgramFiles(x86)=C:\Program Files (x86)')
RUNENV+=("PATH=$TOP/stubs/shutdown:$TOP/stubs/notepad:$PATH")  # Windows' shutdown (only records the request) and notepad
# Windows' printer "Microsoft Print to PDF" over CUPS (stubs/printing/mspdf.c, as the libcups the programs load).
RUNENV+=("LD_LIBRARY_PATH=$TOP/stubs/printing/lib:$LD_LIBRARY_PATH")
# Windows run under Xvfb where no display is set.
XRUN=()
[ -z "${DISPLAY:-}" ] && XRUN=(xvfb-run -a -s "-screen 0 1280x1024x24")
