#!/bin/bash
# Starts one program of the suite under Mono in \drs\win3 (/drs/win3):
#   bash start.sh RECDN2KH|GetuGamen|Installer [arguments]
# It builds the program, copies it into /drs/win3, lays the settings that its part ships (<part>/win3/)
# there when they are absent, makes the drive folders (A: for the removable disk, C: as a link to /)
# and starts the program in that folder.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all LANG=ja_JP.UTF-8
win3=/drs/win3
case "$1" in
  RECDN2KH) projects=(003_RECDN2KH/src/RECDN2KH.vbproj); exe=Recdn2kh.exe ;;
  GetuGamen) projects=(003_RECDN2KH/src/RECDN2KH.vbproj 002_GetuGamen/src/GetuGamen.csproj); exe=GetuGamen.exe ;;
  Installer) projects=(001_Installer/src/Installer.vbproj); exe=Installer.exe ;;
  *) echo "usage: bash start.sh RECDN2KH|GetuGamen|Installer [arguments]" >&2; exit 2 ;;
esac
shift
mkdir -p "$win3/A:"
[ -e "$win3/C:" ] || ln -s / "$win3/C:"
for project in "${projects[@]}"; do
  dotnet build "$project" -nologo -v q -clp:ErrorsOnly
  cp -r "$(dirname "$project")/bin/Debug/net48/." "$win3/"
  part=${project%%/*}
  if [ -d "$part/win3" ]; then cp -rn "$part/win3/." "$win3/"; fi
done
cd "$win3"
exec mono "$exe" "$@"
