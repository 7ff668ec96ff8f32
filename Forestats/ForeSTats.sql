-- Schema of ForeSTats.mdb (an SQLite file here; see README), with the rows the program cannot run
-- without. Access types appear as SQLite declared types: Text(n) VARCHAR(n), Memo TEXT, Long INTEGER,
-- AutoNumber INTEGER PRIMARY KEY AUTOINCREMENT, Double DOUBLE, Yes/No BIT, Date/Time DATETIME.
-- Dates are stored as 'yyyy-mm-dd hh:mm:ss'. Column order matters: the program sorts by position.
CREATE TABLE Surveyor (ID INTEGER PRIMARY KEY AUTOINCREMENT, LastName VARCHAR(50), FirstName VARCHAR(50), AddressLine1 VARCHAR(50), AddressLine2 VARCHAR(50), City VARCHAR(50), State VARCHAR(2), PostalCode VARCHAR(10), Phone VARCHAR(20), EMailAddress VARCHAR(50));
CREATE TABLE States (Abbreviation VARCHAR(2) PRIMARY KEY, Name VARCHAR(50), USA BIT);
CREATE TABLE Species (Code VARCHAR(4) PRIMARY KEY, Description VARCHAR(50), TaperFactor INTEGER);
CREATE TABLE UnitOfMeasure (ID INTEGER PRIMARY KEY AUTOINCREMENT, FormulaCode INTEGER, Metric BIT);
CREATE TABLE UnitOfMeasureUserDefined (StandingTree BIT, DBH INTEGER, Length DOUBLE, Volume INTEGER);
CREATE TABLE UnitOfMeasureUserDefinedDisplay ("16ft" BIT, DisplayName VARCHAR(50));
CREATE TABLE TreeClasses (ClassID VARCHAR(10) PRIMARY KEY, Description VARCHAR(50), DeductionPercentage DOUBLE, Timber BIT);
CREATE TABLE Prisms (PrismFactor INTEGER PRIMARY KEY, PlotRadius DOUBLE);
CREATE TABLE Slopes (Slope INTEGER PRIMARY KEY, Factor DOUBLE);
CREATE TABLE Practices (PracticeID INTEGER PRIMARY KEY AUTOINCREMENT, Practice VARCHAR(50));
CREATE TABLE LandOwners (Name VARCHAR(50), AddressLine1 VARCHAR(50), AddressLine2 VARCHAR(50), City VARCHAR(50), State VARCHAR(2), PostalCode VARCHAR(10), Phone VARCHAR(20), EMailAddress VARCHAR(50), Created DATETIME PRIMARY KEY, LastUpdate DATETIME);
CREATE TABLE Properties (State VARCHAR(2), County VARCHAR(50), Township VARCHAR(50), Range VARCHAR(50), Section VARCHAR(50), Description TEXT, LandOwner DATETIME, Created DATETIME PRIMARY KEY, LastUpdate DATETIME, Timber BIT);
CREATE TABLE Stands (Description TEXT, Acreage DOUBLE, ReadingDate DATETIME, PrismFactor INTEGER, Slope INTEGER, GPS VARCHAR(50), Created DATETIME PRIMARY KEY, LastUpdate DATETIME, Property DATETIME, StandingTree BIT, Name VARCHAR(50), PracticeID INTEGER, PracticeYear VARCHAR(4));
CREATE TABLE Plots (Notes TEXT, Stand DATETIME, Created DATETIME PRIMARY KEY, LastUpdate DATETIME);
CREATE TABLE Trees (SpeciesCode VARCHAR(4), ClassID VARCHAR(255), DBH INTEGER, Length DOUBLE, TenYear VARCHAR(10), Quantity INTEGER, TaperFactor INTEGER, Plot DATETIME, Created DATETIME, LastUpdate DATETIME, TreeID INTEGER, PRIMARY KEY (Created, TreeID));
CREATE TABLE TreesCalc (Created DATETIME, TreeID INTEGER, TreeCount DOUBLE, BasalArea DOUBLE, Volume DOUBLE, NumberOfPlots INTEGER, "2InchDiameter" INTEGER, AveDiameterBySpecies DOUBLE, AveDiameterByClass DOUBLE, AveDiameterByClassSpecies DOUBLE, Weighted DOUBLE, TotalNo DOUBLE, TotalNoByClass DOUBLE);
CREATE TABLE TreesCalcTimber (Created DATETIME, TreeID INTEGER, ClassID VARCHAR(10), Split DOUBLE, Volume DOUBLE, TreeVolume DOUBLE);
CREATE TABLE PrincipalMeridian (State VARCHAR(2), County VARCHAR(50), Township VARCHAR(50), Range VARCHAR(50));
CREATE TABLE License (ID INTEGER PRIMARY KEY AUTOINCREMENT, Keycode VARCHAR(255), Resolution VARCHAR(50), Location VARCHAR(50));
CREATE TABLE EULA (ID INTEGER PRIMARY KEY AUTOINCREMENT, Accepted DATETIME);
CREATE TABLE CurrentSelection (LandOwner DATETIME, Property DATETIME, Stand DATETIME, Plot DATETIME, Tree DATETIME);
CREATE TABLE Version (Version VARCHAR(10), Updated DATETIME);
INSERT INTO States (Abbreviation, Name, USA) VALUES
('AL','Alabama',1),
('AK','Alaska',1),
('AZ','Arizona',1),
('AR','Arkansas',1),
('CA','California',1),
('CO','Colorado',1),
('CT','Connecticut',1),
('DE','Delaware',1),
('DC','District of Columbia',1),
('FL','Florida',1),
('GA','Georgia',1),
('HI','Hawaii',1),
('ID','Idaho',1),
('IL','Illinois',1),
('IN','Indiana',1),
('IA','Iowa',1),
('KS','Kansas',1),
('KY','Kentucky',1),
('LA','Louisiana',1),
('ME','Maine',1),
('MD','Maryland',1),
('MA','Massachusetts',1),
('MI','Michigan',1),
('MN','Minnesota',1),
('MS','Mississippi',1),
('MO','Missouri',1),
('MT','Montana',1),
('NE','Nebraska',1),
('NV','Nevada',1),
('NH','New Hampshire',1),
('NJ','New Jersey',1),
('NM','New Mexico',1),
('NY','New York',1),
('NC','North Carolina',1),
('ND','North Dakota',1),
('OH','Ohio',1),
('OK','Oklahoma',1),
('OR','Oregon',1),
('PA','Pennsylvania',1),
('RI','Rhode Island',1),
('SC','South Carolina',1),
('SD','South Dakota',1),
('TN','Tennessee',1),
('TX','Texas',1),
('UT','Utah',1),
('VT','Vermont',1),
('VA','Virginia',1),
('WA','Washington',1),
('WV','West Virginia',1),
('WI','Wisconsin',1),
('WY','Wyoming',1),
('AB','Alberta',0),
('BC','British Columbia',0),
('MB','Manitoba',0),
('NB','New Brunswick',0),
('NL','Newfoundland and Labrador',0),
('NS','Nova Scotia',0),
('NT','Northwest Territories',0),
('NU','Nunavut',0),
('ON','Ontario',0),
('PE','Prince Edward Island',0),
('QC','Quebec',0),
('SK','Saskatchewan',0),
('YT','Yukon',0);
INSERT INTO Prisms (PrismFactor, PlotRadius) VALUES (5,3.889), (10,2.75), (15,2.245), (20,1.944), (25,1.739), (30,1.588), (40,1.375);
INSERT INTO Slopes (Slope, Factor) VALUES (0,1.0), (10,1.005), (20,1.02), (30,1.044), (40,1.077), (50,1.118), (60,1.166), (70,1.221), (80,1.281), (90,1.345), (100,1.414);
INSERT INTO Version (Version, Updated) VALUES ('2.021', '2006-01-01 00:00:00');
