#!/usr/bin/env bash
# Starts eMailMyIP under Mono with what it needs here: the IP page stand-in (stubs/IpPage) as its proxy
# and aiosmtpd on 127.0.0.1:2525, which prints every mail it receives; stops both when the program exits.
# emip.dat is kept in run/, the registry in run/registry.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src -nologo -v q
dotnet build stubs/IpPage -nologo -v q
port=${IP_PAGE_PORT:-8080}
mono stubs/IpPage/bin/Debug/net48/IpPage.exe "$port" &
page=$!
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 &
smtp=$!
trap 'kill $page $smtp' EXIT
export PATH=$PWD/stubs/browser:$PATH
mkdir -p run
cd run
http_proxy=http://127.0.0.1:$port MONO_REGISTRY_PATH=$PWD/registry mono ../src/bin/Debug/net48/eMailMyIP.exe
