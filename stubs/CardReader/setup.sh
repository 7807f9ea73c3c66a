#!/bin/sh
# Lets Mono's SerialPort open a pseudo-terminal from socat (the card reader stand-in's line); installs socat if missing.
# Mono 6.8 throws on a pty under Linux >= 5.13 (the modem-signal ioctl gives ENOTTY); System.dll's set_signal is mapped
# to isatty, which succeeds on any terminal (DTR/RTS are then left as they are, also on a real serial port).
set -e
command -v socat >/dev/null || DEBIAN_FRONTEND=noninteractive apt-get install -y -qq --no-install-recommends socat >/dev/null
mkdir -p /etc/mono/assemblies/System
cat > /etc/mono/assemblies/System/System.config <<'XML'
<configuration>
  <dllmap dll="MonoPosixHelper" target="libMonoPosixHelper.so">
    <dllentry dll="libMonoPosixHelper.so" name="set_signal" target="isatty"/>
  </dllmap>
</configuration>
XML
