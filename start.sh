#!/bin/sh
# Starts the program against the stand-in controller (stubs/): builds the solution, starts the
# stand-in cable and controller with the port link COM1 (My.Settings PortNo) in run/, runs the
# program there with the cable's pty shim preloaded, and stops the stand-ins when it ends. Where
# cupsd is installed (Debian's cups and printer-driver-cups-pdf), a PDF printer stand-in is started
# for the trend window's Print (pages in ~/PDF).
set -e
cd "$(dirname "$0")"
root=$(pwd)
dotnet build TempController.sln -nologo -v q
mkdir -p run
stubs/cable.sh start run 1
trap '"$root/stubs/cable.sh" stop "$root/run"; "$root/stubs/pdfprinter.sh" stop "$root/run"' EXIT
if command -v cupsd >/dev/null; then stubs/pdfprinter.sh start run; fi
cd run
LD_PRELOAD="$PWD/ptyshim.so" MONO_IOMAP=all mono ../TempController/bin/Debug/net48/TempController.exe
