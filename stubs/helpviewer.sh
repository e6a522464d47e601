#!/bin/sh
# Stand-in for the Windows help viewer, a host program. Mono's Help.ShowHelp runs the program
# named by MONO_HELP_VIEWER with the help file's path as the program wrote it, "\" included; this
# turns it into a file path and opens it in Debian's CHM viewer xchm.
exec xchm "$(printf '%s' "$1" | tr '\\' '/')"
