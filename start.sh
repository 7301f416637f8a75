#!/bin/bash
# The README's start command: builds, starts the stand-ins on loopback (SQL Server, the remote
# services, project management, RdSAP 9.91 editing sessions), points the program's registry settings at them and runs Lifespan.exe on Mono
# (under Xvfb when there is no display). Data stays in $LIFESPAN_DATA (default ~/.lifespan).
cd "$(dirname "$0")" || exit 1
export MONO_IOMAP=all
data=${LIFESPAN_DATA:-$HOME/.lifespan}; sqlport=${SQLPORT:-14330}; svcport=${SERVICESPORT:-8096}
dotnet build Lifespan.sln -nologo -v q -clp:ErrorsOnly || exit 1
mkdir -p "$data/db" "$data/services" "$data/projectmanagement" "$data/rdsapdatatransfer"
mono stubs/SqlServer/bin/Debug/net48/SqlServerStandIn.exe --port "$sqlport" --data "$data/db" \
    --schema '*lsEPC*=004_Lifespan/src/Database/lsEPC.sql' --schema 004_Lifespan/src/Database/Lifespan.sql \
    --catalog lsLifespan > "$data/sqlserver.log" 2>&1 &
pids=$!
trap 'kill $pids 2>/dev/null' EXIT
until grep -q listening "$data/sqlserver.log"; do sleep 0.5; kill -0 $pids 2>/dev/null || { cat "$data/sqlserver.log"; exit 1; }; done
DISPLAY= mono stubs/Services/bin/Debug/net48/LifespanServices.exe "$svcport" "$data/services" \
    "Server=127.0.0.1,$sqlport;Database=lsLifespan;User ID=lifespan;Password=x" > "$data/services.log" 2>&1 &
pids="$pids $!"
mono stubs/ProjectManagementService/bin/Debug/net48/ProjectManagementService.exe "${PMPORT:-8093}" "$data/projectmanagement" > "$data/projectmanagement.log" 2>&1 &
pids="$pids $!"
mono stubs/RdSAPDataTransfer/bin/Debug/net48/RdSAPDataTransferService.exe "${RDSAPPORT:-8094}" "$data/rdsapdatatransfer" \
    "Server=127.0.0.1,$sqlport;Database=lsLifespan;User ID=lifespan;Password=x" > "$data/rdsapdatatransfer.log" 2>&1 &
pids="$pids $!"
csharp -e "var k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(@\"Software\AldaVia\"); k.SetValue(\"SQLServer\", \"127.0.0.1,$sqlport\"); k.SetValue(\"SQLDatabase\", \"Lifespan\"); k.Close();"
# The program writes dates through the culture's ToString for SQL style 103 (dd/mm/yyyy): a British culture.
# Mono's keyboard code needs the C library to have that locale too: where the machine lacks it, it is
# made from Debian's locale sources (package locales) in the data folder.
if ! locale -a 2>/dev/null | grep -qix 'en_GB.utf-\?8'; then
    [ -d /usr/share/i18n/locales ] || [ "$(id -u)" != 0 ] || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq locales >/dev/null; }
    [ -d "$data/locale/en_GB.UTF-8" ] || { mkdir -p "$data/locale" && localedef -i en_GB -f UTF-8 "$data/locale/en_GB.UTF-8"; } || exit 1
    export LOCPATH="$data/locale"
fi
export LANG=en_GB.UTF-8
exe=004_Lifespan/src/bin/Debug/net48/Lifespan.exe
if [ -n "$DISPLAY" ]; then mono "$exe" "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe" "$@"; fi
