# Sourced by scripts/test.sh and scripts/start.sh: installs what BeautyParlor needs on this
# machine (Debian packages), sets its environment and starts the stand-ins of README.md.
root=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
need=""
for package in mono-complete xvfb xauth fonts-ipafont mariadb-server gss-ntlmssp \
        cups printer-driver-cups-pdf; do
    dpkg -s "$package" >/dev/null 2>&1 || need="$need $package"
done
if [ -n "$need" ]; then
    apt-get update -q
    DEBIAN_FRONTEND=noninteractive apt-get install -y -q --no-install-recommends $need
fi
export LANG=ja_JP.UTF-8
# Windows sign-in through gss-ntlmssp, and the SQL Server stand-in (stubs/SqlServer).
export NTLM_USER_FILE="$root/stubs/SqlServer/ntlm_user"
bash "$root/stubs/SqlServer/start.sh"
# A "PDF" printer (cups-pdf) as the default, for the report print preview.
pgrep -x cupsd >/dev/null || cupsd
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
