#!/bin/bash
# Stand-in for the host application, which starts the plug-in. It builds the programs, lays out
# the install folder run/C1/ as the host does (the "1" of C1 is the plug-in number), makes the
# stand-in databases from stubs/db/*.sql where they are missing, and starts GoogleCalendar.exe
# with the seven arguments the host passes. Needs a display (xvfb-run -a, or DISPLAY set).
# Usage: stubs/host/start.sh [month yyyy/MM, default this month] [divide number, 0 = none] [system password, 0 = none]
set -euo pipefail
cd "$(dirname "$0")/../.."
MONTH="${1:-$(date +%Y/%m)}"
DIVIDE="${2:-0}"
SYSTEM_PASSWORD="${3:-0}"

dotnet build GoogleCalendar.slnx -nologo -v q >/dev/null
RUN=run/C1
mkdir -p "$RUN/db" "$RUN/plugin/data"
cp src/bin/Debug/net48/*.exe src/bin/Debug/net48/*.dll src/bin/Debug/net48/*.config "$RUN/"
cp stubs/Autoup/bin/Debug/net48/Autoup.exe "$RUN/"
cp stubs/gCalsynchro/bin/Debug/net48/*.exe stubs/gCalsynchro/bin/Debug/net48/*.dll "$RUN/plugin/"
make_db() { [ -f "$2" ] || sqlite3 "$2" ".read stubs/db/$1.sql"; }
make_db GoogleCalenderDB "$RUN/db/GoogleCalenderDB.mdb"
make_db Dream "$RUN/db/Dream.mdb"
make_db GdataHistory "$RUN/plugin/data/GdataHistory.mdb"

export FONTCONFIG_FILE="$PWD/stubs/host/fonts.conf"
# GoogleCalendar.exe starts "...\plugin\gCalsynchro.exe"; Mono then looks for its DLLs one folder
# short of plugin/, so the folder is named here.
export MONO_PATH="$PWD/$RUN/plugin"
cd "$RUN"
exec env MONO_IOMAP=all mono GoogleCalendar.exe Dream.mdb hostpass 'db\' "$DIVIDE" "$MONTH" "$SYSTEM_PASSWORD" GoogleCalendar.exe
