#!/usr/bin/env bash
# Stand-in for a biometric terminal: sends the site the requests a terminal sends, in the web SDK stand-in's Key=Value form.
# Usage: terminal.sh SITE_URL SERIAL COMMAND [ARGS]
#   ping                          heartbeat; prints the server time and the site's timestamps
#   ops [OPID=STATUS ...]         acknowledges operations and prints the ones queued next
#   trans USER,yyyy-MM-dd HH:mm:ss[,FUNCODE] ...   uploads punches
#   users USER,NAME[,CARD] ...    uploads the users enrolled on the terminal
#   delete USER ...               reports the users the terminal still holds after deleting others
set -e
site=${1%/}; sn=$2; cmd=$3; shift 3
now=$(date '+%Y-%m-%d %H:%M:%S')
post() { curl -s -X POST -H 'Content-Type: text/plain' --data-binary @- "$site/$1"; echo; }
case $cmd in
  ping) printf 'SerialNo=%s\nCmd=Ping\n' "$sn" | post PingServer.aspx ;;
  ops)
    { printf 'SerialNo=%s\nCmd=Operations\n' "$sn"
      for a; do printf 'OpId=%s\nOpStatus=%s\n' "${a%%=*}" "${a#*=}"; done; } | post Operations.aspx ;;
  trans)
    last=""; body=""
    for a; do IFS=, read -r u d f <<<"$a"; body+="UserId=$u"$'\n'"TDate=$d"$'\n'"FunCode=${f:-0}"$'\n'"Value="$'\n'; [[ "$d" > "$last" ]] && last=$d; done
    printf '%s' "$body" | post "Transactions.aspx?Tdate=${last// /%20}&SNo=$sn" ;;
  users)
    body=""
    for a; do IFS=, read -r u n c <<<"$a"; body+="UserId=$u"$'\n'"UserName=$n"$'\n'"Card=$c"$'\n'"FpCount=0"$'\n'"FaceCount=0"$'\n'"AuthMode=Card/Finger/Face"$'\n'; done
    printf '%s' "$body" | post "UpdateUsers.aspx?Udate=${now// /%20}&SNo=$sn" ;;
  delete)
    { printf 'SerialNo=%s\nCmd=DeleteUsers\nTimestamp=%s\n' "$sn" "$now"; for u; do printf 'UserId=%s\n' "$u"; done; } | post DeleteUsers.aspx ;;
  *) echo "unknown command $cmd" >&2; exit 2 ;;
esac
