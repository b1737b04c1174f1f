# Runs Get-Route (005_TwinCAT's cmdlet) in PowerShell 7 against the in-memory devices of mdp-device.txt.
#   pwsh -NoProfile -File examples/MdpExample/Get-Route.ps1 [-Bin <folder of the built example>]
# The host's part comes first: load the devices, register the local route to PLC1.
param([string]$Bin = (Join-Path $PSScriptRoot 'bin/Debug/net48'))

# The module's controls derive from WinForms types, which PowerShell on Linux lacks; Mono's assembly lets it read them.
$winForms = '/usr/lib/mono/4.5/System.Windows.Forms.dll'
if (Test-Path $winForms) { [System.Reflection.Assembly]::LoadFrom($winForms) | Out-Null }
Import-Module (Join-Path $Bin 'TwinCAT.dll')

[TwinCAT.Ads.AdsDevice]::Load((Join-Path $Bin 'mdp-device.txt')) | Out-Null
$systemService = [TwinCAT.PlugInFramework.SingletonPlugIn[TwinCAT.SystemService.SystemServiceClass]]::Instance
$plc1 = [TwinCAT.Ads.AmsNetId]::new('5.1.2.3.1.1')
$systemService.Routes.Add([TwinCAT.SystemService.RegisteredRoute]::new('PLC1', $plc1, '198.51.100.7', '', $systemService.LocalNetId))
[TwinCAT.SystemService.AdsRegistry]::AddStaticRoute($plc1, [TwinCAT.SystemService.RegisteredRoute]::new('ENGINEERING', [TwinCAT.Ads.AmsNetId]::new('5.1.2.6.1.1'), '198.51.100.20', 'static', $plc1))

Write-Output 'Get-Route -Target 5.1.2.3.1.1 -Current'
Get-Route -Target 5.1.2.3.1.1 -Current | Format-Table Name, NetId, Address | Out-String
Write-Output 'Get-Route -Target 5.1.2.3.1.1 -Static'
Get-Route -Target 5.1.2.3.1.1 -Static | Format-Table Name, NetId, Address | Out-String
