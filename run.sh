#!/usr/bin/env bash
# Starts one program of the suite: ./run.sh ProgramName [arguments]   (ProgramName as in install/, e.g. VFFCat)
set -e
source "$(dirname "$0")/env.sh"
name=${1:?usage: ./run.sh ProgramName [arguments]}; shift
prepare_registry "$ROOT/.run/registry"
start_servers
if [ "$name" = Evolver ]; then start_autoloader; fi
# The display made for a program gets a window manager (start_wm); EVSADEXHowToCreateASystemWindows lives in
# the system tray: the display made for it also gets one (start_tray).
if [ "$name" = EVSADEXHowToCreateASystemWindows ] && [ -z "$DISPLAY" ]; then
  exec xvfb-run -a bash -c 'source "$1"; start_wm; start_tray; shift; exec mono "$@"' run "$ROOT/env.sh" "$ROOT/install/$name.exe" "$@"
fi
if [ -z "$DISPLAY" ]; then exec xvfb-run -a bash -c 'source "$1"; start_wm; shift; exec mono "$@"' run "$ROOT/env.sh" "$ROOT/install/$name.exe" "$@"; fi
exec mono "$ROOT/install/$name.exe" "$@"
