#!/usr/bin/env bash
# Starts or stops the SmartEye Archive Service under Mono's mono-service: service.sh start|stop
exe="$(cd "$(dirname "$0")" && pwd)/src/bin/Debug/SmartEyeArchiveService.exe"
lock=/tmp/SmartEyeArchiveService.lock
case "$1" in
  start) MONO_IOMAP=all mono-service -l:$lock -n:SmartEyeArchiveService "$exe" ;;
  stop) [ -f $lock ] && kill -TERM "$(cat $lock)" ;;
  *) echo "usage: $0 start|stop"; exit 2 ;;
esac
