#!/usr/bin/env bash
# Stand-in for Polish Windows' ANSI code page: makes the locale pl_PL.WINDOWS-1250 (glibc's CP1250 charmap under the
# name Mono knows), so that under LC_ALL=pl_PL.WINDOWS-1250 Encoding.Default and Chr/Asc use windows-1250 and the
# culture is pl-PL, as the program expects on Windows.
locale -a 2>/dev/null | grep -qx 'pl_PL.windows1250' && exit 0
m=$(mktemp)
zcat /usr/share/i18n/charmaps/CP1250.gz | sed 's/^<code_set_name> CP1250/<code_set_name> WINDOWS-1250/' > "$m"
localedef -i pl_PL -f "$m" pl_PL.WINDOWS-1250 2>/dev/null
rm -f "$m"
locale -a | grep -qx 'pl_PL.windows1250'
