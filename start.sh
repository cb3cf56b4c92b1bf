#!/usr/bin/env bash
# Starts the program under Mono and Xvfb beside the stand-in for its web services on 127.0.0.1.
# Build first (./build.sh). Arguments are handed to iAddress64.exe.
set -u
cd "$(dirname "$0")"
bash .ci/pdf-printer   # the printer's stand-in: the PDF queue, pages in ~/PDF
# The data files that the build ships in bin/Release/data, installed in the program's data folder (GetDataPath:
# ~/.config/iAddress/data) as the installer and the data download would; files already there are kept.
mkdir -p "${XDG_CONFIG_HOME:-$HOME/.config}/iAddress/data" && cp -rn 006_iAddress/src/bin/Release/data/. "${XDG_CONFIG_HOME:-$HOME/.config}/iAddress/data/"
PORT="${IADDRESS_SERVER_PORT:-8123}"
mono stubs/WebServices/bin/Release/WebServices.exe "$PORT" &
server=$!
trap 'kill $server 2>/dev/null' EXIT
export IADDRESS_SERVER="http://127.0.0.1:$PORT" IADDRESS_SAS_SERVER="http://127.0.0.1:$PORT/iAddressSAS/" \
       IADDRESS_WL_SERVER="http://127.0.0.1:$PORT/SASWL/" MONO_IOMAP=all
xvfb-run -a -s "-screen 0 1280x1024x24" mono 006_iAddress/src/bin/Release/iAddress64.exe "$@"
