#!/usr/bin/env bash
# Builds and serves the Mini Statement page at http://127.0.0.1:8080/MiniStatement.aspx until stopped, with the
# mail API stand-in (stubs/MailApi) on 127.0.0.1:8025 storing mail in $MINISTATEMENT_RUN/mail.
# With TEST_SITES=1 the same build is served for the tests with <pages enableEventValidation="false"/> as well:
# on port 8081, and on port 8082 signed in as a client without an e-mail address.
set -eu
root=$(cd "$(dirname "$0")" && pwd)
run=${MINISTATEMENT_RUN:-/tmp/ministatement}
dotnet build -nologo -v q "$root/src/App.vbproj"
dotnet build -nologo -v q "$root/stubs/MailApi/MailApi.vbproj"
rm -rf "$run" && mkdir -p "$run/mail" "$run/nginx"
trap 'exit' INT TERM
trap 'kill $(jobs -p) 2>/dev/null; wait' EXIT

servers="" apps=""
site() { # port, folder, sed script for its web.config
  mkdir -p "$2" && [ "$2" = "$root/src" ] || { ln -s "$root/src/bin" "$root/src/App_Themes" "$root/src/PrecompiledApp.config" "$2/"; sed "$3" "$root/src/web.config" > "$2/web.config"; }
  apps="$apps${apps:+,}*:$1:/:$2/"
  servers="$servers server { listen 127.0.0.1:$1; location / { fastcgi_pass 127.0.0.1:9080; include /etc/nginx/fastcgi_params;
    fastcgi_param PATH_INFO \"\"; fastcgi_param SCRIPT_FILENAME $2\$fastcgi_script_name; } }"
}
site 8080 "$root/src"
if [ "${TEST_SITES:-}" = 1 ]; then
  novalidation='s|<system.web>|<system.web><pages enableEventValidation="false" />|'
  site 8081 "$run/site8081" "$novalidation"
  site 8082 "$run/site8082" "$novalidation; s|\"SignInClientId\" value=\"[0-9]*\"|\"SignInClientId\" value=\"200\"|"
fi

mono "$root/stubs/MailApi/bin/MailApi.exe" http://127.0.0.1:8025/ "$run/mail" &
fastcgi-mono-server4 /applications="$apps" /socket=tcp:127.0.0.1:9080 > "$run/fastcgi.log" 2>&1 &
t="$run/nginx"
cat > "$run/nginx.conf" <<CONF
daemon off; user root; pid $run/nginx.pid; error_log $run/nginx-error.log; events {}
http { access_log off; client_body_temp_path $t; fastcgi_temp_path $t; proxy_temp_path $t; uwsgi_temp_path $t; scgi_temp_path $t;
$servers }
CONF
nginx -e "$run/nginx-error.log" -c "$run/nginx.conf" &
echo "Serving http://127.0.0.1:8080/MiniStatement.aspx (Ctrl-C stops)"
wait
