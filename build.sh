#!/usr/bin/env bash
# Builds the program, the native stand-ins, the logger stand-in and the test runner into build/.
set -e
cd "$(dirname "$0")"
mkdir -p build
gcc -shared -fPIC -O2 -o build/libkernel32.so stubs/kernel32.c
gcc -shared -fPIC -O2 -o build/libptyshim.so stubs/ptyshim.c -ldl
dotnet build -nologo -v q -clp:ErrorsOnly src/EVNOTRO.vbproj -o build
dotnet build -nologo -v q -clp:ErrorsOnly stubs/logger/Logger.vbproj -o build
dotnet build -nologo -v q -clp:ErrorsOnly tests/Tests.vbproj -o build
