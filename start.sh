#!/usr/bin/env bash
# Starts the program under Mono with the web stand-in it needs: every web address goes through
# http_proxy to stubs/web/webstub.py, serving stubs/web/sample (or the folder given as $1).
# Without a DISPLAY the program runs under Xvfb.
set -eu
cd "$(dirname "$0")"
dotnet build RALTAREN/src/RALTAREN.vbproj
python3 stubs/web/webstub.py --port 18080 --data "${1:-stubs/web/sample}" > /tmp/webstub.log 2>&1 &
web=$!
trap 'kill $web 2>/dev/null' EXIT
# A Chinese locale where the machine has one (.ci/run makes it): VB's Asc then gives GBK codes,
# as on the Chinese Windows the program was written for; the text encoding stays UTF-8.
lang=C.UTF-8; locale -a 2>/dev/null | grep -qix 'zh_CN.utf8' && lang=zh_CN.UTF-8
export http_proxy=http://127.0.0.1:18080 no_proxy=127.0.0.1,localhost MONO_IOMAP=all LANG=$lang LC_ALL=$lang
cd RALTAREN/src/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then mono RALTAREN.exe; else xvfb-run -a mono RALTAREN.exe; fi
