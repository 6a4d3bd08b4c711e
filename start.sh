#!/usr/bin/env bash
# Builds, starts the printer, Core and SQL Server stand-ins from stubs/, then the program under
# Mono (under Xvfb when there is no display) with the sample configuration.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Talvonia.slnx -nologo -v q
bin=src/bin/Debug/net48
cp -n stubs/Talvonia.LabelPrinter.xml "$bin/" || true
trap 'kill $(jobs -p) 2>/dev/null' EXIT
mono stubs/ZebraPrinter/bin/Debug/net48/ZebraPrinter.exe 9100 &
mono stubs/CoreServer/bin/Debug/net48/CoreServer.exe 18080 &
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe 11433 talvonia secret &
if [ -n "${DISPLAY:-}" ]; then mono "$bin/CabineTRACKTalvoniaLabelPrinter.exe"; else xvfb-run -a mono "$bin/CabineTRACKTalvoniaLabelPrinter.exe"; fi
