#!/usr/bin/env python3
# Stands in for the NTP server of the setting NTP_SERVER (localhost): answers SNTP requests on
# loopback UDP port 123 with this machine's time, so that the main menu's 時刻合わせ has a server.
import socket, struct, time
s = socket.socket(socket.AF_INET, socket.SOCK_DGRAM)
s.bind(('127.0.0.1', 123))
while True:
    data, addr = s.recvfrom(48)
    now = time.time() + 2208988800
    stamp = struct.pack('>II', int(now), int((now % 1) * 2**32))
    s.sendto(bytes([0x24, 1]) + bytes(22) + data[40:48] + stamp + stamp, addr)
