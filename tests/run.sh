#!/bin/sh
# Runs the built program as a user would, one check a job
cd "$(dirname "$0")/.." && dotnet build src >/dev/null || exit 1
t=$(mktemp -d) p=0 f=0
d() { dotnet src/bin/Debug/net10.0/Dirst.dll "$@" 2>$t/e; }
ok() { [ "$2" = "$3" ] && p=$((p+1)) || { f=$((f+1)); echo "FAIL $1: $2"; }; }
printf '0 add n 2\n1 while n\n1 while n/0 print n\n1 while n/1 add n -1\n' >$t/s
echo 0 add n 1 >$t/a; echo 0 jump >$t/u
ok usage "$(d | head -1)" 'usage: Dirst [src1] <src2> ... <srcn>'
ok about "$(d --about)" 'Dirst interpreter'
ok expand "$(d -e $t/s $t/p; d $t/p)" 'Conversion successful.
2
1'
ok missing "$(d -e $t/x $t/q)" 'Conversion failed.'
ok shared "$(d $t/a $t/p)" '3
2
1'
ok unknown "$(d $t/u $t/p; head -1 $t/e)" 'FATAL ERROR:Unknown command: jump'
rm -rf $t
echo "$p passed, $f failed"
[ $f = 0 ]
