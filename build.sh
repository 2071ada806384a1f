#!/bin/bash
# Builds every part into out/, the one program folder; "./build.sh test" then runs all tests.
set -e
cd "$(dirname "$0")"
mkdir -p out
make -s -C stubs
# 003 (WPF and Esri's map SDK) builds on Windows only.
for p in 00[1245]_*/src/*.*proj; do
  dotnet build -nologo -v q "$p"
done
# 001 starts the converter as cg5.exe; Linux file names are case-sensitive.
ln -sf CG5.exe out/cg5.exe
[ "$1" = test ] || exit 0

export LANG=de_DE.UTF-8 MONO_IOMAP=all
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
status=0
for t in */test/*.Tests.*proj; do
  dotnet build -nologo -v q "$t"
  name=$(basename "${t%.*}")
  (cd "$(dirname "$t")/bin/Debug" && xvfb-run -a mono "$runner" "$name.dll" -appdomains denied -parallel none) || status=1
done
exit $status
