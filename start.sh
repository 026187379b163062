#!/usr/bin/env bash
# Starts QuabeNor under Mono with its stand-ins: builds what is missing (program, sample data), starts the
# licence/update web service stand-in on 127.0.0.1, prepares a registry folder of its own (kept in
# ~/.quabenor/registry) whose proxy setting points at the stand-in and whose file association runs the
# viewer stand-in, puts the browser stand-in first on PATH, starts the PDF printer (prints land in ~/PDF),
# and runs the program (on Xvfb if no display).
# usage: start.sh [data folder]: a data folder given is stored in the registry folder as the program's
# local data path (LastDB, LocalDB), as an existing installation has it, so no data-path dialog comes.
set -u
root=$(cd "$(dirname "$0")" && pwd)
port=${QUABENOR_PORT:-8731}
exe="$root/QuabeNor/src/bin/Debug/net48/QuabeNor.exe"
server="$root/stubs/RENBEDORService/bin/Debug/net48/RENBEDORService.exe"
[ -f "$exe" ] && [ -f "$server" ] || dotnet build "$root/QuabeNor.slnx" -c Debug -nologo -v q -clp:ErrorsOnly || exit 1
[ -d "$root/QuabeNor/data/out/sample" ] || python3 "$root/QuabeNor/data/build.py" || exit 1
data=""
[ -z "${1:-}" ] || data=$(cd "$1" && pwd) || exit 1

export MONO_IOMAP=all
export MONO_REGISTRY_PATH=${MONO_REGISTRY_PATH:-$HOME/.quabenor/registry}
mkdir -p "$MONO_REGISTRY_PATH"
sh "$root/stubs/Registry/setup.sh" "$MONO_REGISTRY_PATH" "$port" .txt "$data" || exit 1
sh "$root/stubs/Printer/setup.sh" || echo "No PDF printer: printing will find none." >&2
export PATH="$root/stubs/Browser/xdg:$PATH"
export STUB_BROWSER_LOG=${STUB_BROWSER_LOG:-$HOME/.quabenor/browser.log}
export STUB_VIEWER_LOG=${STUB_VIEWER_LOG:-$HOME/.quabenor/viewer.log}

mono "$server" "$root/QuabeNor/data/out/server" "$port" > "$HOME/.quabenor/service.log" 2>&1 &
service=$!
trap 'kill $service 2>/dev/null' EXIT

echo "Data folders: $root/QuabeNor/data/out/sample (client), .../out/server, .../out/CD"
cd "$(dirname "$exe")"
if [ -n "${DISPLAY:-}" ]; then
    mono "$exe"
else
    xvfb-run -a -s "-screen 0 1280x1024x24" sh -c 'matchbox-window-manager -use_titlebar no & mono "$0"' "$exe"
fi
