-- Project database of GardaTro: the distribution boxes and circuits that ElecSystemEditor reads and saves.
-- The build loads this file with sqlite3 into Data/ProjectDB.sdf, an empty database that a host copies
-- to a new project's ProjDB.tmp. Declared types follow SQL Server Compact (see SystemDB.sql).
-- A box's ID is given by the database (INTEGER PRIMARY KEY: the largest ID plus one);
-- a circuit's ID is written by the editor (box ID * 1000 + n).

CREATE TABLE Az_Elec_PowerBox (ID INTEGER PRIMARY KEY, Name nvarchar(50) NOT NULL, Width int NOT NULL, Height int NOT NULL, Thickness int NOT NULL, Speciality nvarchar(20) NOT NULL, KindProjId tinyint NOT NULL, IsDelete bit NOT NULL DEFAULT 0);

CREATE TABLE Az_Elec_Circuit (ID int NOT NULL PRIMARY KEY, Pid int NOT NULL, CircuitCode nvarchar(50) NOT NULL,
  LineCode1 nvarchar(20) NOT NULL, LineDiameter1 nvarchar(20) NOT NULL, LineCount1 tinyint NOT NULL, IsCombine1 bit NOT NULL,
  LineCode2 nvarchar(20) NULL, LineDiameter2 nvarchar(20) NULL, LineCount2 tinyint NULL, IsCombine2 bit NULL,
  LayType nvarchar(50) NOT NULL, DuctCode nvarchar(20) NOT NULL, DuctDiameter int NOT NULL, SystemType nvarchar(20) NOT NULL,
  LoadName nvarchar(100) NOT NULL, LineType nvarchar(20) NOT NULL, Reserve float NULL, SlackFactor float NULL,
  IsUseSlack bit NOT NULL, IsDelete bit NOT NULL DEFAULT 0);
