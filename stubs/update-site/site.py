#!/usr/bin/env python3
"""Stand-in for the vendor's download site (the update site of MultiDEC).

Makes, in one folder, the files that CheckUpdate and frmMAJ ask for, and serves them on 127.0.0.1:
  version.txt   the version number the site publishes (CheckUpdate)
  GENERIC.lic   plain text: neither a library nor a licence, so frmMAJ.MajBibliOnLine cannot open it
  MultiDEC.zip  setup.exe (the installer stand-in of Setup/, built here with the .NET SDK)
  fc_lite.zip   setup.exe and install/File Converter Lite/, which that setup copies into the
                user's application data folder, where CheckFCLite looks

Usage: python3 site.py [--port 8731] [--version 3.1.0.0] [--dir FOLDER] [--no-serve]
Then point the setting at it: My.Settings.SiteMiseAJour = "http://127.0.0.1:8731/"
"""
import argparse
import functools
import http.server
import os
import subprocess
import sys
import tempfile
import zipfile

ICI = os.path.dirname(os.path.abspath(__file__))


def build_setup():
    """Builds the installer stand-in and returns the path of setup.exe."""
    projet = os.path.join(ICI, "Setup", "Setup.vbproj")
    subprocess.run(["dotnet", "build", projet, "-c", "Release", "-nologo", "-v", "q"],
                   check=True, stdout=sys.stderr)
    return os.path.join(ICI, "Setup", "bin", "Release", "net48", "setup.exe")


def make_site(dossier, version, setup_exe):
    os.makedirs(dossier, exist_ok=True)
    with open(os.path.join(dossier, "version.txt"), "w") as f:
        f.write(version + "\n")
    with open(os.path.join(dossier, "GENERIC.lic"), "w") as f:
        f.write("Stand-in for the vendor's site: this file is not a library and not a licence.\n")
    with zipfile.ZipFile(os.path.join(dossier, "MultiDEC.zip"), "w", zipfile.ZIP_DEFLATED) as z:
        z.write(setup_exe, "setup.exe")
    with zipfile.ZipFile(os.path.join(dossier, "fc_lite.zip"), "w", zipfile.ZIP_DEFLATED) as z:
        z.write(setup_exe, "setup.exe")
        z.writestr("install/File Converter Lite/LISEZMOI.txt",
                   "Stand-in for File Converter Lite, put here by the update site's stand-in installer.\n")


def main():
    p = argparse.ArgumentParser(description="Stand-in for the vendor's download site.")
    p.add_argument("--port", type=int, default=8731)
    p.add_argument("--version", default="3.1.0.0", help="version number the site publishes")
    p.add_argument("--dir", default=None, help="folder for the files (default: a new temporary folder)")
    p.add_argument("--no-serve", action="store_true", help="make the files and stop")
    a = p.parse_args()

    dossier = a.dir or tempfile.mkdtemp(prefix="update-site-")
    make_site(dossier, a.version, build_setup())
    if a.no_serve:
        print(dossier, flush=True)
        return
    handler = functools.partial(http.server.SimpleHTTPRequestHandler, directory=dossier)
    with http.server.ThreadingHTTPServer(("127.0.0.1", a.port), handler) as serveur:
        print("Serving http://127.0.0.1:%d/ from %s" % (a.port, dossier), flush=True)
        serveur.serve_forever()


if __name__ == "__main__":
    main()
