#!/bin/bash
# Stand-in for the domain controller the program administers: a Samba AD domain controller
# (realm TEST.LOCAL, domain TEST, host dc1) on 127.0.0.1 only, provisioned and seeded into a
# folder of its own.
#
#   stubs/samba/samba.sh start DIR   provision (first time), seed, start, wait for LDAP, write DIR/env.sh
#   stubs/samba/samba.sh stop DIR    stop the server started by start (pid in DIR/samba.pid)
#   source DIR/env.sh                ADSTUB_SERVER ADSTUB_PORT ADSTUB_DOMAIN ADSTUB_USER ADSTUB_PASSWORD USER USERDOMAIN
#
# Needs: samba-ad-dc samba samba-ad-provision winbind ldap-utils ldb-tools (Debian).
set -e
CMD=${1:?usage: samba.sh start|stop DIR}
DIR=${2:?usage: samba.sh start|stop DIR}
mkdir -p "$DIR"; DIR=$(cd "$DIR" && pwd)

SERVER=${ADSTUB_SERVER:-127.0.0.1}
PORT=${ADSTUB_PORT:-389}
REALM=TEST.LOCAL; DOMAIN=TEST; DNSDOMAIN=test.local; BASE="DC=test,DC=local"
ADMINPASS='Adm1n!Stub.Pass'
# The account the program runs as (a domain administrator of the test domain).
APPUSER=${ADSTUB_USER:-appadmin}
APPPASS=${ADSTUB_PASSWORD:-'App!Stub.Pass1'}
CONF="$DIR/etc/smb.conf"
PIDFILE="$DIR/samba.pid"

running() { [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; }
ldap_up() { ldapsearch -x -H "ldap://$SERVER:$PORT" -b '' -s base namingContexts >/dev/null 2>&1; }

write_env() {
  cat > "$DIR/env.sh" <<ENV
export ADSTUB_SERVER=$SERVER
export ADSTUB_PORT=$PORT
export ADSTUB_DOMAIN=$DNSDOMAIN
export ADSTUB_USER=$APPUSER
export ADSTUB_PASSWORD='$APPPASS'
export USER=$APPUSER
export USERNAME=$APPUSER
export USERDOMAIN=$DOMAIN
export USERDNSDOMAIN=$REALM
ENV
}

provision() {
  rm -rf "$DIR/etc" "$DIR/private" "$DIR/state" "$DIR/cache" "$DIR/lock" "$DIR/seeded"
  samba-tool domain provision --targetdir="$DIR" --realm=$REALM --domain=$DOMAIN --server-role=dc \
    --dns-backend=SAMBA_INTERNAL --adminpass="$ADMINPASS" --host-name=dc1 --host-ip=127.0.0.1 \
    --option="interfaces=lo" --option="bind interfaces only=yes" > "$DIR/provision.log" 2>&1
  # The forwarder copied from resolv.conf must never be contacted.
  sed -i '/dns forwarder/d' "$CONF"
  sed -i "/^\[global\]/a\\
	server services = -dns -dnsupdate -nbt -wrepl\\
	ldap server require strong auth = no\\
	dns update command = /bin/true\\
	log file = $DIR/log.%m" "$CONF"
  mkdir -p "$DIR/cache"
}

t() { samba-tool "$@" -s "$CONF" || { echo "failed: samba-tool $*"; exit 1; }; }

computer_ldif() {
  cat <<LDIF
dn: $1
changetype: modify
replace: userAccountControl
userAccountControl: 4096
-
replace: dNSHostName
dNSHostName: $2
-
replace: operatingSystem
operatingSystem: Windows 10 Enterprise
-
replace: operatingSystemVersion
operatingSystemVersion: 10.0 (19045)

LDIF
}

seed() {
  # Passwords may be changed again at once (tests change them in a row); complexity stays on.
  t domain passwordsettings set --min-pwd-age=0
  t ou create "OU=Company" --description="Company"
  t ou create "OU=Staff,OU=Company" --description="Staff accounts"
  t ou create "OU=Groups,OU=Company" --description="Company groups"
  t ou create "OU=Workstations,OU=Company"
  t user add jdoe 'Jd0e!Pass.1' --userou="OU=Staff,OU=Company" --given-name=John --surname=Doe \
     --mail-address=john.doe@$DNSDOMAIN --department=Sales --job-title="Account Manager" --company=Test
  t user add asmith 'As1th!Pass.1' --userou="OU=Staff,OU=Company" --given-name=Anna --surname=Smith \
     --mail-address=anna.smith@$DNSDOMAIN --department=IT --job-title="Engineer" --company=Test
  t user add pjansen 'Pj4n!Pass.1' --userou="OU=Company" --given-name=Piet --surname=Jansen \
     --mail-address=piet.jansen@$DNSDOMAIN --department=Finance --company=Test
  t user add "$APPUSER" "$APPPASS" --given-name=App --surname=Admin --mail-address=$APPUSER@$DNSDOMAIN \
     --department=IT --company=Test
  t group addmembers "Domain Admins" "$APPUSER"
  t group addmembers "Enterprise Admins" "$APPUSER"
  t group add "Sales" --group-scope=Global --group-type=Security --groupou="OU=Groups,OU=Company" --description="Sales staff"
  t group add "IT Staff" --group-scope=Global --group-type=Security --groupou="OU=Groups,OU=Company" --description="IT staff"
  t group add "All Staff" --group-scope=Universal --group-type=Security --groupou="OU=Groups,OU=Company" --description="Everyone"
  t group add "Newsletter" --group-scope=Universal --group-type=Distribution --groupou="OU=Groups,OU=Company" \
     --mail-address=newsletter@$DNSDOMAIN
  t group addmembers "Sales" jdoe
  t group addmembers "IT Staff" asmith,"$APPUSER"
  t group addmembers "All Staff" "Sales","IT Staff",pjansen
  t group addmembers "Newsletter" "All Staff"
  # A computer object named like this machine, and a workstation in the nested OU: enabled, with
  # an operating system and a DNS host name (this machine's own name, which resolves to loopback).
  local host; host=$(hostname -s | cut -c1-15)
  [ "${host,,}" = dc1 ] || t computer create "$host" --description="This machine"
  t computer create "WS001" --computerou="OU=Workstations,OU=Company"
  computer_ldif "CN=WS001,OU=Workstations,OU=Company,$BASE" "ws001.$DNSDOMAIN" > "$DIR/computers.ldif"
  [ "${host,,}" = dc1 ] || computer_ldif "CN=$host,CN=Computers,$BASE" "$(hostname -f)" >> "$DIR/computers.ldif"
  ldbmodify -H "$DIR/private/sam.ldb" "$DIR/computers.ldif" || exit 1
}

case "$CMD" in
start)
  if running && ldap_up; then write_env; echo "samba running (pid $(cat "$PIDFILE")), settings in $DIR/env.sh"; exit 0; fi
  if [ ! -f "$DIR/seeded" ]; then
    provision
    ( seed ) > "$DIR/seed.log" 2>&1 || { cat "$DIR/seed.log"; exit 1; }
    touch "$DIR/seeded"
  fi
  samba -s "$CONF" -i -M single > "$DIR/samba.out" 2>&1 &
  echo $! > "$PIDFILE"
  for i in $(seq 1 60); do ldap_up && break; kill -0 "$(cat "$PIDFILE")" 2>/dev/null || { cat "$DIR/samba.out"; exit 1; }; sleep 0.5; done
  ldap_up || { echo "LDAP did not answer on $SERVER:$PORT"; exit 1; }
  write_env
  echo "samba started (pid $(cat "$PIDFILE")), settings in $DIR/env.sh"
  ;;
stop)
  if running; then
    PID=$(cat "$PIDFILE"); kill "$PID"
    for i in $(seq 1 20); do kill -0 "$PID" 2>/dev/null || break; sleep 0.25; done
    kill -0 "$PID" 2>/dev/null && kill -9 "$PID"
  fi
  rm -f "$PIDFILE"
  ;;
*) echo "usage: samba.sh start|stop DIR"; exit 2 ;;
esac
