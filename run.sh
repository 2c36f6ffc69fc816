#!/usr/bin/env bash
# The start command: ./run.sh Register.exe | LiqPos.exe | MailSend.exe | Utility.exe [arguments]
# Builds the programs if they are missing, lays out a new install in run/ the first time
# (databases from the shipped schema scripts and the settings, once), placeholder images and
# sounds and empty folders where missing, then starts the program from run/bin under Mono.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
run="$root/run"
prog="${1:?usage: ./run.sh Program.exe [arguments]}"; shift

[ -f "$run/bin/$prog" ] && [ -f "$run/bin/NewInstall.exe" ] || dotnet build "$root/POS.sln" -v q -nologo

mkdir -p "$run"/{data/db,img,log,backup/db,master,download,order,mdb,SubDisplayData/{picture,video,default}} "$run/bin/C:/pos/export"
# the images the code loads from ..\img and the sounds it plays from ..\data: blank and silent placeholders
[ -e "$root/resources/blank.png" ] || base64 -d "$root/resources/blank.png.b64" > "$root/resources/blank.png"
[ -e "$root/resources/silence.wav" ] || base64 -d "$root/resources/silence.wav.b64" > "$root/resources/silence.wav"
for img in splash.bmp Screen.bmp logo.bmp subdisplay.bmp outslip0.bmp outslip1.bmp outslip2.bmp outslip3.bmp outslip4.bmp; do
  [ -e "$run/img/$img" ] || cp "$root/resources/blank.png" "$run/img/$img"
done
for wav in pee.wav pee1.wav pee2.wav pi.wav pi1.wav pi2.wav order.wav; do
  [ -e "$run/data/$wav" ] || cp "$root/resources/silence.wav" "$run/data/$wav"
done
# a new install, once (config.dat, written last by NewInstall.exe, marks it done): one database a
# script <part>/schema/<path in the run folder>.sql, then the settings, the code's defaults with the
# store, point and own servers on this machine and store and terminal number 1. Later starts leave
# the databases to the program, which makes some itself (Utility's upgrade step makes receiptStop
# and receiptReserve where they are missing).
if [ ! -e "$run/data/config.dat" ]; then
  while IFS= read -r sql; do
    db="$run/${sql#*/schema/}"; db="${db%.sql}"
    if [ ! -e "$db" ]; then mkdir -p "$(dirname "$db")"; sqlite3 "$db" < "$root/$sql"; fi
  done < <(cd "$root" && find . -path './*/schema/*.sql' -printf '%P\n' | sort)
  (cd "$run/bin" && MONO_IOMAP=all mono NewInstall.exe)
fi
[ -x "$root/stubs/setup-printer.sh" ] && "$root/stubs/setup-printer.sh" >/dev/null 2>&1 || true

cd "$run/bin"
export MONO_IOMAP=all
# the Windows font names of the forms, mapped to the IPA fonts
export FONTCONFIG_FILE="$root/stubs/Windows/fonts.conf"
# no sound device here: sounds play to ALSA's null device
export ALSA_CONFIG_PATH="$root/stubs/Windows/asound.conf"
exec mono "$prog" "$@"
