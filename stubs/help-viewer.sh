#!/bin/sh
# Stand-in for the help viewer that Mono starts for Help.ShowHelp (MONO_HELP_VIEWER): it opens
# nothing and tells what it was asked to open.
echo "Help viewer stand-in: asked to open $*"
