# Sourced by .ci/run and by the README's commands: gives the program a display with a window
# manager (formMain_Shown reads Form.ActiveForm, which stays Nothing without one), lets Mono take
# the paths with backslashes that the code builds, and sets up the stand-ins in stubs/.
export MONO_IOMAP=all
if [ -z "${DISPLAY:-}" ]; then
    export DISPLAY=:99
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    for i in $(seq 100); do [ -e /tmp/.X11-unix/X99 ] && break; sleep 0.1; done
    openbox >/dev/null 2>&1 &
    sleep 1
fi
stubs=$(cd "$(dirname "${BASH_SOURCE[0]}")/../stubs" && pwd)
gcc -shared -fPIC -o "$stubs/libuser32.so" "$stubs/user32.c" -lX11
export LD_LIBRARY_PATH="$stubs${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}" PATH="$stubs:$PATH"
# WinRAR's registration, as Mono's registry keeps HKEY_CLASSES_ROOT for root.
mkdir -p /etc/mono/registry/ClassesRoot/winrar/shell/open/command
echo "<values><value name=\"\" type=\"string\">&quot;$stubs/winrar&quot; &quot;%1&quot;</value></values>" \
    > /etc/mono/registry/ClassesRoot/winrar/shell/open/command/values.xml
