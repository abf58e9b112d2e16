#!/usr/bin/env bash
# Starts one part under Mono on the display in DISPLAY, with the stand-ins it needs:
#   bash start.sh 001   (AnalyticsMetriks)      bash start.sh 003   (VideoMetriks)
set -euo pipefail
cd "$(dirname "$0")"
case "${1:-}" in
  001) project=001_AnalyticsMetriks/src/AnalyticsMetriks.vbproj exe=AnalyticsMetriks.exe ;;
  003) project=003_VideoMetriks/src/VideoMetriks.vbproj exe=VideoMetriks.exe ;;
  *) echo "usage: bash start.sh 001|003" >&2; exit 2 ;;
esac
bash stubs/start-services.sh
dotnet build "$project"
cd "$(dirname "$project")/bin/Debug/net48"
MONO_IOMAP=all exec mono "$exe"
