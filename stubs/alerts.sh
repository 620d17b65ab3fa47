#!/usr/bin/env bash
# The alert stand-ins: what the service's SMS and e-mail alerts reach when there is no GSM modem,
# SMS web gateway or mail server here.
#   bash stubs/alerts.sh setup modem|url   switches alerts on in out/Data/ITH_1_0/Config_DB.db (SMS by the
#                                          modem stand-in or the gateway stand-in, e-mail to the mail server)
#                                          for every registered equipment's alarms; run it before the service starts
#   bash stubs/alerts.sh start             starts what the settings point at: the GSM modem stand-in
#                                          (stubs/GsmModem) on a pseudo-terminal linked as out/<CommPort>, the SMS
#                                          gateway stand-in (stubs/SmsGateway) on 127.0.0.1, Debian's aiosmtpd
#   bash stubs/alerts.sh stop
# What they received: out/stubs/modem.txt (+ the AT trace in modem.log), out/stubs/gateway.txt, out/stubs/mail/new/.
set -euo pipefail
out="$(cd "$(dirname "$0")/../out" && pwd)"
db="$out/Data/ITH_1_0"
run="$out/stubs"
mkdir -p "$run"
setting() { sqlite3 "$db/Config_DB.db" "SELECT $1"; }

case "${1:-}" in
setup)
  case "${2:-}" in modem) type=G ;; url) type=U ;; *) echo "usage: $0 setup modem|url" >&2; exit 2 ;; esac
  sqlite3 -bail "$db/Config_DB.db" <<SQL
UPDATE ApplicationSetup SET SMSOption = 'Y', EmailOption = 'Y', SMSNo = '9990001111,9990002222',
  EmailAddress = 'ops@localhost.localdomain,qa@localhost.localdomain';
UPDATE SMS_Settings SET SMSType = '$type', CommPort = 'COM8', BaudRate = '9600', Parity = 'None', DataBits = '8',
  StopBits = '1', SMSURL = 'http://localhost:8025/send?to={MobileNo}&text={Message}', SMSResponse = 'OK';
UPDATE SMTP_Config SET SMTPAddress = 'localhost', SMTPPort = 2525, SMTPEmail = 'das@localhost',
  SMTPAuthentication = '0', SMTPSSL = '0';
ATTACH '$db/Device_DB.db' AS dev;
INSERT INTO Equipment_SMS_Email (EquipmentId, AlarmLookupId, AlarmCode, SMSStatus, EmailStatus)
  SELECT e.EquipmentId, d.AlarmLookupId, d.AlarmCode, 1, 1 FROM Equipments e
  JOIN dev.DeviceAlarmLookUp d ON d.DeviceTypeGroup LIKE '%' || e.DeviceTypeGroup || '%'
  WHERE NOT EXISTS (SELECT 1 FROM Equipment_SMS_Email x WHERE x.EquipmentId = e.EquipmentId AND x.AlarmCode = d.AlarmCode);
SQL
  echo "alerts on ($2); alarms switched on: $(setting "COUNT(*) FROM Equipment_SMS_Email WHERE SMSStatus = 1") (start or restart the service)"
  ;;
start)
  bash "$0" stop >/dev/null
  [ -f "$db/Config_DB.db" ] || exit 0                 # no databases yet: no settings to follow
  if [ "$(setting "SMSOption FROM ApplicationSetup")" = Y ]; then
    if [ "$(setting "SMSType FROM SMS_Settings")" = G ]; then
      port=$(setting "CommPort FROM SMS_Settings")
      socat pty,raw,echo=0,link="$out/$port" EXEC:"mono $out/GsmModem.exe $run/modem.txt" 2>>"$run/modem.log" &
      echo $! > "$run/modem.pid"; echo "GSM modem stand-in on $out/$port"
    elif [[ "$(setting "SMSURL FROM SMS_Settings")" =~ ^http://(localhost|127\.0\.0\.1):([0-9]+)/ ]]; then
      mono "$out/SmsGateway.exe" "${BASH_REMATCH[2]}" "$(setting "SMSResponse FROM SMS_Settings")" "$run/gateway.txt" >>"$run/gateway.log" 2>&1 &
      echo $! > "$run/gateway.pid"; echo "SMS gateway stand-in on 127.0.0.1:${BASH_REMATCH[2]}"
    fi
  fi
  if [ "$(setting "EmailOption FROM ApplicationSetup")" = Y ] && [[ "$(setting "SMTPAddress FROM SMTP_Config")" =~ ^(localhost|127\.0\.0\.1)$ ]]; then
    port=$(setting "SMTPPort FROM SMTP_Config")
    /usr/bin/python3 -m aiosmtpd -n -l "127.0.0.1:$port" -c aiosmtpd.handlers.Mailbox "$run/mail" >>"$run/mail.log" 2>&1 &
    echo $! > "$run/mail.pid"; echo "mail server (aiosmtpd) on 127.0.0.1:$port"
  fi
  sleep 1
  ;;
stop)
  for f in "$run"/{modem,gateway,mail}.pid; do
    [ -s "$f" ] && kill "$(cat "$f")" 2>/dev/null || true
    rm -f "$f"
  done
  ;;
*) echo "usage: $0 setup modem|url | start | stop" >&2; exit 2 ;;
esac
