#!/usr/bin/env bash
# Starts the program (the Menu) or, with a name (e.g. clientes.ex), one part as the Menu starts it.
# Builds first if bin/ lacks it, makes the missing data files (bin/Setup.exe), uses Xvfb where there is no display.
cd "$(dirname "$0")"
export MONO_IOMAP=all LANG=pt_BR.UTF-8
program=${1:-menu.ex}
[ -e "bin/$program" ] || dotnet build Garmevio.slnx -nologo -v q -clp:ErrorsOnly || exit 1
mono bin/Setup.exe bin/ || exit 1
cd bin
# Mono 6.8 opens no document with Process.Start: libabrir.so hands documents to the viewer (stubs/Visualizador).
export LD_PRELOAD="$PWD/libabrir.so"
[ -n "${DISPLAY:-}" ] || export VISUALIZADOR="$(dirname "$PWD")/stubs/Visualizador/visualizador"
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a mono "$program"; else exec mono "$program"; fi
