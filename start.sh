#!/usr/bin/env bash
# Builds and starts the dialer with the stand-ins it needs: the web API stand-in on 127.0.0.1,
# the browser stand-in's start script (stubs/Browser/IExplore.exe) on PATH (the native coredll
# stand-in is built with the program), then the dialer under Mono. Where there is no display it
# runs under xvfb-run on a 240x320 screen like the device's, with matchbox-window-manager showing
# each form full-screen as the device does.
# WEBAPI_ARGS passes options to the web API stand-in, e.g. WEBAPI_ARGS="--rec 1.0.9.0".
set -e
cd "$(dirname "$0")"
port=${WEBAPI_PORT:-8089}
out=src/bin/Release/net48
for p in src/GalnoRo.vbproj stubs/WebApi/WebApi.vbproj stubs/Browser/IExplore.vbproj; do
    dotnet build "$p" -c Release -v q -nologo -clp:ErrorsOnly
done
sed -i "s#key=\"ServerBase\" value=\"[^\"]*\"#key=\"ServerBase\" value=\"http://127.0.0.1:$port\"#" "$out/GalnoRo.exe.config"
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/fonts.conf" PATH="$PWD/stubs/Browser:$PATH"
mono stubs/WebApi/bin/Release/net48/WebApi.exe --port "$port" $WEBAPI_ARGS &
api=$!
trap 'kill $api 2>/dev/null' EXIT
sleep 1
if [ -n "$DISPLAY" ]; then
    mono "$out/GalnoRo.exe"
else
    xvfb-run -a -s "-screen 0 240x320x24" sh -c "matchbox-window-manager -use_titlebar no & mono $out/GalnoRo.exe"
fi
