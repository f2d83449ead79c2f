-- The drip-irrigation measure (DripIrrigationMeasure.vb): the site and crops of each measure,
-- and the reference figures that CalcSavings reads. Numbers default to 0, as in Core.sql.

-- The site of each measure: depths, lift and distance in feet, flow in gpm, pipe diameter in
-- inches, pressure in psi and the overall pump efficiency in percent.
CREATE TABLE DripIrrigationMeasure (ID INTEGER, Manufacturer TEXT DEFAULT '', Model TEXT DEFAULT '',
  DripTapeName TEXT DEFAULT '', ETZone INTEGER DEFAULT 0, WellDepth DOUBLE DEFAULT 0,
  PumpingLift DOUBLE DEFAULT 0, DistancetoSubMain DOUBLE DEFAULT 0, Flow DOUBLE DEFAULT 0,
  PipeDiameter DOUBLE DEFAULT 0, Pressure DOUBLE DEFAULT 0, OverallPumpEff DOUBLE DEFAULT 0);

-- The crops of each measure, LineItem 1 to 20. CropName is a DripCropEfficiency ID, SoilType 1 to
-- 4 and the Ex/Pr columns DripIrrigationMethod IDs. The dates are the text that SafeCStr writes.
CREATE TABLE DripIrrigationDetail (ID INTEGER, LineItem INTEGER DEFAULT 0,
  CropType INTEGER DEFAULT 0, CropName INTEGER DEFAULT 0, CropArea DOUBLE DEFAULT 0,
  PlantingDate TEXT DEFAULT '', HarvestDate TEXT DEFAULT '', SoilType INTEGER DEFAULT 0,
  ExInitalAB INTEGER DEFAULT 0, ExRapidBC INTEGER DEFAULT 0, ExMidSeasonCD INTEGER DEFAULT 0,
  ExLateSeasonDE INTEGER DEFAULT 0, PrInitalAB INTEGER DEFAULT 0, PrRapidBC INTEGER DEFAULT 0,
  PrMidSeasonCD INTEGER DEFAULT 0, PrLateSeasonDE INTEGER DEFAULT 0);

-- Growth stages and crop coefficients by crop: the ends of the initial, development and mid-season
-- stages as cumulative percent of the season (PercSeasonB, C, D), from the stage lengths of FAO-56
-- (Allen et al. 1998, Crop evapotranspiration, FAO Irrigation and Drainage Paper 56) Table 11, and
-- Kc ini, Kc mid and Kc end (KcAB, KcCD, KcE) from its Table 12; where Table 12 gives a range the
-- middle is taken. Row crops: 1 tomato (35/40/50/30 days, Calif.), 2 cotton (30/50/60/55, Egypt;
-- Pakistan; Calif.), 3 maize for grain (30/40/50/30, Spain; Calif.; Kc end harvested at high grain
-- moisture). Tree and vine crops: 4 almonds, no ground cover (20/70/120/60, Calif.), 5 table or
-- raisin grapes (20/50/75/60, Calif.).
CREATE TABLE DripCropEfficiency (ID INTEGER, PercSeasonB DOUBLE DEFAULT 0,
  PercSeasonC DOUBLE DEFAULT 0, PercSeasonD DOUBLE DEFAULT 0, KcAB DOUBLE DEFAULT 0,
  KcCD DOUBLE DEFAULT 0, KcE DOUBLE DEFAULT 0);
INSERT INTO DripCropEfficiency VALUES (1, 22.6, 48.4, 80.6, 0.60, 1.15, 0.80);
INSERT INTO DripCropEfficiency VALUES (2, 15.4, 41.0, 71.8, 0.35, 1.18, 0.60);
INSERT INTO DripCropEfficiency VALUES (3, 20.0, 46.7, 80.0, 0.30, 1.20, 0.60);
INSERT INTO DripCropEfficiency VALUES (4, 7.4, 33.3, 77.8, 0.40, 0.90, 0.65);
INSERT INTO DripCropEfficiency VALUES (5, 9.8, 34.1, 70.7, 0.30, 0.85, 0.45);

-- Monthly figures of each ETo zone (ZoneID, the zones of the CIMIS Reference Evapotranspiration
-- Zones map, California DWR 1999), by EToID: 1 reference ETo in inches a day, the map's monthly
-- average inches divided by the days of the month (February 28); 4 rainfall in inches a month, the
-- NOAA 1981-2010 U.S. Climate Normals of a city of the zone (zone 12 east side San Joaquin Valley:
-- Fresno; 15 southern San Joaquin Valley: Bakersfield; 18 Imperial Valley: El Centro); 5 to 8 the
-- share of rain that runs off soil types 1 to 4, taken as NRCS hydrologic soil groups A to D. The
-- runoff shares are not measured: they are the NRCS curve-number runoff (TR-55) of a 1 inch storm
-- on straight-row crops in good condition, curve numbers 67, 78, 85 and 89, and are used for every
-- month and zone.
CREATE TABLE DripEToReferenceRainfallDef (EToID INTEGER, ZoneID INTEGER,
  January DOUBLE DEFAULT 0, February DOUBLE DEFAULT 0, March DOUBLE DEFAULT 0,
  April DOUBLE DEFAULT 0, May DOUBLE DEFAULT 0, June DOUBLE DEFAULT 0, July DOUBLE DEFAULT 0,
  August DOUBLE DEFAULT 0, September DOUBLE DEFAULT 0, October DOUBLE DEFAULT 0,
  November DOUBLE DEFAULT 0, December DOUBLE DEFAULT 0);
INSERT INTO DripEToReferenceRainfallDef VALUES (1, 12, 0.04, 0.07, 0.11, 0.17, 0.22, 0.26, 0.26, 0.23, 0.18, 0.12, 0.06, 0.03);
INSERT INTO DripEToReferenceRainfallDef VALUES (4, 12, 2.19, 2.05, 1.99, 0.97, 0.39, 0.23, 0.01, 0.01, 0.16, 0.62, 1.07, 1.80);
INSERT INTO DripEToReferenceRainfallDef VALUES (5, 12, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00);
INSERT INTO DripEToReferenceRainfallDef VALUES (6, 12, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06);
INSERT INTO DripEToReferenceRainfallDef VALUES (7, 12, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17);
INSERT INTO DripEToReferenceRainfallDef VALUES (8, 12, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28);
INSERT INTO DripEToReferenceRainfallDef VALUES (1, 15, 0.04, 0.08, 0.12, 0.19, 0.24, 0.27, 0.28, 0.25, 0.19, 0.13, 0.07, 0.04);
INSERT INTO DripEToReferenceRainfallDef VALUES (4, 15, 1.18, 1.27, 1.16, 0.62, 0.21, 0.08, 0.01, 0.02, 0.07, 0.34, 0.64, 0.84);
INSERT INTO DripEToReferenceRainfallDef VALUES (5, 15, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00);
INSERT INTO DripEToReferenceRainfallDef VALUES (6, 15, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06);
INSERT INTO DripEToReferenceRainfallDef VALUES (7, 15, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17);
INSERT INTO DripEToReferenceRainfallDef VALUES (8, 15, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28);
INSERT INTO DripEToReferenceRainfallDef VALUES (1, 18, 0.08, 0.12, 0.17, 0.23, 0.28, 0.32, 0.31, 0.28, 0.23, 0.16, 0.10, 0.07);
INSERT INTO DripEToReferenceRainfallDef VALUES (4, 18, 0.43, 0.38, 0.30, 0.06, 0.02, 0.01, 0.09, 0.33, 0.26, 0.24, 0.17, 0.39);
INSERT INTO DripEToReferenceRainfallDef VALUES (5, 18, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00, 0.00);
INSERT INTO DripEToReferenceRainfallDef VALUES (6, 18, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06, 0.06);
INSERT INTO DripEToReferenceRainfallDef VALUES (7, 18, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17, 0.17);
INSERT INTO DripEToReferenceRainfallDef VALUES (8, 18, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28, 0.28);

-- Application efficiency of each irrigation method as a fraction: typical values of FAO, ITRC and
-- NRCS irrigation guides. 1 and 2 are the pressurised methods, which CalcTotalDynamicHead gives
-- pressure head: 1 sprinkler 0.75, 2 drip 0.90; then the gravity methods: 3 furrow 0.65, 4 flood
-- (border or basin) 0.60.
CREATE TABLE DripIrrigationMethod (ID INTEGER, Ave DOUBLE DEFAULT 0);
INSERT INTO DripIrrigationMethod VALUES (1, 0.75);
INSERT INTO DripIrrigationMethod VALUES (2, 0.90);
INSERT INTO DripIrrigationMethod VALUES (3, 0.65);
INSERT INTO DripIrrigationMethod VALUES (4, 0.60);
