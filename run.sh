#!/usr/bin/env bash
# The start command: ./run.sh Register.exe | LiqPos.exe | MailSend.exe | Utility.exe [arguments]
# Builds the programs if they are missing, lays out a new install in run/ the first time
# (databases from the shipped schema scripts, placeholder images, empty folders; an existing
# database is never touched), then starts the program from run/bin under Mono.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
run="$root/run"
prog="${1:?usage: ./run.sh Program.exe [arguments]}"; shift

[ -f "$run/bin/$prog" ] && [ -f "$run/bin/NewInstall.exe" ] || dotnet build "$root/POS.sln" -v q -nologo

mkdir -p "$run"/{data/db,img,log,backup/db,master,download,order,mdb,SubDisplayData/{picture,video,default}} "$run/bin/C:/pos/export"
# one database a script: <part>/schema/<path in the run folder>.sql
while IFS= read -r sql; do
  db="$run/${sql#*/schema/}"; db="${db%.sql}"
  if [ ! -e "$db" ]; then mkdir -p "$(dirname "$db")"; sqlite3 "$db" < "$root/$sql"; fi
done < <(cd "$root" && find . -path './*/schema/*.sql' -printf '%P\n' | sort)
# the images the code loads from ..\img: blank placeholders
[ -e "$root/resources/blank.png" ] || base64 -d "$root/resources/blank.png.b64" > "$root/resources/blank.png"
for img in splash.bmp Screen.bmp logo.bmp subdisplay.bmp outslip0.bmp outslip1.bmp outslip2.bmp outslip3.bmp outslip4.bmp; do
  [ -e "$run/img/$img" ] || cp "$root/resources/blank.png" "$run/img/$img"
done
# a new install's settings: the code's defaults, with the store, point and own servers on this machine
[ -e "$run/data/config.dat" ] || (cd "$run/bin" && MONO_IOMAP=all mono NewInstall.exe)
[ -x "$root/stubs/setup-printer.sh" ] && "$root/stubs/setup-printer.sh" >/dev/null 2>&1 || true

cd "$run/bin"
export MONO_IOMAP=all
# the Windows font names of the forms, mapped to the IPA fonts
export FONTCONFIG_FILE="$root/stubs/Windows/fonts.conf"
exec mono "$prog" "$@"
