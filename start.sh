#!/bin/bash
# Starts the example as a user runs it: builds if needed, points Form1's FTP host
# htmleditor.example at this machine, starts the FTP server with Form1's user, password and folder
# on 127.0.0.1:21 and the PDF printer, then opens Form1 (under xvfb-run when there is no DISPLAY).
set -e
cd "$(dirname "$0")"
exe=HTMLEditor25DesigntimeExample/bin/Debug/net48/HTMLEditor25DesigntimeExample.exe
[ -f "$exe" ] || dotnet build HTMLEditor.sln
grep -q ' htmleditor\.example$' /etc/hosts || echo '127.0.0.1 htmleditor.example' >> /etc/hosts
bash .ci/printer
root=${FTP_ROOT:-/tmp/htmleditor-ftp}
mkdir -p "$root/htmleditor.example/www/sample"
/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 21 -w -d "$root" -u sampleuser -P '<ftp-password>' >"$root.log" 2>&1 &
trap "kill $!" EXIT
cd "$(dirname "$exe")"
if [ -n "$DISPLAY" ]; then mono HTMLEditor25DesigntimeExample.exe; else xvfb-run -a mono HTMLEditor25DesigntimeExample.exe; fi
