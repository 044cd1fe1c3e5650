#!/bin/bash
# Builds everything: the stand-ins, then the two parts in passes (they name each other's types),
# then the start and the tests.  Output: out/bin.
set -e
cd "$(dirname "$0")"
export DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1
B="dotnet build -nologo -v:q -clp:ErrorsOnly"
$B stubs/Stubs.vbproj
C=Common/src/Common.vbproj
G=GALVANIX/src/GALVANIX.vbproj
$B $G -p:Pass=ref
$B $C -p:Pass=ref -p:OtherPart=$PWD/out/ref/GALVANIX.dll
$B $G -p:OtherPart=$PWD/out/ref/Common.dll
$B $C -p:OtherPart=$PWD/out/bin/GALVANIX.dll
$B start/Start.vbproj
