#!/bin/bash
# Stand-in for JW_CAD, the Windows CAD system that runs jww雲すけ as an external transformation,
# and for the batch step of that transformation. It is not JW_CAD: it writes the picked points
# into JWC_TEMP.txt as JW_CAD does, copies it to JWC_TEMP_Copy.txt, starts App.exe under Mono,
# waits for it to end, then reads JWC_TEMP.txt back and prints what JW_CAD would draw.
# Usage: jw_cad.sh [-d DIR] [-g GROUP] [-s "S1 ... S16"] X,Y [X,Y ...]
#   DIR    the program's folder (default: the build output)
#   GROUP  the current layer group, 0 to F (default: 0)
#   S1..   the scales of the 16 layer groups (default: 100 each)
dir=$(dirname "$0")/../src/bin/Debug/net48
group=0
scales="100 100 100 100 100 100 100 100 100 100 100 100 100 100 100 100"
while getopts d:g:s: opt; do
  case $opt in d) dir=$OPTARG ;; g) group=$OPTARG ;; s) scales=$OPTARG ;; *) exit 2 ;; esac
done
shift $((OPTIND - 1))
cd "$dir" || exit 1
{
  echo hq
  echo "hs $scales"
  echo "lg$group"
  n=0
  for point in "$@"; do n=$((n + 1)); echo "hp $n ${point%%,*} ${point#*,}"; done
} > JWC_TEMP.txt
cp JWC_TEMP.txt JWC_TEMP_Copy.txt
MONO_IOMAP=all mono App.exe
status=$?
if [ "$(head -n 1 JWC_TEMP.txt | tr -d '\r')" = hq ]; then
  echo "JW_CAD: JWC_TEMP.txt still starts with hq, nothing is drawn"
else
  echo "JW_CAD draws:"
  cat JWC_TEMP.txt
fi
exit $status
