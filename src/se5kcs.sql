-- The program's database: the vehicles it can configure, and the serials it has recorded.
CREATE TABLE ConfigList (ConfigID INTEGER PRIMARY KEY, VehicleMake TEXT, VehicleModel TEXT, VehicleYear TEXT, VehicleADR INTEGER);
CREATE TABLE SerialList (TachoSerialNo DOUBLE, ConfigID DOUBLE, VehicleMake TEXT, VehicleModel TEXT, VehicleYear TEXT);
INSERT INTO ConfigList VALUES (101, 'DAF', 'XF', '2012', 238);
INSERT INTO ConfigList VALUES (102, 'DAF', 'XF', '2015', 238);
INSERT INTO ConfigList VALUES (300, 'DAF', 'CF', '2014', 16);
INSERT INTO ConfigList VALUES (1025, 'Volvo', 'FH', '2016', 40);
