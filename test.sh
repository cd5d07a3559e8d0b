#!/usr/bin/env bash
# Builds everything and runs every test project, with the stand-ins the tests need started on
# 127.0.0.1: the web stand-in (all web sites, through http_proxy) and the web-service stand-in.
set -eu
cd "$(dirname "$0")"
dotnet build RALTAREN.sln
python3 stubs/web/webstub.py --port 18080 --data stubs/web/sample > /tmp/webstub.log 2>&1 &
web=$!
bash stubs/WebService/start.sh > /tmp/webservice.log 2>&1 &
ws=$!
trap 'kill $web $ws 2>/dev/null; true' EXIT
for i in $(seq 1 60); do
  curl -s -o /dev/null http://127.0.0.1:18081/WebService.asmx && curl -s -o /dev/null -x http://127.0.0.1:18080 http://www.example.cn/ && break
  sleep 1
done
# A Chinese locale where the machine has one (.ci/run makes it): VB's Asc then gives GBK codes,
# as on the Chinese Windows the program was written for; the text encoding stays UTF-8.
lang=C.UTF-8; locale -a 2>/dev/null | grep -qix 'zh_CN.utf8' && lang=zh_CN.UTF-8
export http_proxy=http://127.0.0.1:18080 no_proxy=127.0.0.1,localhost MONO_IOMAP=all LANG=$lang LC_ALL=$lang
xvfb-run -a dotnet test RALTAREN.sln --no-build
