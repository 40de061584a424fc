-- Schema of AC.mdb, the program's database (built into the program folder when missing).

CREATE TABLE Racelog (id INTEGER PRIMARY KEY AUTOINCREMENT, datum TEXT, zeit TEXT, zeitstempel TEXT, trackname TEXT, driver TEXT, model TEXT, skin TEXT,
  lapnumber INTEGER DEFAULT 0, laptime TEXT, laptimesec DOUBLE DEFAULT 0, sessiontype TEXT, kumuliert DOUBLE DEFAULT 0, serveralias TEXT);

CREATE TABLE Qualylog (id INTEGER PRIMARY KEY AUTOINCREMENT, datum TEXT, zeit TEXT, zeitstempel TEXT, trackname TEXT, driver TEXT, model TEXT, skin TEXT,
  lapnumber INTEGER DEFAULT 0, laptime TEXT, laptimesec DOUBLE DEFAULT 0, sessiontype TEXT, serveralias TEXT);

CREATE TABLE Trainlog (id INTEGER PRIMARY KEY AUTOINCREMENT, datum TEXT, zeit TEXT, zeitstempel TEXT, trackname TEXT, driver TEXT, model TEXT, skin TEXT,
  lapnumber INTEGER DEFAULT 0, laptime TEXT, laptimesec DOUBLE DEFAULT 0, sessiontype TEXT, serveralias TEXT);

CREATE TABLE Result (id INTEGER PRIMARY KEY AUTOINCREMENT, POS INTEGER DEFAULT 0, driver TEXT, lapscalc INTEGER DEFAULT 0, racetime TEXT, difftext TEXT,
  laps INTEGER DEFAULT 0, fastestlap TEXT, fastestlappos INTEGER DEFAULT 0, fastestqualy TEXT, qualylappos INTEGER DEFAULT 0, server INTEGER DEFAULT 0,
  qposserver INTEGER DEFAULT 0, serverpos INTEGER DEFAULT 0, racetimesec DOUBLE DEFAULT 0, racetimebrutto DOUBLE DEFAULT 0, racetimecalc DOUBLE DEFAULT 0,
  model TEXT, skin TEXT, startzeit TEXT, laptimecalc DOUBLE DEFAULT 0, qualylaps INTEGER DEFAULT 0, startserver TEXT, startdiff DOUBLE DEFAULT 0,
  laps2server INTEGER DEFAULT 0, sec2server DOUBLE DEFAULT 0, sec2winner DOUBLE DEFAULT 0, OVT INTEGER DEFAULT 0, LL INTEGER DEFAULT 0);

CREATE TABLE VersionDB (VERSION INTEGER);
INSERT INTO VersionDB (VERSION) VALUES (1);
