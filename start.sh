#!/usr/bin/env bash
# Builds Web01 and serves it on http://127.0.0.1:${WEB01_PORT:-8080}/ under Mono (FastCGI + nginx)
# with the SQL Server stand-in, until stopped.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
cd "$root"
port=${WEB01_PORT:-8080}
fcgi_port=${WEB01_FASTCGI_PORT:-9000}
run=${WEB01_RUN:-/tmp/web01-run-$(echo "$root" | md5sum | cut -c1-8)}

need=()
for p in mono-complete mono-fastcgi-server4 nginx-light gss-ntlmssp libgdiplus; do
    dpkg -s "$p" >/dev/null 2>&1 || need+=("$p")
done
if [ ${#need[@]} -gt 0 ]; then
    apt-get update -q
    DEBIAN_FRONTEND=noninteractive apt-get install -y -q "${need[@]}"
fi
grep -q 'sqlhost\.example' /etc/hosts || echo '127.0.0.1 db01.example dbhost.example dbserver.example sqlhost.example sqlserver.example stockdb.example' >> /etc/hosts

dotnet build src/Web01.vbproj -nologo -v q
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q

# Mono compiles .aspx, Global.asax and .vbhtml by running vbnc: hand it to the SDK's Roslyn VB compiler.
mkdir -p "$run/bin" "$run/nginx"
sdk=$(dotnet --list-sdks | tail -n 1 | sed -E 's/^([^ ]+) \[(.*)\]$/\2\/\1/')
cat > "$run/bin/vbnc" <<VBNC
#!/bin/sh
exec dotnet "$sdk/Roslyn/bincore/vbc.dll" /sdkpath:/usr/lib/mono/4.5 /libpath:/usr/lib/mono/4.5 "\$@"
VBNC
chmod +x "$run/bin/vbnc"
export PATH="$run/bin:$PATH"
export NTLM_USER_FILE="$root/stubs/SqlServer/ntlm_user"
export MONO_IOMAP=all

cat > "$run/nginx/nginx.conf" <<NGINX
daemon off;
user root;
worker_processes 1;
pid $run/nginx/nginx.pid;
error_log $run/nginx/error.log;
events { worker_connections 64; }
http {
    access_log off;
    client_body_temp_path $run/nginx/body;
    fastcgi_temp_path $run/nginx/fastcgi;
    proxy_temp_path $run/nginx/proxy;
    uwsgi_temp_path $run/nginx/uwsgi;
    scgi_temp_path $run/nginx/scgi;
    fastcgi_read_timeout 600s;
    server {
        listen 127.0.0.1:$port;
        root $root/src;
        location / {
            fastcgi_pass 127.0.0.1:$fcgi_port;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
NGINX

pids=()
trap 'kill "${pids[@]}" 2>/dev/null || true; wait 2>/dev/null || true' EXIT INT TERM
dotnet stubs/SqlServer/bin/SqlServer.dll --schema src/App_Data --data "${SQLSERVER_DATA:-stubs/SqlServer/data}" &
pids+=($!)
fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:$fcgi_port &
pids+=($!)
nginx -c "$run/nginx/nginx.conf" &
pids+=($!)
echo "Web01 on http://127.0.0.1:$port/"
wait -n "${pids[@]}"
