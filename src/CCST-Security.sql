-- The question database's tables that the library reads. Its queries use select * and read the
-- columns by position, so each table keeps this column order. Yes/No columns are BOOLEAN.
CREATE TABLE waptypeques (qid INTEGER PRIMARY KEY, subtype1 TEXT, question TEXT, questype TEXT, quessubtype TEXT, coransimg TEXT, userans TEXT);
CREATE TABLE accpoint_wireless (wireless_conf TEXT, wireless_netmode TEXT, wireless_netname TEXT, wireless_channel TEXT, wireless_broadcast TEXT, wireless_secmode TEXT, wireless_macfilter TEXT, hostname TEXT, wireless_secpass TEXT, qid INTEGER, userstatus BOOLEAN, AnsCor BOOLEAN);
CREATE TABLE accpoint_setup_autoconfdhcp (localip_add TEXT, local_subnetmask TEXT, dhcp_startadd TEXT, max_dhcpusers INTEGER, client_leasetime INTEGER, staticdns1 TEXT, staticdns2 TEXT, hostname TEXT, interfacetype TEXT, dhcpmacadd TEXT, router_macadd TEXT, router_name TEXT, host_name TEXT, domain_name TEXT, qid INTEGER, userstatus BOOLEAN);
CREATE TABLE accpoint_setup_staticip (internet_ipadd TEXT, subnetmask TEXT, def_gateway TEXT, localip_add TEXT, local_subnetmask TEXT, dhcp_startadd TEXT, max_dhcpusers INTEGER, client_leasetime INTEGER, staticdns1 TEXT, staticdns2 TEXT, hostname TEXT, interfacetype TEXT, dhcpmacadd TEXT, router_macadd TEXT, router_name TEXT, host_name TEXT, domain_name TEXT, qid INTEGER, userstatus BOOLEAN);
CREATE TABLE accpoint_macfilter (macid INTEGER PRIMARY KEY AUTOINCREMENT, devname TEXT, clientmacaddr TEXT, macpermit BOOLEAN, macdeny BOOLEAN, qid INTEGER, userstatus BOOLEAN, AnsCor BOOLEAN);
CREATE TABLE Questions (QId INTEGER PRIMARY KEY, Expln TEXT);
CREATE TABLE tblhtmlfilepath (htmlid INTEGER PRIMARY KEY AUTOINCREMENT, Qid INTEGER, expln TEXT);
