#!/usr/bin/env bash
# Starts POD6 with the back-end stand-in from stubs/ on this machine: the server on 127.0.0.1:8080
# with the sample data, config2.xml's ServiceURL pointed at it, and the sample customer id DEMO01
# when the device has none yet. Build first: dotnet build POD6.slnx
set -euo pipefail
cd "$(dirname "$0")"
APP=002_POD6/src/bin/Debug/net48
CONFIG="/Program Files/pod6/config2.xml"
URL=http://127.0.0.1:8080/service.asmx

mono stubs/ElroLorServer/bin/Debug/net48/ElroLorServer.exe 127.0.0.1 8080 stubs/ElroLorServer/data &
SERVER=$!
trap 'kill $SERVER' EXIT

mkdir -p "$(dirname "$CONFIG")"
if [ -f "$CONFIG" ] && grep -q "<ServiceURL>" "$CONFIG"; then
  sed -i "s|<ServiceURL>.*</ServiceURL>|<ServiceURL>$URL</ServiceURL>|" "$CONFIG"
else
  echo "<Configuration><ServiceURL>$URL</ServiceURL></Configuration>" > "$CONFIG"
fi
[ -s "$APP/Config.txt" ] || printf DEMO01 > "$APP/Config.txt"

MONO_IOMAP=all mono "$APP/POD6.exe"
