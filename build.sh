#!/usr/bin/env bash
# Builds every part, bundles the three programs into out/ (mkbundle, so that each runs under
# its own process name, as the programs' process checks expect), then runs all tests.
# Usage: ./build.sh            build, bundle and test
#        ./build.sh --no-test  build and bundle only
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all

dotnet build LannoLia.slnx -c Release -nologo -v q

bundle() { # name, folder of its Release output
  mkdir -p out
  (cd "$2/bin/Release/net48" && mkbundle --simple -o "$OLDPWD/out/$1.exe" "$1.exe" $(ls *.dll 2>/dev/null) --deps -L . -L /usr/lib/mono/4.5 \
     --machine-config /etc/mono/4.5/machine.config --config /etc/mono/config >/dev/null)
}
bundle LannoLia LannoLia/src
bundle LannoLiaConfig LannoLiaConfig/src
bundle LannoLiaSpv LannoLiaSpv/src
# LannoLia runs in out/ on the shipped settings.xml (kept once there), with its In, Out and Log folders.
[ -f out/settings.xml ] || cp LannoLia/src/settings.xml out/
mkdir -p out/In out/Out out/Log
echo "programs: $(ls out/*.exe | tr '\n' ' ')"

[ "${1:-}" = "--no-test" ] && exit 0
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
passed=0; failed=0
for dll in tests/*/bin/Release/net48/*.Tests.dll; do
  set +e
  # The programs run in the it-IT culture they were written for (dates dd/MM/yyyy).
  LANG=it_IT.UTF-8 timeout 1800 xvfb-run -a mono "$runner" "$dll" -parallel none -noshadow | tee out/test.log
  set -e
  read -r t e f s < <(sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' out/test.log)
  passed=$((passed + ${t:-0} - ${e:-1} - ${f:-0} - ${s:-0})); failed=$((failed + ${e:-1} + ${f:-0}))
done
echo "tests: $passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]
