-- Sample questions, one of each type and subtype that the library reads, with their correct
-- (AnsCor=1) rows, the access point's DHCP row and the explanations.
INSERT INTO waptypeques VALUES (1, 'wap', 'Name the wireless network Office.', 'accwireless', 'ssidname', 'corans.png', 'UA');
INSERT INTO waptypeques VALUES (2, 'wap', 'Stop broadcasting the SSID.', 'accwireless', 'ssidbr', 'corans.png', 'UA');
INSERT INTO waptypeques VALUES (3, 'wap', 'Secure the network with WPA2 - PSK.', 'accwireless', 'secmode', 'corans.png', 'UA');
INSERT INTO waptypeques VALUES (4, 'wap', 'Set up the basic wireless settings.', 'accwireless', 'swb', 'corans.png', 'UA');
INSERT INTO waptypeques VALUES (5, 'wap', 'Let only PC1 join the network.', 'accmacfilter', 'macadd', 'corans.png', 'UA');
INSERT INTO accpoint_wireless VALUES ('Manual', 'Mixed', 'Office', '6- 2.437GHz', 'Enable', 'Disable', 'Disable', 'AP1', 'UA', 1, 1, 1);
INSERT INTO accpoint_wireless VALUES ('Manual', 'Mixed', 'Office', '6- 2.437GHz', 'Disable', 'Disable', 'Disable', 'AP1', 'UA', 2, 1, 1);
INSERT INTO accpoint_wireless VALUES ('Manual', 'Mixed', 'Office', '6- 2.437GHz', 'Enable', 'WPA2 - PSK', 'Disable', 'AP1', 'Secret123', 3, 1, 1);
INSERT INTO accpoint_wireless VALUES ('Manual', 'Wireless-N Only', 'Lab', '11- 2.462GHz', 'Enable', 'WEP', 'Disable', 'AP1', 'ABCDEF1234', 4, 1, 1);
INSERT INTO accpoint_wireless VALUES ('Manual', 'Mixed', 'Office', '6- 2.437GHz', 'Enable', 'Disable', 'Enable', 'AP1', 'UA', 5, 1, 1);
INSERT INTO accpoint_macfilter (devname, clientmacaddr, macpermit, macdeny, qid, userstatus, AnsCor) VALUES ('AP1', 'NA', 1, 0, 5, 1, 1);
INSERT INTO accpoint_macfilter (devname, clientmacaddr, macpermit, macdeny, qid, userstatus, AnsCor) VALUES ('PC1', '00A0.C914.1A2B', 1, 0, 5, 1, 1);
INSERT INTO accpoint_macfilter (devname, clientmacaddr, macpermit, macdeny, qid, userstatus, AnsCor) VALUES ('Laptop1', '00A0.C914.3C4D', 0, 0, 5, 1, 1);
INSERT INTO accpoint_setup_autoconfdhcp VALUES ('192.168.0.1', '255.255.255.0', '192.168.0.100', 50, 1440, '8.8.8.8', '8.8.4.4', 'AP1', 'FastEthernet0', 'UA', 'UA', 'Router1', 'AP1', 'example.local', 0, 1);
INSERT INTO Questions VALUES (1, 'The SSID is the name that clients see.');
INSERT INTO Questions VALUES (2, 'A hidden SSID is not sent in beacon frames.');
INSERT INTO Questions VALUES (3, 'WPA2 - PSK uses a pass phrase shared by all clients.');
INSERT INTO Questions VALUES (4, 'Mode, SSID, channel and broadcast make up the basic settings.');
INSERT INTO Questions VALUES (5, 'A MAC filter in Permit only mode admits only the listed devices.');
