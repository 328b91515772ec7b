#!/bin/bash
# Stand-in for the scale devices' network: makes the network namespace "scalesim" joined to this
# host by a veth pair (host side 10.77.0.1/24, broadcast 10.77.0.255), starts the scale stand-in
# (stubs/ScaleSim) and an FTP server (Debian's python3-pyftpdlib) in it, and stops them again.
# stop leaves the namespace and its link in place, so 10.77.0.0/24 stays on this machine and a
# stopped scale refuses connections (remove it all with: ip netns del scalesim).
# Usage: stubs/scales.sh start [TYPE ...]   one scale per type string, at 10.77.0.11, .12, ...
#        stubs/scales.sh stop
# Settings (environment): SCALE_TYPES (default "SE-100 Z1-200"), SCALESIM_RUN (default /tmp/scalesim:
# logs, pid files and the FTP folder ftp/), FTP_USER / FTP_PASS (default scale / scale).
set -e
NS=scalesim
HOST_IF=scalesim0
NS_IF=scalesim1
DIR=$(cd "$(dirname "$0")" && pwd)
RUN=${SCALESIM_RUN:-/tmp/scalesim}
EXE=$DIR/ScaleSim/bin/Debug/net48/ScaleSim.exe

stop() {
    for f in "$RUN"/*.pid; do
        [ -f "$f" ] || continue
        pid=$(cat "$f")
        kill "$pid" 2>/dev/null || true
        for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
        rm -f "$f"
    done
}

start() {
    stop
    [ $# -gt 0 ] || set -- ${SCALE_TYPES:-SE-100 Z1-200}
    [ -f "$EXE" ] || dotnet build -v q "$DIR/ScaleSim/ScaleSim.vbproj" >/dev/null
    mkdir -p "$RUN/ftp"
    if ! ip link show $HOST_IF >/dev/null 2>&1; then
        ip netns del $NS 2>/dev/null || true
        ip netns add $NS
        ip link add $HOST_IF type veth peer name $NS_IF
        ip link set $NS_IF netns $NS
        ip addr add 10.77.0.1/24 brd 10.77.0.255 dev $HOST_IF
        ip link set $HOST_IF up
        ip netns exec $NS sh -c "echo 1 > /proc/sys/net/ipv4/conf/all/promote_secondaries"
        ip netns exec $NS ip link set lo up
    fi
    ip netns exec $NS ip addr flush dev $NS_IF
    args=() i=0
    for t in "$@"; do
        i=$((i + 1)) ip=10.77.0.$((10 + i))
        ip netns exec $NS ip addr add $ip/24 brd + dev $NS_IF
        args+=($((10000 + i)) $ip 255.255.255.0 10.77.0.1 "$t")
    done
    ip netns exec $NS ip link set $NS_IF up
    nohup ip netns exec $NS mono "$EXE" -dev $NS_IF "${args[@]}" >"$RUN/scalesim.log" 2>&1 &
    echo $! >"$RUN/scalesim.pid"
    nohup ip netns exec $NS /usr/bin/python3 -m pyftpdlib -i 0.0.0.0 -p 21 -w -d "$RUN/ftp" \
        -u "${FTP_USER:-scale}" -P "${FTP_PASS:-scale}" >"$RUN/ftp.log" 2>&1 &
    echo $! >"$RUN/ftp.pid"
    for _ in $(seq 100); do
        [ "$(grep -c listening "$RUN/scalesim.log")" = "$i" ] && ip netns exec $NS ss -ltn | grep -q ':21 ' && break
        sleep 0.1
    done
    for ((n = 1; n <= i; n++)); do
        echo "scale $((10000 + n)) at 10.77.0.$((10 + n)) type ${args[$((5 * n - 1))]} (Modbus 502, console 23, FTP 21)"
    done
    echo "broadcast 10.77.0.255; FTP user ${FTP_USER:-scale}, folder $RUN/ftp; log $RUN/scalesim.log"
}

case "$1" in
    start) shift; start "$@" ;;
    stop) stop ;;
    *) echo "usage: $0 start [TYPE ...] | stop" >&2; exit 2 ;;
esac
