#!/bin/sh
# Stand-in for the agencies' SFTP server: Debian's OpenSSH server on 127.0.0.1 port 22 with the
# user crashftp (password CrashFtp2026) and the RemoteDataFolder /home/crashftp/CrashData holding
# one folder per agency folder of the CAS2 seed. Run as root; safe to run again.
set -e

SFTP_USER=crashftp
SFTP_PASSWORD=CrashFtp2026
DATA_FOLDER=/home/$SFTP_USER/CrashData

if [ ! -x /usr/sbin/sshd ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y openssh-server
fi

if ! id "$SFTP_USER" >/dev/null 2>&1; then
  useradd -m -s /bin/sh "$SFTP_USER"
fi
echo "$SFTP_USER:$SFTP_PASSWORD" | chpasswd

for folder in SpringfieldPD RivertonPD ExternalCoder; do
  mkdir -p "$DATA_FOLDER/$folder"
done
chown -R "$SFTP_USER:" "/home/$SFTP_USER"

if bash -c 'exec 3<>/dev/tcp/127.0.0.1/22' 2>/dev/null; then
  echo "An SSH server already listens on 127.0.0.1:22."
else
  ssh-keygen -A
  mkdir -p /run/sshd
  /usr/sbin/sshd -o ListenAddress=127.0.0.1 -o Port=22 -o PasswordAuthentication=yes
  echo "sshd started on 127.0.0.1:22."
fi
