#!/bin/sh
# Builds the three programs into dist/ (the installed layout that README.md describes), then
# runs every test. Needs the packages that .ci/run installs.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
# Brazilian Windows: pt-BR culture and code page 1252 as the ANSI encoding (Mono takes it from an
# ISO-8859-1 locale, which .ci/run generates).
export LANG=pt_BR.ISO-8859-1
for projeto in 001_TrixZK/src/TrixZK.vbproj 002_RegistraDLL/src/RegistraDLL.csproj 003_ZKInbio/src/ZKInbio.vbproj; do
    dotnet build -nologo -v q -clp:NoSummary "$projeto"
done
# The device SDK that reiniciaSDK copies and registers lies beside it.
cp dist/TrixZK/zkemkeeper.dll dist/ZKTrix/
# TrixZK starts it in the working folder "<TrixZK folder>\..\ZKTrix\", which Mono reaches as
# "<dist>/ZKTrix\" (the last backslash kept): that name leads to ZKTrix too.
ln -sfn ZKTrix 'dist/ZKTrix\'
gcc -Wall -shared -fPIC -o dist/ZKInbio/libplcommpro.so stubs/plcommpro/plcommpro.c
mkdir -p dist/digitais
[ -f dist/psec.dat ] || sqlite3 dist/psec.dat < psec.sql

# Tests, under a virtual display when there is none: the forms need one.
for projeto in */tests/*.Tests.*proj; do
    dotnet build -nologo -v q -clp:NoSummary "$projeto"
done
executor=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
[ -n "$DISPLAY" ] || tela="xvfb-run -a"
falhas=0
for testes in */tests/bin/Debug/*.Tests.dll; do
    LD_LIBRARY_PATH=$PWD/dist/ZKInbio timeout 1200 $tela mono "$executor" "$testes" -parallel none -noshadow -xml "$testes.xml" || falhas=1
done
# One closing line for every test run.
python3 - <<'FIM'
import glob, xml.etree.ElementTree as ET
montagens = [a for f in glob.glob("*/tests/bin/Debug/*.Tests.dll.xml") for a in ET.parse(f).iter("assembly")]
soma = lambda k: sum(int(a.get(k, 0)) for a in montagens)
print("tests: %d passed, %d failed" % (soma("passed"), soma("failed") + soma("errors")))
FIM
exit $falhas
