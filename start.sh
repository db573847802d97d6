#!/bin/bash
# 启动程序：编译程序与 stubs/ 的替身服务器，把程序用到的主机名指向本机，启动替身，再启动程序。
# LATEST=3.1.0 bash start.sh 让更新检查的替身持有更新的版本。
set -e
cd "$(dirname "$0")"
dotnet build src/part.vbproj -nologo -v q
dotnet build stubs/stubs.vbproj -nologo -v q
while read -r line; do grep -qxF "$line" /etc/hosts || echo "$line" >> /etc/hosts; done < stubs/hosts
mono stubs/bin/Debug/net48/stubs.exe "${LATEST:-3.0.0}" &
trap 'kill $!' EXIT
cd src/bin/Debug/net48
MONO_IOMAP=all http_proxy=http://localhost:80/ mono 域名查询.exe
