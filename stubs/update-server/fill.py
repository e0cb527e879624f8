#!/usr/bin/env python3
# Stand-in for the files on the Cydanor update server: fills <folder>/cydanor/ (served by serve.sh)
# from the build output bin/, under the names the updater (008) and Cydanor 2 (012) ask for.
# Usage: fill.py [folder]   (default /tmp/cydanor/update-server)
import datetime, os, shutil, sys

repo = os.path.dirname(os.path.dirname(os.path.dirname(os.path.abspath(__file__))))
bin_ = os.path.join(repo, 'bin')
ziel = os.path.join(sys.argv[1] if len(sys.argv) > 1 else '/tmp/cydanor/update-server', 'cydanor')
os.makedirs(ziel, exist_ok=True)

def dateiversion(pfad):
    # the FileVersion string of the exe's version resource, as FileVersionInfo gives it
    b = open(pfad, 'rb').read()
    i = b.rindex('FileVersion\0'.encode('utf-16-le')) + 24
    while b[i:i + 2] == b'\0\0':
        i += 2
    return b[i:i + 100].decode('utf-16-le').split('\0')[0]

# exe in bin/ -> (name on the server, version file on the server)
programme = {'Eimerfüllung.exe': ('Eimerfuellung.exe', 'eimerfuellung.txt'), 'Verzerre.exe': ('Verzerre.exe', 'Verzerre.txt'),
             'Putzer.exe': ('Putzer.exe', 'Putzer.txt'), 'katalogdruck.exe': ('katalogdruck.exe', 'katalogdruck.txt'),
             'Freisteller.exe': ('Freisteller.exe', 'Freisteller.txt'),
             'Flächenberechnung.exe': ('Flaechenberechnung.exe', 'Flaechenberechnung.txt'),
             'Kleiner_machen.exe': ('Kleiner_machen.exe', 'Kleiner_machen.txt'), 'Diashow.exe': ('Diashow.exe', 'diashow.txt'),
             'email.exe': ('email.exe', 'email.txt'), 'Cydanor 2.exe': ('Cydanor 2.exe', 'update.txt'),
             'Cydanor_updater.exe': ('Cydanor_updater.exe', 'updater_text.txt')}
for name, (server, txt) in programme.items():
    if os.path.exists(os.path.join(bin_, name)):
        shutil.copyfile(os.path.join(bin_, name), os.path.join(ziel, server))
        if txt:
            open(os.path.join(ziel, txt), 'w').write(dateiversion(os.path.join(bin_, name)))

# Cursors and the progress picture are art the repo does not hold: its blank placeholders stand in.
for name, platzhalter in (('Vignette_Rechteck.cur', 'blank.cur'), ('Vignette_Ellipse.cur', 'blank.cur'), ('progressbarlong.gif', 'blank.gif')):
    shutil.copyfile(os.path.join(repo, 'placeholders', platzhalter), os.path.join(ziel, name))
# The help files are not in the repo either: an empty file stands in for each; help-text.txt holds their date.
# So for Interop.Shell32.dll, which the updater fetches with Cydanor 2: the build makes none (stubs/shell32 is inside 012).
for name in ('cydanor-2.chm', 'Verzerrer.chm', 'katalogdruckhilfe.chm', 'Freistellerhilfe.chm', 'Flaechenberechnung.chm', 'email_hilfe.chm', 'Interop.Shell32.dll'):
    open(os.path.join(ziel, name), 'w').close()
open(os.path.join(ziel, 'help-text.txt'), 'w').write(datetime.datetime.now().strftime('%Y-%m-%d %H:%M:%S'))
