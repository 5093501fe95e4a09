#!/bin/bash
# Installs what the build, the tests and the start need, and starts the local services:
# Firebird (the program's settings), MariaDB (the shop's database), vsftpd (media upload),
# the ERP stand-in's data.
set -euo pipefail
cd "$(dirname "$0")/.."
export DEBIAN_FRONTEND=noninteractive
if ! command -v mono >/dev/null || ! command -v Xvfb >/dev/null || ! command -v isql-fb >/dev/null || ! command -v mysqld >/dev/null || ! command -v vsftpd >/dev/null || ! /usr/bin/python3 -c 'import aiosmtpd' 2>/dev/null || ! command -v locale-gen >/dev/null || ! ldconfig -p | grep libXtst.so.6 >/dev/null; then
  apt-get update -qq
  apt-get install -y -qq mono-complete xvfb firebird3.0-server mariadb-server vsftpd python3-aiosmtpd locales libxtst6 >/dev/null
fi
# The German locale (tools/env.sh): without it Mono's default encoding is ASCII and umlauts are lost.
locale -a | grep -qi '^de_DE.utf8' || { sed -i 's/^# *de_DE.UTF-8 UTF-8/de_DE.UTF-8 UTF-8/' /etc/locale.gen; locale-gen >/dev/null; }
. tools/env.sh
dotnet build -nologo -v q stubs/BpNT/Setup/BpNTSetup.vbproj
# NEU=1 also makes the ERP stand-in's data anew from its seed.
if [ "${NEU:-0}" = 1 ]; then rm -rf "$BPNT_DATA"; fi
mono stubs/BpNT/Setup/bin/Debug/net48/BpNTSetup.exe

# Firebird: the program logs in as SYSDBA with the password ObveZo.INI names (FBPassword); the
# alias ObveZo (ObveZo.INI) points at the database made from src/Datenbank/ObveZo.sql.
pgrep -x firebird >/dev/null || { /usr/sbin/fbguard -daemon -forever; sleep 3; }
. /etc/firebird/3.0/SYSDBA.password
printf "create database 'localhost:/tmp/fbinit.fdb';\nalter user SYSDBA password 'masterkey';\ncommit;\ndrop database;\n" | isql-fb -q -user SYSDBA -password "$ISC_PASSWORD" 2>/dev/null || true
grep -q '^ObveZo' /etc/firebird/3.0/databases.conf || echo 'ObveZo = /var/lib/firebird/3.0/data/obvezo.fdb' >> /etc/firebird/3.0/databases.conf
# The databases are made anew only when missing, or with NEU=1.
if [ "${NEU:-0}" = 1 ] || [ ! -f /var/lib/firebird/3.0/data/obvezo.fdb ]; then
  rm -f /var/lib/firebird/3.0/data/obvezo.fdb
  isql-fb -q -user SYSDBA -password masterkey -i src/Datenbank/ObveZo.sql
fi

# MariaDB: the shop's database from the stand-in schema.
pgrep -x mariadbd >/dev/null || pgrep -x mysqld >/dev/null || { service mariadb start >/dev/null || (mysqld_safe >/dev/null 2>&1 &); sleep 3; }
if [ "${NEU:-0}" = 1 ] || ! mysql -e "use shopware" 2>/dev/null; then
  mysql -e "DROP DATABASE IF EXISTS shopware; CREATE DATABASE shopware CHARACTER SET utf8 COLLATE utf8_unicode_ci; CREATE USER IF NOT EXISTS 'shop'@'localhost' IDENTIFIED BY 'shop'; GRANT ALL ON shopware.* TO 'shop'@'localhost';"
  mysql -ushop -pshop shopware < stubs/shop/shopware.sql
fi

# FTP: vsftpd on localhost with the local user shopftp (password shopftp), home = the shop's
# web root that the media go to.
id shopftp >/dev/null 2>&1 || useradd -m -d /srv/shopftp shopftp
echo 'shopftp:shopftp' | chpasswd
# The web root holds what a Shopware 5 root holds that the program looks for: config.php, the media
# folders of the uploads, engine/connectors/ (for its PHP scripts), the frontend controllers' folder and
# frontend.xml (where it registers its two controllers), and the cache.
mkdir -p /srv/shopftp/{media/image,media/pdf,engine/connectors,engine/Shopware/Controllers/Frontend,var/cache} /srv/shopftp/engine/Shopware/Components/DependencyInjection/Controllers
[ -f /srv/shopftp/config.php ] || echo "<?php return ['db' => ['host' => '127.0.0.1', 'port' => '3306', 'username' => 'shop', 'password' => 'shop', 'dbname' => 'shopware']];" > /srv/shopftp/config.php
[ -f /srv/shopftp/engine/Shopware/Components/DependencyInjection/Controllers/frontend.xml ] || cat > /srv/shopftp/engine/Shopware/Components/DependencyInjection/Controllers/frontend.xml <<'XML'
<?xml version="1.0" ?>
<container xmlns="http://symfony.com/schema/dic/services" xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance" xsi:schemaLocation="http://symfony.com/schema/dic/services http://symfony.com/schema/dic/services/services-1.0.xsd">
    <services>
        <service id="shopware_controllers_frontend_index" class="Shopware_Controllers_Frontend_Index">
            <tag name="shopware.controller" module="frontend" controller="index"/>
        </service>
    </services>
</container>
XML
chown -R shopftp /srv/shopftp
cat > /etc/vsftpd-obvezo.conf <<'CONF'
listen=YES
listen_address=127.0.0.1
anonymous_enable=NO
local_enable=YES
write_enable=YES
pasv_enable=YES
pasv_min_port=40000
pasv_max_port=40100
seccomp_sandbox=NO
secure_chroot_dir=/var/run/vsftpd/empty
pam_service_name=vsftpd
CONF
mkdir -p /var/run/vsftpd/empty
pgrep -f vsftpd-obvezo.conf >/dev/null || (vsftpd /etc/vsftpd-obvezo.conf >/dev/null 2>&1 &)

# The shop's REST API stand-in on localhost:8089, writing to the shop's database and web root.
dotnet build -nologo -v q stubs/ShopwareApi/ShopwareApi.vbproj
pkill -f ShopwareApi.exe || true
(nohup mono stubs/ShopwareApi/bin/Debug/net48/ShopwareApi.exe 8089 "server=127.0.0.1;port=3306;uid=shop;pwd=shop;database=shopware" standin-api-key /srv/shopftp >/tmp/shopwareapi.log 2>&1 &)
sleep 2

# Mail: an SMTP sink on localhost:2525 that keeps each mail in the maildir /tmp/ObveZoMails.
pkill -f "aiosmtpd -n -l 127.0.0.1:2525" || true
(nohup /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox /tmp/ObveZoMails >/tmp/smtp.log 2>&1 &)

# The vendor's web site (version number, change log, remote support download): the program's
# addresses name www.vendor.example; the hosts file points it at this machine, where Python's
# static file server serves /srv/vendor.
grep -q 'www.vendor.example' /etc/hosts || echo '127.0.0.1 www.vendor.example' >> /etc/hosts
mkdir -p /srv/vendor
pkill -f "http.server 80 --bind 127.0.0.1" || true
(nohup /usr/bin/python3 -m http.server 80 --bind 127.0.0.1 --directory /srv/vendor >/tmp/vendor.log 2>&1 &)
