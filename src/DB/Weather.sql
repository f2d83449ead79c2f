-- Weather of the sites, shared by the fan-system and rapid-closing-door measures.
-- WeatherZone: one row per city (ID, the measure's location) with its weather zone (ZoneID, numbered
-- from 0), annual mean dry-bulb temperature (F) and elevation (ft). RCDWeather: monthly mean dry-bulb
-- temperature (F) and mean relative humidity (%) of each zone, Month 1 to 12. Temperatures are the
-- NOAA 1981-2010 U.S. Climate Normals of each city's airport station; humidity the NOAA
-- Comparative Climatic Data (average relative humidity) of the same stations.
CREATE TABLE WeatherZone (ID INTEGER, ZoneID INTEGER, Name TEXT, AmbientTemp DOUBLE, Elevation DOUBLE);
CREATE TABLE RCDWeather (ZoneID INTEGER, Month INTEGER, DryBulbTemp DOUBLE, AverageRH DOUBLE);
-- DemandPeriods: the peak-demand period of each zone, numbered from 1 (WeatherZone.ZoneID + 1). The
-- DEER 2011 peak demand definition: 2 p.m. to 5 p.m. on three consecutive weekdays of the zone's
-- summer heat wave; the start dates here are representative of each zone's heat wave.
CREATE TABLE DemandPeriods (ZoneID INTEGER, DemandHours TEXT);
INSERT INTO WeatherZone VALUES (1, 0, 'Oakland (climate zone 3)', 59.5, 6);
INSERT INTO DemandPeriods VALUES (1, '9/3 14:00 17:00');
INSERT INTO RCDWeather VALUES (0, 1, 51.2, 73);
INSERT INTO RCDWeather VALUES (0, 2, 54.0, 72);
INSERT INTO RCDWeather VALUES (0, 3, 56.0, 71);
INSERT INTO RCDWeather VALUES (0, 4, 58.1, 69);
INSERT INTO RCDWeather VALUES (0, 5, 61.0, 70);
INSERT INTO RCDWeather VALUES (0, 6, 63.8, 71);
INSERT INTO RCDWeather VALUES (0, 7, 65.0, 74);
INSERT INTO RCDWeather VALUES (0, 8, 65.8, 74);
INSERT INTO RCDWeather VALUES (0, 9, 66.4, 72);
INSERT INTO RCDWeather VALUES (0, 10, 63.4, 70);
INSERT INTO RCDWeather VALUES (0, 11, 57.2, 71);
INSERT INTO RCDWeather VALUES (0, 12, 51.3, 73);
INSERT INTO WeatherZone VALUES (2, 1, 'Burbank (climate zone 9)', 65.2, 775);
INSERT INTO DemandPeriods VALUES (2, '8/27 14:00 17:00');
INSERT INTO RCDWeather VALUES (1, 1, 56.5, 60);
INSERT INTO RCDWeather VALUES (1, 2, 57.9, 62);
INSERT INTO RCDWeather VALUES (1, 3, 60.5, 62);
INSERT INTO RCDWeather VALUES (1, 4, 63.8, 58);
INSERT INTO RCDWeather VALUES (1, 5, 67.6, 60);
INSERT INTO RCDWeather VALUES (1, 6, 71.9, 60);
INSERT INTO RCDWeather VALUES (1, 7, 77.0, 58);
INSERT INTO RCDWeather VALUES (1, 8, 77.6, 59);
INSERT INTO RCDWeather VALUES (1, 9, 75.0, 59);
INSERT INTO RCDWeather VALUES (1, 10, 68.9, 58);
INSERT INTO RCDWeather VALUES (1, 11, 60.9, 56);
INSERT INTO RCDWeather VALUES (1, 12, 55.8, 57);
INSERT INTO WeatherZone VALUES (3, 2, 'Sacramento (climate zone 12)', 61.1, 20);
INSERT INTO DemandPeriods VALUES (3, '7/18 14:00 17:00');
INSERT INTO RCDWeather VALUES (2, 1, 46.3, 82);
INSERT INTO RCDWeather VALUES (2, 2, 51.2, 76);
INSERT INTO RCDWeather VALUES (2, 3, 55.2, 70);
INSERT INTO RCDWeather VALUES (2, 4, 59.4, 62);
INSERT INTO RCDWeather VALUES (2, 5, 65.9, 57);
INSERT INTO RCDWeather VALUES (2, 6, 71.4, 53);
INSERT INTO RCDWeather VALUES (2, 7, 75.4, 51);
INSERT INTO RCDWeather VALUES (2, 8, 74.8, 52);
INSERT INTO RCDWeather VALUES (2, 9, 71.7, 53);
INSERT INTO RCDWeather VALUES (2, 10, 64.4, 59);
INSERT INTO RCDWeather VALUES (2, 11, 53.6, 72);
INSERT INTO RCDWeather VALUES (2, 12, 46.2, 81);
INSERT INTO WeatherZone VALUES (4, 3, 'Fresno (climate zone 13)', 64.0, 336);
INSERT INTO DemandPeriods VALUES (4, '7/22 14:00 17:00');
INSERT INTO RCDWeather VALUES (3, 1, 47.0, 84);
INSERT INTO RCDWeather VALUES (3, 2, 51.6, 77);
INSERT INTO RCDWeather VALUES (3, 3, 56.6, 67);
INSERT INTO RCDWeather VALUES (3, 4, 61.6, 55);
INSERT INTO RCDWeather VALUES (3, 5, 69.5, 46);
INSERT INTO RCDWeather VALUES (3, 6, 76.9, 40);
INSERT INTO RCDWeather VALUES (3, 7, 82.3, 37);
INSERT INTO RCDWeather VALUES (3, 8, 81.1, 41);
INSERT INTO RCDWeather VALUES (3, 9, 76.2, 45);
INSERT INTO RCDWeather VALUES (3, 10, 66.5, 54);
INSERT INTO RCDWeather VALUES (3, 11, 54.6, 70);
INSERT INTO RCDWeather VALUES (3, 12, 46.4, 83);
INSERT INTO WeatherZone VALUES (5, 4, 'Palm Springs (climate zone 15)', 74.6, 425);
INSERT INTO DemandPeriods VALUES (5, '7/14 14:00 17:00');
INSERT INTO RCDWeather VALUES (4, 1, 57.8, 45);
INSERT INTO RCDWeather VALUES (4, 2, 61.1, 41);
INSERT INTO RCDWeather VALUES (4, 3, 66.5, 36);
INSERT INTO RCDWeather VALUES (4, 4, 72.2, 29);
INSERT INTO RCDWeather VALUES (4, 5, 80.0, 25);
INSERT INTO RCDWeather VALUES (4, 6, 88.0, 22);
INSERT INTO RCDWeather VALUES (4, 7, 92.8, 26);
INSERT INTO RCDWeather VALUES (4, 8, 92.1, 29);
INSERT INTO RCDWeather VALUES (4, 9, 86.9, 30);
INSERT INTO RCDWeather VALUES (4, 10, 76.8, 32);
INSERT INTO RCDWeather VALUES (4, 11, 64.5, 38);
INSERT INTO RCDWeather VALUES (4, 12, 56.7, 45);
