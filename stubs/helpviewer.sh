#!/bin/sh
# Stand-in for the Windows help viewer, a host program. Mono's Help.ShowHelp runs the program
# named by MONO_HELP_VIEWER with the help file's path as its argument (Mono 6.8 already turns "\"
# into "/"; any "\" left is turned here) and opens it in Debian's CHM viewer xchm. xchm's
# wxWidgets takes the pages' type from the desktop's MIME data, where it does not find text/html
# for ".htm" and so shows the HTML source; wx_filesys_no_mimetypesmanager makes it use its own list.
wx_filesys_no_mimetypesmanager=1 exec xchm "$(printf '%s' "$1" | tr '\\' '/')"
