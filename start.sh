#!/usr/bin/env bash
# Starts dalrabex under Mono. It does the Windows installer's part first: builds the program
# (with the pictures and the stand-in beside it), and sets HKCU\Software\dalrabex\Path in Mono's
# registry to the program's folder. The program runs under a copy of the Mono runtime named
# dalrabex, so that its single-instance check finds a running twin by name.
set -e
cd "$(dirname "$0")"
dotnet build src/dalrabex.vbproj -nologo -v q
app="$PWD/src/bin/Debug/net48"
csharp -e "Microsoft.Win32.Registry.CurrentUser.CreateSubKey(@\"Software\dalrabex\").SetValue(\"Path\", @\"$app/\");"
cp -u "$(readlink -f "$(command -v mono)")" "$app/dalrabex"
MONO_IOMAP=all exec "$app/dalrabex" "$app/dalrabex.exe"
