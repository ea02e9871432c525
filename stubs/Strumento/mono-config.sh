#!/usr/bin/env bash
# Part of the instrument STAND-IN: writes a copy of Mono's config in which System.IO.Ports.SerialPort
# can open a pseudo-terminal (its modem-line call, which a pty refuses, then answers success) and
# prints the copy's path, for MONO_CONFIG.
copia=${TMPDIR:-/tmp}/quasano-mono.config
sed 's|^\(\s*\)<dllmap dll="MonoPosixHelper"|\1<dllmap dll="MonoPosixHelper"><dllentry dll="libc.so.6" name="set_signal" target="abs"/></dllmap>\n&|' /etc/mono/config > "$copia"
echo "$copia"
