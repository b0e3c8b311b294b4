#!/usr/bin/env bash
# Builds the three programs, the stand-ins and the tests into out/, and lays out what the programs
# expect of a Windows host (see README).
set -e
cd "$(dirname "$0")"
for p in stubs/Companion/Companion.vbproj stubs/WebHost/WebHost.vbproj tests/Manager/Manager.Tests.vbproj tests/Server/Server.Tests.vbproj tests/Recorder/Recorder.Tests.vbproj; do
  dotnet build -nologo -v q "$p"
done
cp "$HOME"/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.* out/server/
cp "$HOME"/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.* out/recorder/
# Windows reads "folder.\file" as "folder\file".
rm -rf out/server. out/recorder. && ln -s server out/server.
ln -s recorder out/recorder.
# The companion programs that the manager launches, and the files its web servers hand out.
for name in Lanlenix-T-Drive-server T-Talk-Server LanlenixTogether_exe LanlenixTogetherUserManager LanlenixTogetherRemote TogetherServerUpdater2 UpdateTogetherServer; do
  cp out/stubs/Companion.exe "out/server/$name.exe"
done
rm -rf out/web && cp -r stubs/web out/web
mkdir -p out/web/downloads.example/together out/web/downloads.example/dbdata
cp out/stubs/Companion.exe out/web/downloads.example/together/UpdateTogetherServer.exe
for name in NDP452-KB2901954-Web.exe SQLLocalDBx86.msi SQLLocalDBx64.msi; do cp out/stubs/Companion.exe "out/web/downloads.example/dbdata/$name"; done
# The host's marks: .NET Framework 4.8 in the machine registry, SQL Server LocalDB where the manager
# looks for it (Mono reads that path as a file name in the working folder), and the database files:
# the database laid from the server's schema by the SQL Server stand-in, as sqlcmd -i would.
ndp="/etc/mono/registry/LocalMachine/software/microsoft/net framework setup/ndp/v4/full"
mkdir -p "$ndp"
printf '<values>\n<value name="Install"\ntype="int">1</value>\n<value name="Version"\ntype="string">4.8.03761</value>\n</values>\n' > "$ndp/values.xml"
touch 'out/server/c:\Program Files\Microsoft SQL Server\120\Tools\Binn\SqlLocalDB.exe'
[ -f out/server/LanlenixMessenger.mdf ] || mono out/server/SqlClientStandIn.exe out/server/LanlenixMessenger.mdf src/Server/Schema.sql
[ -f out/server/LanlenixMessenger_log.ldf ] || head -c 1024 /dev/zero > out/server/LanlenixMessenger_log.ldf
# A machine without a sound card gets ALSA's null device: Mono's SoundPlayer otherwise spins on a pool
# thread for good at each message box's sound, and enough of them starve the manager's web requests.
[ -e /proc/asound/card0 ] || [ -f "$HOME/.asoundrc" ] || printf 'pcm.!default { type null }\n' > "$HOME/.asoundrc"
