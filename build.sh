#!/bin/bash
# Builds everything into out/ (native stand-ins, data files, assemblies); "bash build.sh test" also runs the tests.
set -e
cd "$(dirname "$0")"
make -s -C stubs/native OUT="$PWD/out"
make -s -C stubs/data OUT="$PWD/out"
for p in DorroRo/src/DorroRo.csproj ShamanLapWrapper/src/ShamanLapWrapper.vbproj CyroVia/src/CyroVia.vbproj tests/*/*.??proj; do
  dotnet build "$p" -nologo -v:q -clp:ErrorsOnly
done
if [ "$1" = test ]; then
  packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
  runner=$(ls "$packages"/xunit.runner.console/*/tools/net472/xunit.console.exe | tail -1)
  cd out
  for t in *.Tests.dll; do MONO_IOMAP=all mono "$runner" "$t" -noshadow -parallel none; done
fi
