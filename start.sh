#!/usr/bin/env bash
# Builds the program if needed and starts it under Mono with the sample phones of stubs/Devices.
set -euo pipefail
cd "$(dirname "$0")"
[ -f bin/iPhonePCSuite.exe ] || dotnet build Backend.sln -nologo -v:q
[ -d bin/Devices ] || cp -r stubs/Devices bin/Devices
exec mono bin/iPhonePCSuite.exe "$@"
