#!/usr/bin/env pcsws
[Profile]
ID=WS
Description=Printer session

[5250]
WorkStationID=PRT01

[printers]
PDTFILE=A4_TATE.pdt
