#!/usr/bin/env bash
# Builds, tests and starts the parts on this machine (see README.md):
#   bash run.sh test   installs the Debian packages, builds everything and runs the tests
#   bash run.sh web    starts the web parts with the device stand-in and prints their addresses
#   bash run.sh form   starts 003 with the device stand-in on the current display
# WEB_PORT (default 8089) is the loopback port of the web host; its FastCGI server takes the next.
set -e
cd "$(dirname "$0")"
ROOT=$PWD
PORT=${WEB_PORT:-8089}
RUN=${TMPDIR:-/tmp}/comport-run
# Each web part: its path on the host, its folder, and the page that its address names.
APPS="activecomportserver:001_activecomportserver/src/activecomportserver: serialportclient:002_serialportclient/src:
WebApplication:004_WebApplication/src:WebForm1.aspx activecomportclient:005_activecomportclient/src:
serialportserver:006_serialportserver/src:"

install() {
    local tool
    for tool in mono socat nginx fastcgi-mono-server4 Xvfb xdg-open; do
        command -v "$tool" >/dev/null || break
    done
    command -v "$tool" >/dev/null && return
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete mono-fastcgi-server4 nginx-light socat xvfb xdg-utils
}

build() {
    for project in */src/*.*proj; do dotnet build "$project"; done
}

stop() {
    set +e
    for pid in "$RUN"/*.pid; do kill "$(cat "$pid" 2>/dev/null)" 2>/dev/null; rm -f "$pid"; done
}

start_device() {
    mkdir -p "$RUN"
    bash stubs/loopback.sh & echo $! > "$RUN/device.pid"
    for i in $(seq 50); do [ -e /dev/ttyUSB0 ] && return; sleep 0.1; done
    echo "the device stand-in did not start" >&2; return 1
}

start_web() {
    local applications="" addresses="" name folder page
    for app in $APPS; do
        IFS=: read -r name folder page <<< "$app"
        applications="$applications,/$name:$ROOT/$folder"
        addresses="$addresses
http://127.0.0.1:$PORT/$name/$page"
    done
    MONO_IOMAP=all fastcgi-mono-server4 "/applications=${applications#,}" "/socket=tcp:127.0.0.1:$((PORT + 1))" \
        > "$RUN/fastcgi.log" 2>&1 & echo $! > "$RUN/fastcgi.pid"
    cat > "$RUN/nginx.conf" <<EOF
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
    access_log off;
    client_body_temp_path $RUN/body;
    server {
        listen 127.0.0.1:$PORT;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_index Default.aspx;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$((PORT + 1));
        }
    }
}
EOF
    nginx -p "$RUN" -c "$RUN/nginx.conf"
    for i in $(seq 100); do (exec 3<> "/dev/tcp/127.0.0.1/$((PORT + 1))") 2>/dev/null && break; sleep 0.2; done
    echo "${addresses#?}"
}

case "$1" in
    test)
        install; build
        trap stop EXIT
        start_device; start_web
        if [ -z "$DISPLAY" ]; then
            Xvfb :97 > "$RUN/xvfb.log" 2>&1 & echo $! > "$RUN/xvfb.pid"
            export DISPLAY=:97
        fi
        # One test project at a time: they share the loopback device.
        for project in */test/*.*proj; do dotnet test "$project"; done ;;
    web)
        install; build
        trap stop EXIT
        start_device; start_web
        echo "Running; Ctrl-C stops."
        wait ;;
    form)
        install; build
        trap stop EXIT
        start_device
        cd 003_ActivComport/src/bin/Debug/net48 && mono ActivComport.exe ;;
    *)
        echo "usage: bash run.sh test|web|form" >&2; exit 2 ;;
esac
