#!/bin/sh
# Stand-in for the installation's autoupdate.bat, which Download runs after a new build has
# been fetched: each <name>New.<ext>.txt beside it takes the place of <name>.<ext>, and the
# file it replaces is kept as <name>Old.<ext>.
cd "$(dirname "$0")" || exit 1
for new in *New.*.txt; do
  [ -e "$new" ] || continue
  name=${new%%New.*}
  rest=${new#"$name"New.}
  ext=${rest%.txt}
  [ -e "$name.$ext" ] && mv -f "$name.$ext" "${name}Old.$ext"
  mv -f "$new" "$name.$ext"
done
