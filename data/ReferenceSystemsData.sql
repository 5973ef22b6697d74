-- Reference systems read by 016_RefSystemDatum; the build turns this script into ReferenceSystemsData.db3.
-- Country tables (named by Countries.IDNAME) hold one row per system, IDs 1..n in row order.
-- ScaleFactor in ppm, rotations in arc-seconds (coordinate frame), WGS 84 to the local datum.
CREATE TABLE Countries(ID INTEGER PRIMARY KEY, NAME TEXT, IDNAME TEXT, Cancel INTEGER);
INSERT INTO Countries VALUES (1,'World','World',0),(2,'Italy','Italy',0);
CREATE TABLE Ellipsoides(ID INTEGER PRIMARY KEY, NAME TEXT, AXIS REAL, FLAT REAL, Cancel INTEGER);
INSERT INTO Ellipsoides VALUES (1,'WGS 84',6378137,298.257223563,0),(2,'GRS 1980',6378137,298.257222101,0)
  ,(3,'International 1924',6378388,297,0),(4,'Bessel 1841',6377397.155,299.1528128,0);
CREATE TABLE Meridians(ID INTEGER PRIMARY KEY, NAME TEXT, Latitude REAL, Cancel INTEGER);
INSERT INTO Meridians VALUES (1,'Greenwich',0,0),(2,'Rome',12.4523333333333,0);
CREATE TABLE Projections(ID INTEGER PRIMARY KEY, NAME TEXT, Cancel INTEGER);
INSERT INTO Projections VALUES (1,'Transverse Mercator',0);
CREATE TABLE World(ID INTEGER PRIMARY KEY, TransformationName TEXT, ProjectionName TEXT, DatumName TEXT, EllipsoidName TEXT
  , MeridianName TEXT, ProjectionNumber INTEGER, Scale REAL, FalseEast REAL, FalseNorth REAL, CentralMeridian REAL
  , LatitudeOrigin REAL, ParallelNorth REAL, ParallelSouth REAL, Azimut REAL, RectG REAL, MeridianOrigin REAL
  , ScaleFactor REAL, Tx REAL, Ty REAL, Tz REAL, Rx REAL, Ry REAL, Rz REAL, Epoch_Year INTEGER, ScaleFactor_Year REAL
  , Tx_Year REAL, Ty_Year REAL, Tz_Year REAL, Rx_Year REAL, Ry_Year REAL, Rz_Year REAL, MajorAxis REAL, Flat REAL
  , MeasureType INTEGER, StatePlane INTEGER, Cancel INTEGER);
CREATE TABLE Italy AS SELECT * FROM World WHERE 0;
-- UTM zones 1N..60N (IDs 1-60) and 1S..60S (IDs 61-120) on WGS 84
WITH RECURSIVE z(n) AS (SELECT 1 UNION ALL SELECT n + 1 FROM z WHERE n < 120)
INSERT INTO World SELECT n, 'Transverse Mercator', 'UTM zone ' || ((n - 1) % 60 + 1) || CASE WHEN n <= 60 THEN 'N' ELSE 'S' END
  , 'WGS 84', 'WGS 84', 'Greenwich', 9807, 0.9996, 500000, CASE WHEN n <= 60 THEN 0 ELSE 10000000 END, ((n - 1) % 60) * 6 - 177
  , 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 6378137, 298.257223563, 9001, 0, 0 FROM z;
-- Italy 5-6 are the ED50 zones of the main list (a stored ED50 system is found there by name); 7-8 (Cancel 1: off the
-- main list) are the same zones for the grids page's two hand-typed ED50 entries, reached by their place in its list;
-- ED50 to WGS 84 (1), EPSG:1133 (DMA TR8350.2, area of use includes Italy): -87, -98, -121 m.
INSERT INTO Italy VALUES
 (1,'Transverse Mercator','Gauss-Boaga Fuso Ovest','Roma 40','International 1924','Greenwich',9807,0.9996,1500000,0,9,0,0,0,0,0,0
  ,11.68,104.1,49.1,9.9,0.971,-2.917,0.714,0,0,0,0,0,0,0,0,6378388,297,9001,0,0)
,(2,'Transverse Mercator','Gauss-Boaga Fuso Est','Roma 40','International 1924','Greenwich',9807,0.9996,2520000,0,15,0,0,0,0,0,0
  ,11.68,104.1,49.1,9.9,0.971,-2.917,0.714,0,0,0,0,0,0,0,0,6378388,297,9001,0,0)
,(3,'Transverse Mercator','UTM zone 32N','ETRS89','GRS 1980','Greenwich',9807,0.9996,500000,0,9,0,0,0,0,0,0
  ,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,6378137,298.257222101,9001,0,0)
,(4,'Transverse Mercator','UTM zone 33N','ETRS89','GRS 1980','Greenwich',9807,0.9996,500000,0,15,0,0,0,0,0,0
  ,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,6378137,298.257222101,9001,0,0)
,(5,'Transverse Mercator','UTM zone 32N','ED50','International 1924','Greenwich',9807,0.9996,500000,0,9,0,0,0,0,0,0
  ,0,87,98,121,0,0,0,0,0,0,0,0,0,0,0,6378388,297,9001,0,0)
,(6,'Transverse Mercator','UTM zone 33N','ED50','International 1924','Greenwich',9807,0.9996,500000,0,15,0,0,0,0,0,0
  ,0,87,98,121,0,0,0,0,0,0,0,0,0,0,0,6378388,297,9001,0,0)
,(7,'Transverse Mercator','UTM zone 32N','ED50','International 1924','Greenwich',9807,0.9996,500000,0,9,0,0,0,0,0,0
  ,0,87,98,121,0,0,0,0,0,0,0,0,0,0,0,6378388,297,9001,0,1)
,(8,'Transverse Mercator','UTM zone 33N','ED50','International 1924','Greenwich',9807,0.9996,500000,0,15,0,0,0,0,0,0
  ,0,87,98,121,0,0,0,0,0,0,0,0,0,0,0,6378388,297,9001,0,1)
,(9,'Grigliati IGM','','','International 1924','Greenwich',0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,6378388,297,9001,0,0)
,(10,'Catasto','','','Bessel 1841','Greenwich',0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,6377397.155,299.1528128,9001,0,0);
