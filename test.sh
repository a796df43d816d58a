#!/usr/bin/env bash
# Builds every project into bin/ and runs the tests under Mono in a private Xvfb, under the Chinese
# GBK locale (ANSI code page 936), with a time limit: a native crash can leave Mono hanging.
# Extra arguments go to the xunit console runner (for example: -class SLTests.BasicFunctionTests).
set -u
cd "$(dirname "$0")"
export PATH="$PWD/stubs:$PATH" MONO_IOMAP=all
dotnet build SLBatchProcessing.slnx -v q -nologo || exit 1
f=$(mktemp)
Xvfb -displayfd 3 -screen 0 1280x1024x24 -nolisten tcp 3>"$f" >/dev/null 2>&1 &
xvfb=$!
for _ in $(seq 50); do [ -s "$f" ] && break; sleep 0.1; done
export DISPLAY=":$(head -n1 "$f")"
xml=tests/bin/results.xml
rm -f "$xml"
LC_ALL=zh_CN.GBK timeout -k 10 1200 mono tests/bin/xunit.console.exe tests/bin/SLTests.dll -parallel none -noshadow -xml "$xml" "$@"
rc=$?
kill $xvfb 2>/dev/null
passed=$(grep -o ' passed="[0-9]*"' "$xml" 2>/dev/null | head -n1 | tr -dc 0-9)
failed=$(grep -o ' failed="[0-9]*"' "$xml" 2>/dev/null | head -n1 | tr -dc 0-9)
echo "${passed:-0} passed, ${failed:-0} failed"
[ -n "$passed" ] || rc=1
exit $rc
