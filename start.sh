#!/usr/bin/env bash
# Starts SQL Generator under Mono against the sample server of the SQL Server stand-in (stubs/):
# builds the program, builds the sample database from stubs/sample.sql with sqlite3 into a server
# folder, registers that folder as SQL Server's client tools register a server, and starts.
set -euo pipefail
cd "$(dirname "$0")"
server="$HOME/sqlgen-servers/SAMPLE"
mkdir -p "$server"
[ -f "$server/Sample.db" ] || sqlite3 "$server/Sample.db" < stubs/sample.sql
dotnet build src/SQL.vbproj -nologo -v q
SERVER="$server" csharp -e 'using (var key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(@"Software\Microsoft\Microsoft SQL Server\80\Tools\SQLEW\Registered Servers X\SQL Server Group")) key.SetValue(System.Environment.GetEnvironmentVariable("SERVER"), "");'
exec mono src/bin/Debug/net48/SQL.exe
