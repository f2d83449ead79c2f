-- The project tables and settings of the SPC2011 databases (blank2011.mdb, working2011.mdb; the
-- program makes spc2011.mdb from blank2011.mdb). Numbers default to 0, since the code reads them
-- with CDbl and CInt, which refuse NULL.

-- GlobalVars' messages and settings. Rows 1 to 4 are the default messages that an upgrade
-- replaces; an upgrade copies the template's rows by ID. The InstanceId and the settings that
-- SaveGlobalVars writes have no ID, so an upgrade neither deletes nor replaces them.
CREATE TABLE Messages (ID INTEGER, Code TEXT, Message TEXT);
INSERT INTO Messages VALUES (1, 'DatabaseVersion', '1.0.0');
INSERT INTO Messages VALUES (NULL, 'InstanceId', '');
INSERT INTO Messages VALUES (NULL, 'DefaultUtility', '0');
INSERT INTO Messages VALUES (NULL, 'DefaultProgramType', '0');
INSERT INTO Messages VALUES (NULL, 'DefaultIncentiveProgram', '0');
INSERT INTO Messages VALUES (NULL, 'ScreenPlacement', '');
INSERT INTO Messages VALUES (NULL, 'DoNotAskStartupQuestions', 'False');
INSERT INTO Messages VALUES (NULL, 'Restarting', 'False');

CREATE TABLE Project (ID INTEGER, SponsorID INTEGER DEFAULT 0, Name TEXT DEFAULT '',
  IncludePaybackCalc INTEGER DEFAULT 0, ElectricRate DOUBLE DEFAULT 0);
CREATE TABLE Sponsor (ID INTEGER, ProjectID INTEGER DEFAULT 0, Name TEXT DEFAULT '');
CREATE TABLE Site (ID INTEGER, ProjectID INTEGER DEFAULT 0, Name TEXT DEFAULT '');
CREATE TABLE Measure (ID INTEGER, SiteID INTEGER DEFAULT 0, Name TEXT DEFAULT '',
  MeasureType INTEGER DEFAULT 0, InstallType INTEGER DEFAULT 0, CalcMethod INTEGER DEFAULT 0,
  Cost DOUBLE DEFAULT 0, Complete INTEGER DEFAULT 0,
  BaselineKW DOUBLE DEFAULT 0, BaselineKWh DOUBLE DEFAULT 0, BaselineTherm DOUBLE DEFAULT 0,
  BaselineHours DOUBLE DEFAULT 0, BaselineHoursFL DOUBLE DEFAULT 0,
  ProposedKW DOUBLE DEFAULT 0, ProposedKWh DOUBLE DEFAULT 0, ProposedTherm DOUBLE DEFAULT 0,
  ProposedHours DOUBLE DEFAULT 0, ProposedHoursFL DOUBLE DEFAULT 0,
  SavedKW DOUBLE DEFAULT 0, SavedKWh DOUBLE DEFAULT 0, SavedTherm DOUBLE DEFAULT 0,
  Incentive DOUBLE DEFAULT 0, YearBuilt INTEGER DEFAULT 0, YearRebuilt INTEGER DEFAULT 0,
  Life INTEGER DEFAULT 0, RemainingLife INTEGER DEFAULT 0, EarlyRetirement INTEGER DEFAULT 0,
  EarlyRetirementKWh DOUBLE DEFAULT 0, EarlyRetirementTherm DOUBLE DEFAULT 0,
  EarlyRetirementBonus DOUBLE DEFAULT 0, StandardKW DOUBLE DEFAULT 0,
  StandardKWh DOUBLE DEFAULT 0, StandardTherm DOUBLE DEFAULT 0);

-- Measure types by GlobalVars.MeasureType value, with their number of sheets.
CREATE TABLE MeasureTypes (ID INTEGER, Name TEXT, CalcSheets INTEGER DEFAULT 0, MeasuredSheets INTEGER DEFAULT 0);

-- $/kWh by measure type. Rates of the 2010-2012 California statewide customized retrofit
-- offering: $0.08/kWh for "other" electric measures, $0.15/kWh for AC and refrigeration.
CREATE TABLE IncentiveRates (MeasureType INTEGER, Rate DOUBLE DEFAULT 0);

-- The sheets' tool tips, required inputs and missing-data marks.
CREATE TABLE ToolTips (FormName TEXT, ControlName TEXT, ToolTip TEXT);
INSERT INTO ToolTips VALUES ('FanSystem6', 'cbxFanReplacement', 'Tick when the fan itself is replaced.');
INSERT INTO ToolTips VALUES ('FanSystem6', 'cbxMotorReplacement', 'Tick when the fan''s motor is replaced.');
INSERT INTO ToolTips VALUES ('FanSystem6', 'cbxVFDReplacement', 'Tick when a variable frequency drive is added.');
INSERT INTO ToolTips VALUES ('FanSystem6', 'cbxRubberChainDriveReplacement', 'Tick when the belt drive is replaced by a rubber chain drive.');
INSERT INTO ToolTips VALUES ('FanSystem6', 'txtFullLoadEfficiency', 'Efficiency of the variable frequency drive at full load, in percent.');
INSERT INTO ToolTips VALUES ('FanSystem6', 'txtMinOperatingSpeed', 'Minimum operating speed of the variable speed drive, in percent of full speed.');
CREATE TABLE RequiredFields (FormName TEXT, ControlName TEXT, Label TEXT);
CREATE TABLE MissingData (FormName TEXT, ID INTEGER, FormType INTEGER);
