# Sourced by run.sh and build.sh: sets up this machine for the suite's programs.
# The registry settings that ship in settings/registry (Mono's registry layout, @ROOT@ for this checkout)
# are copied once into .run/registry, which MONO_REGISTRY_PATH points at; the native stand-ins of
# stubs/native are found through LD_LIBRARY_PATH; MONO_IOMAP lets the programs' backslash paths work.
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
export MONO_IOMAP=all
export LD_LIBRARY_PATH="$ROOT/build/native${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"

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
