-- The rapid-closing-door measure (RCDoorsMeasure.vb).
-- RCDoorsMeasure: one row per measure (ID = Measure.ID); Location is a WeatherZone ID.
-- RCDoorsDoorType: one row per door type (DoorNum from 0) and door, the existing one (Existing = 1)
-- or the proposed one (Existing = 0). Width, Height (ft), GapArea (ft²), UFactor and OpenUFactor
-- (Btu/h·ft²·°F), InsideTemp (°F), InsideRH (%), HeaterWatts (W), HeaterFraction (0 to 1),
-- KWPerTon (kW/ton), HoursPerDay, DaysPerWeek, OpeningsPerHour, OpenTime (s per opening), and the
-- far side's monthly OutsideTemp_0..11 (°F) and OutsideRH_0..11 (%) of a door that opens to
-- conditioned space.
CREATE TABLE RCDoorsMeasure (ID INTEGER, Location INTEGER DEFAULT 0, NumDoorTypes INTEGER DEFAULT 0);
CREATE TABLE RCDoorsDoorType (ID INTEGER, DoorNum INTEGER DEFAULT 0, Existing INTEGER DEFAULT 0,
  OpensToConditionedSpace INTEGER DEFAULT 0, Width DOUBLE DEFAULT 0, Height DOUBLE DEFAULT 0,
  GapArea DOUBLE DEFAULT 0, UFactor DOUBLE DEFAULT 0, OpenUFactor DOUBLE DEFAULT 0,
  InsideTemp DOUBLE DEFAULT 0, InsideRH DOUBLE DEFAULT 0, HeaterWatts DOUBLE DEFAULT 0,
  HeaterFraction DOUBLE DEFAULT 0, KWPerTon DOUBLE DEFAULT 0,
  HoursPerDay DOUBLE DEFAULT 0, DaysPerWeek DOUBLE DEFAULT 0, OpeningsPerHour DOUBLE DEFAULT 0,
  OpenTime DOUBLE DEFAULT 0,
  OutsideTemp_0 DOUBLE DEFAULT 0, OutsideTemp_1 DOUBLE DEFAULT 0, OutsideTemp_2 DOUBLE DEFAULT 0,
  OutsideTemp_3 DOUBLE DEFAULT 0, OutsideTemp_4 DOUBLE DEFAULT 0, OutsideTemp_5 DOUBLE DEFAULT 0,
  OutsideTemp_6 DOUBLE DEFAULT 0, OutsideTemp_7 DOUBLE DEFAULT 0, OutsideTemp_8 DOUBLE DEFAULT 0,
  OutsideTemp_9 DOUBLE DEFAULT 0, OutsideTemp_10 DOUBLE DEFAULT 0, OutsideTemp_11 DOUBLE DEFAULT 0,
  OutsideRH_0 DOUBLE DEFAULT 0, OutsideRH_1 DOUBLE DEFAULT 0, OutsideRH_2 DOUBLE DEFAULT 0,
  OutsideRH_3 DOUBLE DEFAULT 0, OutsideRH_4 DOUBLE DEFAULT 0, OutsideRH_5 DOUBLE DEFAULT 0,
  OutsideRH_6 DOUBLE DEFAULT 0, OutsideRH_7 DOUBLE DEFAULT 0, OutsideRH_8 DOUBLE DEFAULT 0,
  OutsideRH_9 DOUBLE DEFAULT 0, OutsideRH_10 DOUBLE DEFAULT 0, OutsideRH_11 DOUBLE DEFAULT 0);

-- GlobalVars.MeasureType.TYPE_RAPID_CLOSE_DOORS.
INSERT INTO MeasureTypes (ID, Name, CalcSheets, MeasuredSheets) VALUES (30, 'Rapid Closing Doors', 5, 5);
-- The AC and refrigeration rate of the 2010-2012 California statewide customized retrofit offering
-- (see IncentiveRates in Core.sql).
INSERT INTO IncentiveRates (MeasureType, Rate) VALUES (30, 0.15);
