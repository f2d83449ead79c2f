-- The fan-system measure (MeasureType 53): its project tables, read and written by
-- FanSystemMeasure, FanProperties and OperatingMode, and the reference tables of its calculation.
-- Numbers default to 0, except the first fan's replacement types, which default to 1 (NO_CHANGE).

-- One row per measure (FanSystemMeasure.LoadFromDB/SaveToDB). DesignFlow is the system's design
-- (maximum) flow in cfm and TotalStaticPressure the system's pressure at it in in. w.g.;
-- OperDays_0 to OperDays_11 are the operating days of each month; VSDFullLoadEfficiency (percent)
-- and VSDMinOperatingSpeed (percent of full speed) describe the proposed VFD.
CREATE TABLE FanSystemMeasure (ID INTEGER, Name TEXT DEFAULT '',
  FanSystemType INTEGER DEFAULT 0, NumFans INTEGER DEFAULT 0, LocationCity INTEGER DEFAULT 0,
  AmbientAirTemp INTEGER DEFAULT 0, InletAirTemp DOUBLE DEFAULT 0, Exhaust INTEGER DEFAULT 0,
  DesignFlow DOUBLE DEFAULT 0, TotalStaticPressure DOUBLE DEFAULT 0,
  NumOperatingModes INTEGER DEFAULT 0, HourInputType INTEGER DEFAULT 0, DataType INTEGER DEFAULT 0,
  OperDays_0 INTEGER DEFAULT 0, OperDays_1 INTEGER DEFAULT 0, OperDays_2 INTEGER DEFAULT 0,
  OperDays_3 INTEGER DEFAULT 0, OperDays_4 INTEGER DEFAULT 0, OperDays_5 INTEGER DEFAULT 0,
  OperDays_6 INTEGER DEFAULT 0, OperDays_7 INTEGER DEFAULT 0, OperDays_8 INTEGER DEFAULT 0,
  OperDays_9 INTEGER DEFAULT 0, OperDays_10 INTEGER DEFAULT 0, OperDays_11 INTEGER DEFAULT 0,
  VSDFullLoadEfficiency DOUBLE DEFAULT 0, VSDMinOperatingSpeed DOUBLE DEFAULT 0,
  FanReplacementType1 INTEGER DEFAULT 1, DriveReplacementType1 INTEGER DEFAULT 1,
  ReportMessages TEXT DEFAULT '');

-- One row per fan of a measure (FanProperties.LoadFromDB/SaveToDB): FanNum from 0, Baseline 1 for
-- the existing fan and 0 for the proposed one. The fan at its best-efficiency point: Flow (cfm),
-- TotalStaticPressure (in. w.g.), Efficiency (percent), FanSpeed (rpm); its motor: MotorSize (hp),
-- MotorServiceFactor, MotorEfficiency (percent at full load).
CREATE TABLE FanSystemProperties (ID INTEGER, FanNum INTEGER DEFAULT 0, Baseline INTEGER DEFAULT 0,
  Flow DOUBLE DEFAULT 0, TotalStaticPressure DOUBLE DEFAULT 0, Efficiency DOUBLE DEFAULT 0,
  FanSpeed DOUBLE DEFAULT 0, FanType INTEGER DEFAULT 0, ControlType INTEGER DEFAULT 0,
  DriveType INTEGER DEFAULT 0, MotorSize DOUBLE DEFAULT 0, MotorServiceFactor DOUBLE DEFAULT 0,
  MotorEfficiency DOUBLE DEFAULT 0);

-- One row per operating mode of a measure (OperatingMode.LoadFromDB/SaveToDB), ModeNum from 0:
-- the measured flow (cfm) or power (kW) in AvgOperatingData, the flow estimated from power in
-- EstOperatingData, hours a year, and for daily input the hours a day of each month.
CREATE TABLE FanSystemOperatingMode (ID INTEGER, ModeNum INTEGER DEFAULT 0, Description TEXT DEFAULT '',
  AvgOperatingData DOUBLE DEFAULT 0, EstOperatingData DOUBLE DEFAULT 0, IsOnPeak INTEGER DEFAULT 0,
  HoursPerYear DOUBLE DEFAULT 0,
  Profile_0 DOUBLE DEFAULT 0, Profile_1 DOUBLE DEFAULT 0, Profile_2 DOUBLE DEFAULT 0,
  Profile_3 DOUBLE DEFAULT 0, Profile_4 DOUBLE DEFAULT 0, Profile_5 DOUBLE DEFAULT 0,
  Profile_6 DOUBLE DEFAULT 0, Profile_7 DOUBLE DEFAULT 0, Profile_8 DOUBLE DEFAULT 0,
  Profile_9 DOUBLE DEFAULT 0, Profile_10 DOUBLE DEFAULT 0, Profile_11 DOUBLE DEFAULT 0);

-- The fan, control and drive types, by the IDs of FanProperties.FanTypes, ControlTypes and
-- DriveTypes (the lists of the fan details sheet, FanSystem2).
CREATE TABLE FanSystemFanTypes (ID INTEGER, Name TEXT);
INSERT INTO FanSystemFanTypes VALUES (1, 'Centrifugal - Airfoil');
INSERT INTO FanSystemFanTypes VALUES (2, 'Centrifugal - Backward Inclined');
INSERT INTO FanSystemFanTypes VALUES (3, 'Centrifugal - Forward Curved');
INSERT INTO FanSystemFanTypes VALUES (4, 'Centrifugal - Radial');
INSERT INTO FanSystemFanTypes VALUES (5, 'Axial - Vaneaxial');
INSERT INTO FanSystemFanTypes VALUES (6, 'Axial - Tubeaxial');
INSERT INTO FanSystemFanTypes VALUES (7, 'Axial - Propeller');
CREATE TABLE FanSystemControlTypes (ID INTEGER, Name TEXT);
INSERT INTO FanSystemControlTypes VALUES (1, 'Centrifugal - Outlet Dampers');
INSERT INTO FanSystemControlTypes VALUES (2, 'Centrifugal - Inlet Vanes');
INSERT INTO FanSystemControlTypes VALUES (3, 'Centrifugal - On/Off');
INSERT INTO FanSystemControlTypes VALUES (4, 'Centrifugal - Variable Speed Drive');
INSERT INTO FanSystemControlTypes VALUES (5, 'Axial - Outlet Dampers');
INSERT INTO FanSystemControlTypes VALUES (6, 'Axial - On/Off');
INSERT INTO FanSystemControlTypes VALUES (7, 'Axial - Variable Speed Drive');
CREATE TABLE FanSystemDriveTypes (ID INTEGER, Name TEXT);
INSERT INTO FanSystemDriveTypes VALUES (1, 'Standard V-Belt');
INSERT INTO FanSystemDriveTypes VALUES (2, 'Rubber Chain (Synchronous Belt)');
INSERT INTO FanSystemDriveTypes VALUES (3, 'Direct Drive');

-- Fan curves of each fan type, normalized at the best-efficiency point (BEP) against
-- n = Q / Qbep: static pressure P/Pbep = C1 + C2 n + C3 n^2 + C4 n^3 and static efficiency
-- Eff/Effbep = C5 + C6 n + C7 n^2 + C8 n^3, each 1 at n = 1 (the columns must stay in this order:
-- FanSystemMeasure.GetCurveCoefficients reads C1 to C8 as the 3rd to 10th columns). Least-squares
-- cubics through points read from the typical performance curves of each type in US DOE,
-- "Improving Fan System Performance: A Sourcebook for Industry" (2003), Section 1 (fan types) and
-- AMCA Publication 201, "Fans and Systems": airfoil and backward-inclined fans peak in pressure a
-- little left of the BEP, with the BEP near 60 % of free delivery and power that levels off
-- (non-overloading); forward-curved fans dip left of a flat pressure peak, with the BEP near 45 %
-- of free delivery and power that rises with flow; radial fans have a flat pressure curve and
-- rising power; axial fans have a steep pressure curve, the highest pressure and power towards
-- shut-off, and the BEP near 70 % of free delivery. The efficiency cubics of the centrifugal types
-- also have their maximum at n = 1, and every efficiency cubic is at least 0.25 at n = 0:
-- FanSystemMeasure treats a normalized efficiency below 0.2 as an erroneous fan (ABORT_EXHAUST)
-- and evaluates it at n = 0 when it estimates the flow of a variable-speed fan from power. Valid
-- over about n = 0.2 to the free delivery.
CREATE TABLE FanSystemCurveCoefficients (FanTypeID INTEGER, Name TEXT,
  C1 DOUBLE DEFAULT 0, C2 DOUBLE DEFAULT 0, C3 DOUBLE DEFAULT 0, C4 DOUBLE DEFAULT 0,
  C5 DOUBLE DEFAULT 0, C6 DOUBLE DEFAULT 0, C7 DOUBLE DEFAULT 0, C8 DOUBLE DEFAULT 0);
INSERT INTO FanSystemCurveCoefficients VALUES (1, 'Centrifugal - Airfoil', 1.1475, 0.4383, -0.4272, -0.1586, 0.2889, 0.4252, 1.2828, -0.9969);
INSERT INTO FanSystemCurveCoefficients VALUES (2, 'Centrifugal - Backward Inclined', 1.2024, 0.3259, -0.4652, -0.0631, 0.25, 0.9008, 0.4484, -0.5992);
INSERT INTO FanSystemCurveCoefficients VALUES (3, 'Centrifugal - Forward Curved', 0.7978, 0.4629, -0.161, -0.0997, 0.25, 1.5223, -0.7947, 0.0224);
INSERT INTO FanSystemCurveCoefficients VALUES (4, 'Centrifugal - Radial', 1.1374, -0.2701, 0.7894, -0.6567, 0.3947, -0.0798, 1.9757, -1.2906);
INSERT INTO FanSystemCurveCoefficients VALUES (5, 'Axial - Vaneaxial', 1.9229, -2.2211, 3.0229, -1.7247, 0.2989, -1.2329, 4.9432, -3.0092);
INSERT INTO FanSystemCurveCoefficients VALUES (6, 'Axial - Tubeaxial', 1.8162, -1.7376, 2.2216, -1.3002, 0.25, -0.5369, 3.5915, -2.3046);
INSERT INTO FanSystemCurveCoefficients VALUES (7, 'Axial - Propeller', 2.2009, -1.6871, 1.1739, -0.6877, 0.25, -0.3271, 3.036, -1.9589);

-- Peak (BEP) static efficiency in percent against the fan specific speed
-- Ns = rpm x cfm^0.5 / (in. w.g.)^0.75 (FanSystemMeasure.GetFanEfficiencyBEP):
-- C0 + C1 Ns + C2 Ns^2 + C3 Ns^3 + C4 Ns^4 for MinSpeed <= Ns <= MaxSpeed. Each type peaks at the
-- specific speed where it is usually selected, at the peak static efficiency typical of the type:
-- airfoil 84 % near Ns 45,000, backward-inclined 80 % near 40,000, forward-curved 65 % near 30,000,
-- radial 65 % near 12,000, vaneaxial 80 % near 90,000, tubeaxial 70 % near 110,000, propeller 55 %
-- near 180,000, falling off either side. Efficiencies after the fan-type tables of US DOE,
-- "Improving Fan System Performance: A Sourcebook for Industry" (2003) and the ASHRAE Handbook,
-- HVAC Systems and Equipment, chapter "Fans"; specific-speed ranges after the fan-selection charts
-- by specific speed in the same ASHRAE chapter (Ns in these units is about 24,000 times the
-- dimensionless specific speed).
CREATE TABLE FanSystemSpecificSpeedCoefficients (FanTypeID INTEGER, MinSpeed DOUBLE DEFAULT 0,
  MaxSpeed DOUBLE DEFAULT 0, C0 DOUBLE DEFAULT 0, C1 DOUBLE DEFAULT 0, C2 DOUBLE DEFAULT 0,
  C3 DOUBLE DEFAULT 0, C4 DOUBLE DEFAULT 0);
INSERT INTO FanSystemSpecificSpeedCoefficients VALUES (1, 20000, 80000, 38.64, 0.002016, -2.24e-08, 0, 0);
INSERT INTO FanSystemSpecificSpeedCoefficients VALUES (2, 15000, 75000, 44.16, 0.001792, -2.24e-08, 0, 0);
INSERT INTO FanSystemSpecificSpeedCoefficients VALUES (3, 10000, 60000, 38.0, 0.0018, -3e-08, 0, 0);
INSERT INTO FanSystemSpecificSpeedCoefficients VALUES (4, 4000, 30000, 57.8, 0.0012, -5e-08, 0, 0);
INSERT INTO FanSystemSpecificSpeedCoefficients VALUES (5, 50000, 160000, 39.5, 0.0009, -5e-09, 0, 0);
INSERT INTO FanSystemSpecificSpeedCoefficients VALUES (6, 60000, 200000, 21.6, 0.00088, -4e-09, 0, 0);
INSERT INTO FanSystemSpecificSpeedCoefficients VALUES (7, 80000, 350000, 22.6, 0.00036, -1e-09, 0, 0);

-- Efficiency of a variable frequency drive against its speed (fraction of full speed): Efficiency
-- as a fraction, NormalizedEfficiency relative to full speed. FanSystemMeasure reads the row with
-- the largest SpeedFraction not above the speed, and FanSystem6 shows the SpeedFraction = 1 row as
-- the typical full-load efficiency. From the part-load table of the US DOE Motor Systems Tip Sheet
-- #11, "Adjustable Speed Drive Part-Load Efficiency" (2008), for a 20 hp drive, whose loads of
-- 1.6, 12.5, 25, 42, 50, 75 and 100 % are a fan's speeds of 0.25, 0.50, 0.63, 0.75, 0.79, 0.91
-- and 1 (load = speed^3); the 0.25 value also stands below that speed.
CREATE TABLE FanSystemVSDEfficiency (SpeedFraction DOUBLE, NormalizedEfficiency DOUBLE DEFAULT 0,
  Efficiency DOUBLE DEFAULT 0);
INSERT INTO FanSystemVSDEfficiency VALUES (0, 0.385, 0.373);
INSERT INTO FanSystemVSDEfficiency VALUES (0.25, 0.385, 0.373);
INSERT INTO FanSystemVSDEfficiency VALUES (0.5, 0.905, 0.878);
INSERT INTO FanSystemVSDEfficiency VALUES (0.63, 0.955, 0.926);
INSERT INTO FanSystemVSDEfficiency VALUES (0.75, 0.979, 0.95);
INSERT INTO FanSystemVSDEfficiency VALUES (0.79, 0.984, 0.954);
INSERT INTO FanSystemVSDEfficiency VALUES (0.91, 0.996, 0.966);
INSERT INTO FanSystemVSDEfficiency VALUES (1, 1, 0.97);

-- The measure type (GlobalVars.MeasureType.TYPE_FAN_SYSTEM; sheets 1 to 9) and its incentive rate,
-- the $0.08/kWh of "other" electric measures (see IncentiveRates in Core.sql).
INSERT INTO MeasureTypes VALUES (53, 'Fan System', 9, 9);
INSERT INTO IncentiveRates VALUES (53, 0.08);

-- Tool tips of the fan details sheet.
INSERT INTO ToolTips VALUES ('FanSystem2', 'txtFlow', 'Air flow of the fan at its best-efficiency point, in cfm.');
INSERT INTO ToolTips VALUES ('FanSystem2', 'txtTotalStaticPressure', 'Static pressure of the fan at its best-efficiency point, in inches of water gauge.');
INSERT INTO ToolTips VALUES ('FanSystem2', 'txtEfficiency', 'Static efficiency of the fan at its best-efficiency point, in percent.');
INSERT INTO ToolTips VALUES ('FanSystem2', 'txtFanSpeed', 'Speed of the fan, in rpm.');
INSERT INTO ToolTips VALUES ('FanSystem2', 'cboFanType', 'Type of the fan wheel.');
INSERT INTO ToolTips VALUES ('FanSystem2', 'cboControlType', 'How the fan''s flow is controlled.');
INSERT INTO ToolTips VALUES ('FanSystem2', 'cboDriveType', 'How the motor drives the fan.');
INSERT INTO ToolTips VALUES ('FanSystem2', 'txtMotorSize', 'Rated size of the fan''s motor, in hp.');
INSERT INTO ToolTips VALUES ('FanSystem2', 'txtMotorServiceFactor', 'Service factor on the motor''s nameplate, such as 1.15.');
INSERT INTO ToolTips VALUES ('FanSystem2', 'txtMotorEfficiency', 'Full-load efficiency on the motor''s nameplate, in percent.');
