#!/usr/bin/env bash
# Stand-in SMTP server for the e-mail jobs: Debian's python3-aiosmtpd on 127.0.0.1 (port $1, default 2525), keeping each
# message as FOLDER/NNNNNN.eml (folder $2, default ./mensagens of the caller). Point estoque.ini's smtp/porta at it (SSL=N).
# Runs in the foreground; a test starts it in the background and ends it by its process id.
pasta=$(realpath -m "${2:-mensagens}")
export PYTHONDONTWRITEBYTECODE=1 PYTHONPATH="$(dirname "$(realpath "$0")")"
exec /usr/bin/python3 -m aiosmtpd -n -l "127.0.0.1:${1:-2525}" -c caixa.Caixa "$pasta"
