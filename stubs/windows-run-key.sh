#!/bin/sh
# Stand-in for the Windows host, not a part of ColorClicker: Windows always has the start-up key
# HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Run, while Mono's registry store
# starts empty. This creates that key in Mono's machine store (the folder MONO_REGISTRY_PATH
# names, else Mono's own), which keeps key names in lower case.
mkdir -p "${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/software/microsoft/windows/currentversion/run"
