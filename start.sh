#!/usr/bin/env bash
# Starts a part's program on Mono: bash start.sh NNN_Name [arguments]
set -eu
cd "$(dirname "$0")"
part="${1:?usage: bash start.sh NNN_Name [arguments]}"; shift
proj="$(grep -l "<OutputType>WinExe</OutputType>\|<OutputType>Exe</OutputType>" "$part"/src/*.??proj | head -n 1)"
name="$(sed -n 's#.*<AssemblyName>\(.*\)</AssemblyName>.*#\1#p' "$proj" | head -n 1)"
exe="$(dirname "$proj")/bin/Debug/${name:-$(basename "${proj%.*}")}.exe"
[ -f "$exe" ] || dotnet build "$proj" -nologo -v q -clp:ErrorsOnly
export MONO_IOMAP=all
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a mono "$exe" "$@"; else exec mono "$exe" "$@"; fi
