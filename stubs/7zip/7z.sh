#!/bin/sh
# Stand-in for 7-Zip's 7z.exe under Linux: the build copies this script to Tools/7z.exe beside the
# program, where the backup, restore and plugin-update code looks for the archiver, and it hands its
# arguments on to the 7z command of Debian's p7zip-full package.
exec 7z "$@"
