#!/usr/bin/env bash
# Sets a fresh Debian machine up for this project (as root): Mono (WinForms,
# Microsoft.VisualBasic), Xvfb and Firebird 3; builds the catalogue database build/catalog.fdb
# from 004's SQL script; writes the registry keys an installer would (Mono keeps HKLM under
# /etc/mono/registry, or $MONO_REGISTRY_PATH).
set -euo pipefail
root="$(cd "$(dirname "$0")" && pwd)"
export DEBIAN_FRONTEND=noninteractive
apt-get update -qq
apt-get install -y -qq mono-complete xvfb firebird3.0-server-core libfbclient2 firebird3.0-utils >/dev/null

# FirebirdClient calls its embedded library "fbembed" from code it emits at run time, which only
# Mono's global configuration maps: Debian's libfbclient is that library.
grep -q 'dll="fbembed"' /etc/mono/config ||
  sed -i 's|</configuration>|\t<dllmap dll="fbembed" target="libfbclient.so.2" />\n</configuration>|' /etc/mono/config
# The plug-ins in the host and the programs open the catalogue at the same time: shared access.
sed -i 's/^#* *ServerMode *=.*/ServerMode = SuperClassic/' /etc/firebird/3.0/firebird.conf
# The embedded engine keeps its lock files here.
mkdir -p /run/firebird3.0
mkdir -p "$root/build"
rm -f "$root/build/catalog.fdb"
{ echo "CREATE DATABASE '$root/build/catalog.fdb' USER 'SYSDBA' PASSWORD 'masterkey' DEFAULT CHARACTER SET UTF8;"
  cat "$root/004_DRALAVIKCatalogThreeDDatabase/sql/catalog.sql"; } | FIREBIRD_LOCK=/run/firebird3.0 isql-fb -q -bail

bin=bin/Debug/net48
csharp -e "
var lm = Microsoft.Win32.Registry.LocalMachine;
var db = lm.CreateSubKey(@\"Software\\DRALAVIK\\3DCatalog\");
db.SetValue(\"Firebird Dll Path\", \"$root/005_DRALAVIKCatalogThreeDDatabaseFir/src/$bin\");
foreach (var version in new[] { \"2010\", \"2020\" }) {
    var k = db.CreateSubKey(version);
    k.SetValue(\"User\", \"SYSDBA\");
    k.SetValue(\"Password\", \"masterkey\");
    k.SetValue(\"Database\", \"$root/build/catalog.fdb\");
    k.SetValue(\"IsEmbeddedServer\", 1);
}
var app = lm.CreateSubKey(@\"Software\\DRALAVIK\\Velvavex4TeklaStructures\");
app.SetValue(\"Assembly names\", new[] { \"DRALAVIK\", \"DRALAVIK.Utilities.Localization\", \"DRALAVIK.Utilities.Logging\",
    \"DRALAVIK.Catalog.ThreeD.Database\", \"DRALAVIK.Catalog.ThreeD.Database.Firebird\", \"FirebirdSql.Data.FirebirdClient\",
    \"DRALAVIK.TeklaStructures.PlugIns.Catalog\" });
var paths = new[] { \"$root/002_DRALAVIKTeklaStructuresPlugInsCa/src/$bin\", \"$root/005_DRALAVIKCatalogThreeDDatabaseFir/src/$bin\" };
app.SetValue(\"Assembly Search Path\", paths);
app.CreateSubKey(@\"Tekla Structures\\21.0\").SetValue(\"Assembly Search Path\", paths);
foreach (var catalog in new[] { \"2010\", \"2020\" }) app.CreateSubKey(catalog).SetValue(\"Catalog Version\", catalog);
"
echo "setup done: database $root/build/catalog.fdb, registry keys written"
