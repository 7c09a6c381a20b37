# Stand-in for the Windows domain, for 'Window 验证': a Kerberos realm of its own in one folder
# (Debian's krb5-kdc and krb5-user), its KDC on 127.0.0.1:8888, with the service principal
# MSSQLSvc/localhost and a user who gets a ticket. Source it: it exports KRB5_CONFIG,
# KRB5_KDC_PROFILE and KRB5CCNAME, which the program needs to find the ticket.
K=${KRB_DIR:-/tmp/renmetia-krb}
[ -f $K/pid ] && kill $(cat $K/pid) 2>/dev/null
rm -rf $K && mkdir -p $K
export KRB5_CONFIG=$K/krb5.conf KRB5_KDC_PROFILE=$K/kdc.conf KRB5CCNAME=FILE:$K/cc
printf '%s\n' '[libdefaults]' ' default_realm = RENMETIA.TEST' ' dns_canonicalize_hostname = false' ' rdns = false' \
  '[realms]' ' RENMETIA.TEST = {' '  kdc = 127.0.0.1:8888' ' }' '[domain_realm]' ' localhost = RENMETIA.TEST' > $KRB5_CONFIG
printf '%s\n' '[kdcdefaults]' ' kdc_ports = 8888' ' kdc_tcp_ports = 8888' '[realms]' ' RENMETIA.TEST = {' \
  "  database_name = $K/principal" "  key_stash_file = $K/stash" ' }' > $KRB5_KDC_PROFILE
kdb5_util create -s -r RENMETIA.TEST -P master >/dev/null
kadmin.local -q 'addprinc -pw secret user' >/dev/null 2>&1
kadmin.local -q 'addprinc -randkey MSSQLSvc/localhost' >/dev/null 2>&1
krb5kdc -P $K/pid
echo secret | kinit user >/dev/null
