#!/bin/sh
# Starts the web-service stand-in (WebService.asmx) on 127.0.0.1:18081 (see Host.cs: xsp4 itself
# does not start on this Mono). Needs DBBase and JetSqlite built first (Debug, or the
# configuration given as $1), e.g.
#   dotnet build DBBase/src/DBBase.vbproj && dotnet build stubs/JetSqlite/JetSqlite.csproj
set -e
cd "$(dirname "$0")"
config=${1:-Debug}
mkdir -p bin
cp ../../DBBase/src/bin/$config/net48/DBBase.dll ../JetSqlite/bin/$config/net48/JetSqlite.dll bin/
mcs -nologo -out:bin/Host.exe -r:System.Web.dll Host.cs
exec mono bin/Host.exe . http://127.0.0.1:18081/
