#!/bin/bash
# Stand-in for the vendor's servers that FotoVerwalter reaches when it is online (run as root; may be run
# again): the web server (vendor_server.py, HTTPS on 127.0.0.1:443) and the SFTP server (Debian's openssh-server,
# an SFTP-only chrooted account whose tree holds the offered update and a stand-in TeamViewer installer).
# While they are up, the host names the program uses point at this machine in /etc/hosts. The web server's
# self-signed certificate for these names is made once and stays trusted by the system and by Mono (cert-sync).
#   bash stubs/vendor.sh [start] [FOLDER]  FOLDER holds the offered update (FotoVerwalter.exe and
#                                          "FotoVerwalter Startform.exe"; default: the build output bin/)
#   bash stubs/vendor.sh stop              host names and servers gone: the program runs offline
# Files in /srv/fotoverwalter-vendor: version (offered version, may be rewritten), account (user|password),
# registrierungen.txt (one row per registration received), web.crt and web.key (the web server's certificate).
set -e
here=$(cd "$(dirname "$0")" && pwd)
dir=/srv/fotoverwalter-vendor
user=fvvendor
conf=/etc/ssh/sshd_config.d/fotoverwalter-vendor.conf
mark="# FotoVerwalter vendor stand-in"
names="www.fotosoftware.example www.vendor.example sftp.vendor.example files.example downloads.fotoserver.example"

stop_web() {
    [ -f $dir/web.pid ] && kill "$(cat $dir/web.pid)" 2>/dev/null || true
    rm -f $dir/web.pid
}
hosts_out() { # /etc/hosts may be a mount point: rewrite it in place
    local h
    h=$(grep -v "$mark" /etc/hosts || true)
    printf '%s\n' "$h" > /etc/hosts
}

if [ "$1" = stop ]; then
    hosts_out
    stop_web
    rm -f $conf
    if [ -f $dir/ssh.started ]; then
        service ssh stop
        rm -f $dir/ssh.started
    elif service ssh status >/dev/null 2>&1; then
        service ssh reload
    fi
    exit 0
fi
[ "$1" = start ] && shift
upd=$(cd "${1:-$here/../bin}" && pwd)

pkgs="openssh-server python3 iputils-ping mono-utils openssl ca-certificates-mono"
missing=$(for p in $pkgs; do dpkg-query -W -f='${Status}\n' "$p" 2>/dev/null | grep -q "ok installed" || echo "$p"; done)
if [ -n "$missing" ]; then
    export DEBIAN_FRONTEND=noninteractive
    apt-get install -y $missing || { apt-get update && apt-get install -y $missing; }
fi

# SFTP tree (root-owned, as ChrootDirectory requires)
mkdir -p -m 755 $dir $dir/sftp/resources/FotoVerwalterUpdate $dir/sftp/resources/TeamviewerInstaller
cp "$upd/FotoVerwalter.exe" "$upd/FotoVerwalter Startform.exe" $dir/sftp/resources/FotoVerwalterUpdate/
echo "Stand-in for the TeamViewer installer; it installs nothing." \
    > $dir/sftp/resources/TeamviewerInstaller/TeamViewer_Setup_de.exe
monodis --assembly $dir/sftp/resources/FotoVerwalterUpdate/FotoVerwalter.exe | sed -n 's/^Version: *//p' > $dir/version

# SFTP account; switch.php hands it out
id $user >/dev/null 2>&1 || useradd -M -d / -s /usr/sbin/nologin $user
[ -s $dir/account ] || (umask 077; echo "$user|$(tr -dc a-zA-Z0-9 </dev/urandom | head -c 16)" > $dir/account)
echo "$(cut -d'|' -f1 $dir/account):$(cut -d'|' -f2 $dir/account)" | chpasswd
cat > $conf <<EOF
Match User $user
    ChrootDirectory $dir/sftp
    ForceCommand internal-sftp
    PasswordAuthentication yes
    AllowTcpForwarding no
    X11Forwarding no
EOF
if service ssh status >/dev/null 2>&1; then
    service ssh reload
else
    service ssh start
    touch $dir/ssh.started
fi

# HTTPS certificate of the web server, trusted by the system and by Mono's store
crt=/usr/local/share/ca-certificates/fotoverwalter-vendor.crt
if [ ! -s $dir/web.key ]; then
    (umask 077; openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=www.vendor.example" \
        -addext "subjectAltName=$(echo $names | sed 's/^/DNS:/; s/ /,DNS:/g')" -keyout $dir/web.key -out $dir/web.crt)
    chmod 644 $dir/web.crt
fi
if ! cmp -s $dir/web.crt $crt; then
    cp $dir/web.crt $crt
    update-ca-certificates
    cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
fi

stop_web
nohup python3 "$here/vendor_server.py" $dir > $dir/web.log 2>&1 &
echo $! > $dir/web.pid
for i in $(seq 20); do (exec 3<>/dev/tcp/127.0.0.1/443) 2>/dev/null && break; sleep 0.5; done

hosts_out
echo "127.0.0.1 $names $mark" >> /etc/hosts
echo "Angebotene Version: $(cat $dir/version)"
