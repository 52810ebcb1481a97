#!/bin/sh
# Stand-in for the web browser, which is not here. The About box asks the shell to open the maker's site;
# Mono 6.8 runs the URL itself as a program found on PATH, so this file, in a folder that README's start
# puts on PATH, is what the URL http://www.cytanex.com finds. It records what was opened: appended to the
# file named by BROWSER_LOG when that is set, else printed.
line="opened http://www.cytanex.com"
if [ -n "${BROWSER_LOG:-}" ]; then echo "$line" >> "$BROWSER_LOG"; else echo "$line"; fi
