#!/usr/bin/env bash
# Starts AlsaLor under Xvfb (or on $DISPLAY when one is set) together with the stand-in server
# in stubs/ (exchanges, the program's web service, the licence server), on 127.0.0.1:${STUB_PORT}.
set -u
cd "$(dirname "$0")"
port=${STUB_PORT:-18080}
dotnet build -nologo -v q src/AlsaLor.vbproj >/dev/null && dotnet build -nologo -v q stubs/StubServer/StubServer.vbproj >/dev/null || exit 2
export MONO_IOMAP=all
mono stubs/StubServer/bin/Debug/net48/StubServer.exe "$port" &
stub=$!
trap 'kill $stub 2>/dev/null' EXIT
data="${XDG_CONFIG_HOME:-$HOME/.config}/AlsaLor"
mkdir -p "$data"
# The preferences name the stand-ins; the local exchanges come in as a user exchange file.
touch "$data/preference.ini"
for kv in "service_url=http://127.0.0.1:$port/service/" "licence_url=http://127.0.0.1:$port/licence/check"; do
  sed -i "/^${kv%%=*}=/d" "$data/preference.ini"; echo "$kv" >> "$data/preference.ini"
done
sed "s#http://127.0.0.1:18080/#http://127.0.0.1:$port/#g" stubs/custom_local.bti > "$data/custom_local.bti"
if [ -n "${DISPLAY:-}" ]; then
  mono src/bin/Debug/net48/AlsaLor.exe
else
  xvfb-run -a -s "-screen 0 1280x1024x24" mono src/bin/Debug/net48/AlsaLor.exe
fi
