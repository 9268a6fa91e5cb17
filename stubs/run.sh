#!/usr/bin/env bash
# Starts the HR workflow API stand-in and the program together, WEBAPIURL pointing at the
# stand-in; stops the stand-in when the program ends. Extra KEY=VALUE arguments go to the program.
set -e
cd "$(dirname "$0")/.."
PORT=${PORT:-5080}
dotnet build stubs/HrwfApi/HrwfApi.vbproj -nologo -v q
dotnet build src/JALRINO.vbproj -nologo -v q
mono stubs/HrwfApi/bin/Debug/net48/HrwfApi.exe Port="$PORT" &
api=$!
trap 'kill $api' EXIT
MONO_IOMAP=all mono src/bin/Debug/net48/JALRINO.exe WEBAPIURL="http://127.0.0.1:$PORT" "$@"
