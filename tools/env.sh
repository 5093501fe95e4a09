# Settings shared by the test and start commands: Mono path mapping, German culture, display.
export MONO_IOMAP=all LANG=de_DE.UTF-8
export DISPLAY=${DISPLAY:-:99}
pgrep -f "Xvfb $DISPLAY" >/dev/null || { Xvfb "$DISPLAY" -screen 0 1280x1024x24 >/dev/null 2>&1 & sleep 1; }
export BPNT_DATA=${BPNT_DATA:-$HOME/BpNTDaten}
