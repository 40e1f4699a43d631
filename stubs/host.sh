#!/bin/bash
# Stand-in for the Windows setup of FotoVerwalter (run as root, before the first start; may be run again):
# installs what a run needs on Debian, starts Debian's Firebird 3.0 server with the SYSDBA password the
# program connects with, lays out the Firebird 2.5 marker clsFirebird looks for (an empty file; the
# server that answers is Firebird 3.0), starts CUPS with a PDF printer as the default printer (stand-in
# for a real printer: cups-pdf writes each print job as a PDF into PDF/ of the printing user's home in
# /etc/passwd), and writes the registry value StartPath (HKCU, Mono's registry in $HOME/.mono) pointing
# at the build output bin/ of this repository.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
bin="$root/bin/"

pkgs="mono-complete xvfb xauth firebird3.0-server xdotool imagemagick libimage-exiftool-perl acl openbox xdg-utils cups printer-driver-cups-pdf poppler-utils"
missing=$(for p in $pkgs; do dpkg-query -W -f='${Status}\n' "$p" 2>/dev/null | grep -q "ok installed" || echo "$p"; done)
if [ -n "$missing" ]; then
    export DEBIAN_FRONTEND=noninteractive
    apt-get install -y $missing || { apt-get update && apt-get install -y $missing; }
fi

# Firebird 3.0 with SYSDBA/masterkey; the package writes a random password into SYSDBA.password
service firebird3.0 start
for i in $(seq 30); do (exec 3<>/dev/tcp/127.0.0.1/3050) 2>/dev/null && break; sleep 1; done
pwfile=/etc/firebird/3.0/SYSDBA.password
if ! gsec -user sysdba -password masterkey -display sysdba >/dev/null 2>&1; then
    old=$(. "$pwfile"; echo "$ISC_PASSWORD")
    gsec -user sysdba -password "$old" -modify sysdba -pw masterkey
fi
sed -i 's/^ISC_PASSWORD=.*/ISC_PASSWORD="masterkey"/' "$pwfile"

# printer: the queue PDF of cups-pdf, the default printer
service cups start
for i in $(seq 30); do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
if ! lpstat -p PDF >/dev/null 2>&1; then
    lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
fi
lpadmin -d PDF

# clsFirebird: <root of StartPath>\Program files\Firebird*\Firebird_2*\bin\fbserver.exe
mkdir -p "/Program files/Firebird/Firebird_2_5/bin"
touch "/Program files/Firebird/Firebird_2_5/bin/fbserver.exe"

# StartPath (other values of the key, such as NETCn, stay); Firebird (user firebird) creates FOTO.FDB there
mkdir -p "$bin"
chmod 777 "$bin"
# folders the program creates there later (Resources\Datensicherung\...) stay writable for the server too
setfacl -R -m u:firebird:rwx -m d:u:firebird:rwx "$bin"
csharp -e "Microsoft.Win32.Registry.SetValue(@\"HKEY_CURRENT_USER\Software\NORSANIA\FotoVerwalter\", \"StartPath\", @\"$bin\");"
runuser -u firebird -- test -w "$bin" || echo "Warnung: $bin ist für den Benutzer firebird nicht erreichbar" >&2
echo "StartPath=$bin"
