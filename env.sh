# Sourced by run.sh and build.sh: sets up this machine for the suite's programs.
# The registry settings that ship in settings/registry (Mono's registry layout, @ROOT@ for this checkout)
# are copied once into .run/registry, which MONO_REGISTRY_PATH points at; the native stand-ins of
# stubs/native are found through LD_LIBRARY_PATH; MONO_IOMAP lets the programs' backslash paths work.
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
export MONO_IOMAP=all
export LD_LIBRARY_PATH="$ROOT/build/native${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
# The Notepad stand-in (stubs/Notepad), which the programs start by name.
export PATH="$ROOT/build/Notepad:$PATH"
# The file manager stand-in (stubs/Explorer), which 018 starts by name as "explorer".
export PATH="$ROOT/build/Explorer:$PATH"

# prepare_registry DIR: a fresh copy of the shipped settings in DIR (kept where it exists already).
prepare_registry() {
  local dir=$1
  if [ ! -d "$dir/LocalMachine" ]; then
    mkdir -p "$dir"
    cp -r "$ROOT/settings/registry/." "$dir/"
    find "$dir" -name values.xml -exec sed -i "s|@ROOT@|$ROOT|g" {} +
  fi
  mkdir -p "$ROOT/.run/Data" "$ROOT/.run/Logs"
  export MONO_REGISTRY_PATH="$dir"
}

# start_servers: starts the stand-in shutter and reconstruction servers (stubs/servers, built to
# build/NAME/NAME.exe) in the background, each only where nothing listens on its port yet (the ports
# of the registry's ShutterServer ClientUrl and ReconServer Port); their output goes to .run/Logs.
start_servers() {
  [ -n "$MONO_REGISTRY_PATH" ] || prepare_registry "$ROOT/.run/registry"
  local reg=$MONO_REGISTRY_PATH/LocalMachine/software/gems sport rport
  sport=$(sed -n 's|.*name="ClientUrl"[^>]*>[^<]*:\([0-9][0-9]*\)/*<.*|\1|p' "$reg/shutterserver/values.xml" 2>/dev/null) || true
  rport=$(sed -n 's|.*name="Port"[^>]*>\([0-9][0-9]*\)<.*|\1|p' "$reg/reconserver/values.xml" 2>/dev/null) || true
  _start_server ShutterServer "${sport:-8100}"
  _start_server ReconServer "${rport:-8000}"
}
_listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
_start_server() {
  local i
  if _listening "$2"; then return 0; fi
  mkdir -p "$ROOT/.run/Logs"
  if [ ! -e "$ROOT/build/$1/$1.exe" ]; then echo "$1 is not built (./build.sh builds it)" >&2; return 0; fi
  setsid nohup mono "$ROOT/build/$1/$1.exe" </dev/null >>"$ROOT/.run/Logs/$1.log" 2>&1 &
  for i in $(seq 100); do if _listening "$2"; then return 0; fi; sleep 0.1; done
  echo "$1 did not start (see .run/Logs/$1.log)" >&2
}

# start_autoloader: starts the stand-in vial autoloader (stubs/Rs232/AutoLoaderDevice, built to
# build/AutoLoaderDevice) behind a pseudo-terminal that socat links at .run/autoloader-com, unless that link
# already leads to a live one (output to .run/Logs/AutoLoader.log), and exports RS232_COM<n>=.run/autoloader-com
# for the registry's AutoLoader Comm_Port n (default 2): the Rs232 stand-in opens port n there.
start_autoloader() {
  [ -n "$MONO_REGISTRY_PATH" ] || prepare_registry "$ROOT/.run/registry"
  local port i
  port=$(sed -n 's|.*name="Comm_Port"[^>]*>\([0-9][0-9]*\)<.*|\1|p' "$MONO_REGISTRY_PATH/LocalMachine/software/gems/autoloader/values.xml" 2>/dev/null)
  export "RS232_COM${port:-2}=$ROOT/.run/autoloader-com"
  if [ -e "$ROOT/.run/autoloader-com" ]; then return 0; fi
  if [ ! -e "$ROOT/build/AutoLoaderDevice/AutoLoaderDevice.exe" ]; then echo "AutoLoaderDevice is not built (./build.sh builds it)" >&2; return 0; fi
  if ! command -v socat >/dev/null; then echo "socat is missing (./build.sh installs it)" >&2; return 0; fi
  mkdir -p "$ROOT/.run/Logs"
  rm -f "$ROOT/.run/autoloader-com"
  setsid nohup socat pty,raw,echo=0,link="$ROOT/.run/autoloader-com" EXEC:"mono $ROOT/build/AutoLoaderDevice/AutoLoaderDevice.exe" \
    </dev/null >>"$ROOT/.run/Logs/AutoLoader.log" 2>&1 &
  for i in $(seq 50); do if [ -e "$ROOT/.run/autoloader-com" ]; then return 0; fi; sleep 0.1; done
  echo "the autoloader stand-in did not start (see .run/Logs/AutoLoader.log)" >&2
}

# start_tray: starts a system tray (Debian's trayer) in the background on $DISPLAY, for a program that
# lives in the tray (025's tray icon and its menu are reached there); run.sh starts it on the display
# it makes for such a program, and it ends with that display.
start_tray() {
  if ! command -v trayer >/dev/null; then echo "trayer is missing (./build.sh installs it)" >&2; return 0; fi
  trayer --edge bottom --align right --widthtype request --height 24 --transparent false >/dev/null 2>&1 &
  sleep 0.5
}

# start_wm: starts a window manager (Debian's openbox) in the background on $DISPLAY: without one Mono
# raises no form's Activated (020's batch and autoloader modes start there) and, after a message form,
# drops clicks on a list's choices (026) and keys to the form (025). run.sh starts it on the display it
# makes for a program, and it ends with that display.
start_wm() {
  if ! command -v openbox >/dev/null; then echo "openbox is missing (./build.sh installs it)" >&2; return 0; fi
  openbox >/dev/null 2>&1 &
  sleep 0.5
}
