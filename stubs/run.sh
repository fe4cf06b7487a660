#!/usr/bin/env bash
# Starts the program under Mono as a user runs it here: builds it (with a fresh eRechnung.mdb
# beside it when there is none), points both service endpoints in eRechnung.exe.config at the
# local service stand-in (erb_service.py, account from ERB_USER/ERB_PASSWORD, default test/geheim),
# starts that stand-in and stops it again when the program ends. Arguments go to the program.
set -euo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"
dotnet build "$root/src/eRechnung.vbproj" -nologo -v q >/dev/null
cd "$root/src/bin/Debug/net48"
sed -i 's#https://txm.portal.at/#http://127.0.0.1:8089/#' eRechnung.exe.config
python3 "$root/stubs/erb_service.py" --port 8089 --user "${ERB_USER:-test}" --password "${ERB_PASSWORD:-geheim}" --store "$PWD/erb_store" &
service=$!
trap 'kill $service' EXIT
LANG=de_AT.UTF-8 MONO_IOMAP=all mono eRechnung.exe "$@"
