#!/usr/bin/env bash
# Starts E840set on the sample in stubs/: builds it and the KERNEL32 stand-in when needed, copies
# the sample to a scratch folder and, on a first start, points the config at that copy.
set -e
cd "$(dirname "$0")"
[ stubs/bin/libkernel32.so -nt stubs/kernel32.c ] || { mkdir -p stubs/bin; cc -shared -fPIC -o stubs/bin/libkernel32.so stubs/kernel32.c; }
dotnet build src/E840set.vbproj -nologo -v q
bin=src/bin/Debug/net48
scratch=${E840SET_SCRATCH:-/tmp/e840set-sample}
[ -d "$scratch" ] || cp -r stubs/sample "$scratch"
sed -i "s|key=\"PDT Folder\" value=\"\"|key=\"PDT Folder\" value=\"$scratch/pdt/\"|; s|key=\"File Address\" value=\"\"|key=\"File Address\" value=\"$scratch/session.ws\"|" $bin/E840set.exe.config
cp stubs/help-viewer "$bin/ヘルプ.chm"
PATH="$PWD/stubs:$PATH" LD_PRELOAD="$PWD/stubs/bin/libkernel32.so" MONO_IOMAP=all exec mono $bin/E840set.exe
