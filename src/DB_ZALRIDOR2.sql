-- Schema of the logger's database (DB_ZALRIDOR2.sdf). Text keys ignore trailing spaces, and the
-- distances typed in refuse text that is not a number, as in SQL Server CE.
create table Site (
  SiteCode nvarchar(6) collate rtrim primary key,
  SiteName nvarchar(50),
  Operator nvarchar(20),
  Boreholes smallint);

create table Borehole (
  SiteCode nvarchar(6) collate rtrim,
  BoreholeNo nvarchar(6) collate rtrim,
  StartDepth numeric(8,2) check (typeof(StartDepth) <> 'text'),
  TubeLength numeric(8,2) check (typeof(TubeLength) <> 'text'),
  Interval smallint,
  A0Dir nvarchar(10),
  Units nchar(1),
  Operator nvarchar(20),
  ReadOK nchar(1),
  CurrentDir smallint,
  ZeroReading numeric(12,6),
  NoOfRefs smallint,
  Ref1 numeric(12,6),
  Ref2 numeric(12,6),
  Ref3 numeric(12,6),
  primary key (SiteCode, BoreholeNo));

create table Reading (
  SiteCode nvarchar(6) collate rtrim,
  ProbeNo smallint,
  BoreholeNo nvarchar(6) collate rtrim,
  ReadingNo smallint,
  A0Reading numeric(12,6),
  A180Reading numeric(12,6),
  B0Reading numeric(12,6),
  B180Reading numeric(12,6),
  Temperature smallint,
  ReadingDate nvarchar(25) collate rtrim,
  Operator nvarchar(20),
  Downloaded nchar(1),
  RealDate datetime,
  Depth numeric(8,2));

-- reloadReadings reads "select *" and takes A0Reading by its ordinal, 8.
create table ReadingBackup (
  SiteCode nvarchar(6) collate rtrim,
  ProbeNo smallint,
  BoreholeNo nvarchar(6) collate rtrim,
  ReadingNo smallint,
  Temperature smallint,
  ReadingDate nvarchar(25) collate rtrim,
  Operator nvarchar(20),
  RealDate datetime,
  A0Reading numeric(12,6),
  A180Reading numeric(12,6),
  B0Reading numeric(12,6),
  B180Reading numeric(12,6));

create table Refs (
  SiteCode nvarchar(6) collate rtrim,
  BoreholeNo nvarchar(6) collate rtrim,
  ReadingDate nvarchar(25) collate rtrim,
  NoOfRefs smallint,
  Ref1 numeric(12,6),
  Ref2 numeric(12,6),
  Ref3 numeric(12,6));

create table Calibration (
  ProbeNo smallint,
  Operator nvarchar(3),
  Samples smallint,
  Units nchar(1),
  CalDate datetime);
