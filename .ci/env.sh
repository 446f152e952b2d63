# Sourced by .ci/run and by the README's commands: gives the program a display with a window
# manager (formMain_Shown reads Form.ActiveForm, which stays Nothing without one) and lets
# Mono take the paths with backslashes that the code builds.
export MONO_IOMAP=all
if [ -z "${DISPLAY:-}" ]; then
    export DISPLAY=:99
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    sleep 2
    openbox >/dev/null 2>&1 &
    sleep 1
fi
