#!/usr/bin/env bash
# Runs brabeRel with its stand-ins on this machine.
#   stubs/run.sh test   builds everything and runs every test (the tests start the stand-ins they use)
#   stubs/run.sh start  builds and starts brabeRel (under Xvfb when no display is set), with the
#                       head-office stand-in on port 80 and the mail receiver on port 25 for as long as it runs
#   stubs/run.sh example  builds and starts the ValtaFenControls example (under Xvfb when no display is set)
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
# The program was written for French handhelds: its date texts are read in the French culture.
export LANG=fr_FR.UTF-8 DOTNET_CLI_UI_LANGUAGE=en
# the host names that the code fixes reach this machine
grep -q "updates.example" /etc/hosts || echo "127.0.0.1 updates.example downloads.example mail.sender.example" >> /etc/hosts
dotnet build brabeRel.sln -nologo -v q
case "${1:-start}" in
  test)
    # one test assembly at a time: the mail tests of two of them listen on port 25
    if [ -n "${DISPLAY:-}" ]; then dotnet test brabeRel.sln --no-build -m:1; else xvfb-run -a dotnet test brabeRel.sln --no-build -m:1; fi ;;
  start)
    data=${BRABEREL_STUBS_DATA:-/tmp/brabeRel-stubs}
    mkdir -p "$data/mail"
    mono stubs/HeadOffice/bin/Debug/net48/HeadOffice.exe 80 "$data/headoffice" > "$data/headoffice.log" 2>&1 &
    servers=$!
    mono stubs/MailReceiver/bin/Debug/net48/MailReceiver.exe 25 "$data/mail" > "$data/mail.log" 2>&1 &
    servers="$servers $!"
    trap 'kill $servers 2>/dev/null || true' EXIT
    sleep 2
    cd 003_brabeRel/src/bin/Debug/net48
    # with no display, a screen the size of the handheld's, whose width the screens read, and a
    # window manager that gives each screen the whole display, as the handheld's shell did
    if [ -n "${DISPLAY:-}" ]; then mono brabeRel.exe; else
      xvfb-run -a -s "-screen 0 240x320x24" sh -c 'matchbox-window-manager -use_titlebar no & wm=$!; mono brabeRel.exe; kill $wm'
    fi ;;
  example)
    exe=001_ValtaFenControls/example/bin/Debug/net48/ValtaFenExample.exe
    if [ -n "${DISPLAY:-}" ]; then mono $exe; else xvfb-run -a mono $exe; fi ;;
esac
