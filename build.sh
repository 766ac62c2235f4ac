#!/bin/bash
# Restores and builds the solution, the native stand-ins and the template databases.
set -e
cd "$(dirname "$0")"
[ -f stubs/native/Makefile ] && make -s -C stubs/native
make -s -C stubs/dorroro
make -s -C stubs/FISIMAIL
make -s -C stubs/dllapi
make -s -C stubs/printing
dotnet build Teltarex.sln -nologo -v q -clp:ErrorsOnly
bash 001_Teltarex/data/make-data.sh
bash 017_DradaVio/data/make-data.sh
