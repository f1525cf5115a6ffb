-- Sample rows of the first server's database (J_ERP_): the site of the sample 1stinfo.xml, and its update list.
-- RunFolder is a full path on a real site; .ci/start sets it to that of run/site in this checkout.
INSERT INTO a_1st_info VALUES ('ralvatroTrdTest', '127.0.0.1', 'J_ERP_SITE', 'jsa', 'jsa1234', 'part.exe', 'run/site', '1.0.1', 'MideRa.exe');
INSERT INTO A_1st_UpdateList VALUES ('TABORDER.DLL', 'DLL', 'DLL', 'http://127.0.0.1:7788', 'JOINERP', '');
INSERT INTO A_1st_UpdateList VALUES ('AFORGE.DLL', 'DLL', 'DLL', 'http://127.0.0.1:7788', 'JOINERP', 'LIB');
