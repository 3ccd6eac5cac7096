#!/bin/sh
# Stand-in for Windows' own font registration, which the program reads to find each installed
# font's file: writes this machine's fonts, as fontconfig lists them, into Mono's registry key
# HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts, one value a font:
# "Full Name (TrueType)" or "Full Name (OpenType)" = its file's path; and the Fonts folder of the
# user's shell folders (HKEY_CURRENT_USER\...\Explorer\Shell Folders): the folder that the DLL
# stand-in's SHGetFolderPath names, where the program installs fonts.
# A value that the program wrote for a font file that fontconfig doesn't list (a font installed where
# it is, named by its full path) stays, as Windows keeps it; the DLL stand-in loads its file at start.
# Run once before the program. Mono keeps the machine registry under $MONO_REGISTRY_PATH, else
# /etc/mono/registry, and the user's under ~/.mono/registry.
dir="${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/software/microsoft/windows nt/currentversion/fonts"
mkdir -p "$dir" || exit 1
files=$(fc-list --format '%{file}\n')
{
    echo '<values>'
    [ -f "$dir/values.xml" ] && awk '/^<value name=/ { name = $0; next } name && /type="string">/ { print name; print; name = "" }' "$dir/values.xml" |
    while IFS= read -r name && IFS= read -r value; do
        file=$(printf '%s' "$value" | sed 's/^type="string">//; s/<\/value>$//; s/&lt;/</g; s/&gt;/>/g; s/&quot;/"/g; s/&apos;/'"'"'/g; s/&amp;/\&/g')
        case "$file" in /*) ;; *) continue ;; esac
        [ -f "$file" ] && ! printf '%s\n' "$files" | grep -qxF -- "$file" && printf '%s\n%s\n' "$name" "$value"
    done
    fc-list --format '%{fullname}|%{fullnamelang}|%{fontformat}|%{file}\n' | sort -u | while IFS='|' read -r names langs format file; do
        # The last English full name is the legacy (GDI) one, as the DLL stand-in enumerates it.
        name=$(printf '%s\n%s\n' "$names" "$langs" | awk -F, 'NR==1{n=split($0,a)} NR==2{split($0,l); b=a[1]; for(i=1;i<=n;i++) if(l[i]~/^en/) b=a[i]; print b}')
        case "$format" in
            TrueType) kind=TrueType ;;
            CFF) kind=OpenType ;;
            *) continue ;;
        esac
        [ -n "$name" ] || continue
        printf '<value name="%s (%s)"\ntype="string">%s</value>\n' \
            "$(printf '%s' "$name" | sed 's/&/\&amp;/g; s/</\&lt;/g; s/"/\&quot;/g')" "$kind" \
            "$(printf '%s' "$file" | sed 's/&/\&amp;/g; s/</\&lt;/g')"
    done
    echo '</values>'
} > "$dir/values.new" && mv "$dir/values.new" "$dir/values.xml"
user="$HOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/explorer/shell folders"
mkdir -p "$user" || exit 1
mkdir -p "$HOME/.local/share/fonts"
printf '<values>\n<value name="Fonts"\ntype="string">%s</value>\n</values>\n' "$HOME/.local/share/fonts" > "$user/values.xml"
