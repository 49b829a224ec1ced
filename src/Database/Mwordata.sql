-- Mwordata: the component catalogue (Connessioni.DaiConnessioneMetalWork and
-- DaiConnessioneCalreVan, Database\Mwordata.mdb). SQL text that SQLite runs; the OLE DB
-- replacement in stubs/ builds the database from it. Tables ending in I hold Italian text, in E
-- English; the rest are shared. Numbers are NOT NULL, text ignores case as Jet's does. Several
-- readers take columns by position: keep the column order.

BEGIN;

-- Families: id, code (families are grouped by code prefix), description, kind ('CC' configurable
-- cylinder or group element, 'CV' configurable valve), component kind, pictures.
CREATE TABLE D1I (
  ID_FAM INTEGER NOT NULL DEFAULT 0,
  COD_IND TEXT COLLATE NOCASE,
  DESCRI TEXT COLLATE NOCASE,
  TIPOFAM TEXT COLLATE NOCASE,
  TIPO_COMP TEXT COLLATE NOCASE,
  PATH_BITMAP TEXT COLLATE NOCASE,
  FILE_BITMAP TEXT COLLATE NOCASE,
  PATH_VECT TEXT COLLATE NOCASE,
  FILE_VECT TEXT COLLATE NOCASE
);
CREATE TABLE D1E (
  ID_FAM INTEGER NOT NULL DEFAULT 0,
  COD_IND TEXT COLLATE NOCASE,
  DESCRI TEXT COLLATE NOCASE,
  TIPOFAM TEXT COLLATE NOCASE,
  TIPO_COMP TEXT COLLATE NOCASE,
  PATH_BITMAP TEXT COLLATE NOCASE,
  FILE_BITMAP TEXT COLLATE NOCASE,
  PATH_VECT TEXT COLLATE NOCASE,
  FILE_VECT TEXT COLLATE NOCASE
);

-- Articles of each family.
CREATE TABLE BD1 (
  ID_FAM INTEGER NOT NULL DEFAULT 0,
  ID_ART INTEGER NOT NULL DEFAULT 0,
  COD_IND TEXT COLLATE NOCASE
);

-- Article data: code, short and long description, EAN, packing, unit.
CREATE TABLE B00I (
  ID_ART INTEGER NOT NULL DEFAULT 0,
  COD_ART TEXT COLLATE NOCASE,
  DESCRI TEXT COLLATE NOCASE,
  DESCRI_LUNGA TEXT COLLATE NOCASE,
  COD_EAN TEXT COLLATE NOCASE,
  Q_INT REAL NOT NULL DEFAULT 0,
  Q_ORD REAL NOT NULL DEFAULT 0,
  UMI TEXT COLLATE NOCASE
);
CREATE TABLE B00E (
  ID_ART INTEGER NOT NULL DEFAULT 0,
  COD_ART TEXT COLLATE NOCASE,
  DESCRI TEXT COLLATE NOCASE,
  DESCRI_LUNGA TEXT COLLATE NOCASE,
  COD_EAN TEXT COLLATE NOCASE,
  Q_INT REAL NOT NULL DEFAULT 0,
  Q_ORD REAL NOT NULL DEFAULT 0,
  UMI TEXT COLLATE NOCASE
);

-- Article features: one row per article and item (H1x), the value as text.
CREATE TABLE BH1I (
  ID_ART INTEGER NOT NULL DEFAULT 0,
  ID_ITEM INTEGER NOT NULL DEFAULT 0,
  VALORE TEXT COLLATE NOCASE
);
CREATE TABLE BH1E (
  ID_ART INTEGER NOT NULL DEFAULT 0,
  ID_ITEM INTEGER NOT NULL DEFAULT 0,
  VALORE TEXT COLLATE NOCASE
);

-- Feature names and units.
CREATE TABLE H1I (
  ID_ITEM INTEGER NOT NULL DEFAULT 0,
  TITOLO TEXT COLLATE NOCASE,
  [UNITA DI MISURA] TEXT COLLATE NOCASE
);
CREATE TABLE H1E (
  ID_ITEM INTEGER NOT NULL DEFAULT 0,
  TITOLO TEXT COLLATE NOCASE,
  [UNITA DI MISURA] TEXT COLLATE NOCASE
);

-- Configurable series: the series of a family (ID_ITEM = ID_FAM, ID_FILE 'D01').
CREATE TABLE Kbd (
  ID_ITEM INTEGER NOT NULL DEFAULT 0,
  ID_FILE TEXT COLLATE NOCASE,
  ID_SERIE INTEGER NOT NULL DEFAULT 0
);

-- Series names: code and description.
CREATE TABLE K1I (
  ID_SERIE INTEGER NOT NULL DEFAULT 0,
  CODICE TEXT COLLATE NOCASE,
  DESCRIZIONE TEXT COLLATE NOCASE
);
CREATE TABLE K1E (
  ID_SERIE INTEGER NOT NULL DEFAULT 0,
  CODICE TEXT COLLATE NOCASE,
  DESCRIZIONE TEXT COLLATE NOCASE
);

-- Attributes of a series, in code order: length of their code segment and fill character.
CREATE TABLE Kl1 (
  ID_SERIE INTEGER NOT NULL DEFAULT 0,
  ID_ATTR INTEGER NOT NULL DEFAULT 0,
  ORDINE INTEGER NOT NULL DEFAULT 0,
  LUNGHEZZA SMALLINT NOT NULL DEFAULT 0,
  FIL_CHR TEXT COLLATE NOCASE
);

-- Attribute names; DATO_VARIABILE: the value is typed in (within SUB_CODICE "min,max,step").
CREATE TABLE L1I (
  ID_ATTR INTEGER NOT NULL DEFAULT 0,
  TITOLO TEXT COLLATE NOCASE,
  DATO_VARIABILE BOOLEAN NOT NULL DEFAULT 0
);
CREATE TABLE L1E (
  ID_ATTR INTEGER NOT NULL DEFAULT 0,
  TITOLO TEXT COLLATE NOCASE,
  DATO_VARIABILE BOOLEAN NOT NULL DEFAULT 0
);

-- Values an attribute may take in a series.
CREATE TABLE KLM (
  ID_SERIE INTEGER NOT NULL DEFAULT 0,
  ID_ATTR INTEGER NOT NULL DEFAULT 0,
  ID_VALORE INTEGER NOT NULL DEFAULT 0
);

-- Attribute values: code segment, range "min,max,step" for typed-in values, description.
CREATE TABLE M1I (
  ID_ATTR INTEGER NOT NULL DEFAULT 0,
  ID_VALORE INTEGER NOT NULL DEFAULT 0,
  CODICE TEXT COLLATE NOCASE,
  SUB_CODICE TEXT COLLATE NOCASE,
  DESCRIZIONE TEXT COLLATE NOCASE
);
CREATE TABLE M1E (
  ID_ATTR INTEGER NOT NULL DEFAULT 0,
  ID_VALORE INTEGER NOT NULL DEFAULT 0,
  CODICE TEXT COLLATE NOCASE,
  SUB_CODICE TEXT COLLATE NOCASE,
  DESCRIZIONE TEXT COLLATE NOCASE
);

-- Value links: ID_VALORE of ID_ATTR and ID_VALORE_LINK of ID_ATTR_LINK don't go together.
CREATE TABLE KLM2 (
  ID_SERIE INTEGER NOT NULL DEFAULT 0,
  ID_ATTR INTEGER NOT NULL DEFAULT 0,
  ID_VALORE INTEGER NOT NULL DEFAULT 0,
  ID_ATTR_LINK INTEGER NOT NULL DEFAULT 0,
  ID_VALORE_LINK INTEGER NOT NULL DEFAULT 0
);

-- Documents of a family (ID_LEGAME = ID_FAM).
CREATE TABLE CD1I (
  ID_LEGAME INTEGER NOT NULL DEFAULT 0,
  ID_DATO INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE CD1E (
  ID_LEGAME INTEGER NOT NULL DEFAULT 0,
  ID_DATO INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE C00 (
  ID_DATO INTEGER NOT NULL DEFAULT 0,
  TIPO_FILE TEXT COLLATE NOCASE,
  PATH_FILE TEXT COLLATE NOCASE,
  NOME_FILE TEXT COLLATE NOCASE,
  TITOLO TEXT COLLATE NOCASE
);

-- Symbols of a series, and of a series for given attribute values (0 = attribute not used).
CREATE TABLE SIM_SERIE (
  ID_SERIE INTEGER NOT NULL DEFAULT 0,
  ID_ATT1 INTEGER NOT NULL DEFAULT 0,
  ID_ATT2 INTEGER NOT NULL DEFAULT 0,
  ID_ATT3 INTEGER NOT NULL DEFAULT 0,
  PATH TEXT COLLATE NOCASE NOT NULL DEFAULT '',
  FILE TEXT COLLATE NOCASE NOT NULL DEFAULT '',
  PATH_E TEXT COLLATE NOCASE NOT NULL DEFAULT '',
  FILE_E TEXT COLLATE NOCASE NOT NULL DEFAULT ''
);
CREATE TABLE SIM_CONFIGURA (
  ID_SERIE INTEGER NOT NULL DEFAULT 0,
  ID_ATT1 INTEGER NOT NULL DEFAULT 0,
  ID_VAL1 INTEGER NOT NULL DEFAULT 0,
  ID_ATT2 INTEGER NOT NULL DEFAULT 0,
  ID_VAL2 INTEGER NOT NULL DEFAULT 0,
  ID_ATT3 INTEGER NOT NULL DEFAULT 0,
  ID_VAL3 INTEGER NOT NULL DEFAULT 0,
  PATH TEXT COLLATE NOCASE NOT NULL DEFAULT '',
  FILE TEXT COLLATE NOCASE NOT NULL DEFAULT '',
  PATH_E TEXT COLLATE NOCASE NOT NULL DEFAULT '',
  FILE_E TEXT COLLATE NOCASE NOT NULL DEFAULT ''
);

-- Rows

-- Families
INSERT INTO D1I VALUES
(101,'0101','Cilindri ISO 15552',NULL,NULL,NULL,NULL,NULL,NULL),
(102,'0102','Minicilindri ISO 6432',NULL,NULL,NULL,NULL,NULL,NULL),
(103,'0103','Cilindri compatti configurabili','CC',NULL,NULL,'cilindro.bmp',NULL,NULL),
(201,'0201','Valvole elettropneumatiche',NULL,NULL,NULL,NULL,NULL,NULL),
(202,'0202','Valvole pneumatiche',NULL,NULL,NULL,NULL,NULL,NULL),
(203,'0401','EB 80 valvole su base',NULL,NULL,NULL,NULL,NULL,NULL),
(501,'051001','Filtri serie Modulare',NULL,NULL,NULL,NULL,NULL,NULL),
(502,'051002','Regolatori serie Modulare',NULL,NULL,NULL,NULL,NULL,NULL),
(503,'051003','Lubrificatori serie Modulare',NULL,NULL,NULL,NULL,NULL,NULL),
(504,'051004','Filtri regolatori serie Modulare',NULL,NULL,NULL,NULL,NULL,NULL),
(511,'052001','Filtri regolatori serie Compatto',NULL,NULL,NULL,NULL,NULL,NULL),
(512,'052002','Lubrificatori serie Compatto',NULL,NULL,NULL,NULL,NULL,NULL),
(520,'05100101','Gruppi filtro configurabili serie Modulare','CC','g',NULL,NULL,NULL,NULL);
INSERT INTO D1E VALUES
(101,'0101','ISO 15552 cylinders',NULL,NULL,NULL,NULL,NULL,NULL),
(102,'0102','ISO 6432 mini cylinders',NULL,NULL,NULL,NULL,NULL,NULL),
(103,'0103','Configurable compact cylinders','CC',NULL,NULL,'cilindro.bmp',NULL,NULL),
(201,'0201','Electro-pneumatic valves',NULL,NULL,NULL,NULL,NULL,NULL),
(202,'0202','Pneumatic valves',NULL,NULL,NULL,NULL,NULL,NULL),
(203,'0401','EB 80 valves on base',NULL,NULL,NULL,NULL,NULL,NULL),
(501,'051001','Modulare series filters',NULL,NULL,NULL,NULL,NULL,NULL),
(502,'051002','Modulare series regulators',NULL,NULL,NULL,NULL,NULL,NULL),
(503,'051003','Modulare series lubricators',NULL,NULL,NULL,NULL,NULL,NULL),
(504,'051004','Modulare series filter regulators',NULL,NULL,NULL,NULL,NULL,NULL),
(511,'052001','Compatto series filter regulators',NULL,NULL,NULL,NULL,NULL,NULL),
(512,'052002','Compatto series lubricators',NULL,NULL,NULL,NULL,NULL,NULL),
(520,'05100101','Modulare series configurable filter units','CC','g',NULL,NULL,NULL,NULL);

-- Articles
INSERT INTO BD1 VALUES
(101,4001,'0101'),
(101,4002,'0101'),
(101,4003,'0101'),
(101,4004,'0101'),
(101,4005,'0101'),
(101,4006,'0101'),
(102,4101,'0102'),
(102,4102,'0102'),
(201,2001,'0201'),
(201,2002,'0201'),
(201,2003,'0201'),
(201,2004,'0201'),
(202,2101,'0202'),
(203,3001,'0401'),
(203,3002,'0401'),
(203,3003,'0401'),
(203,3004,'0401'),
(501,5001,'051001'),
(501,5002,'051001'),
(502,5011,'051002'),
(502,5012,'051002'),
(503,5021,'051003'),
(503,5022,'051003'),
(504,5031,'051004'),
(504,5032,'051004'),
(511,5101,'052001'),
(512,5111,'052002');
INSERT INTO B00I VALUES
(4001,'CL32-200A','Cilindro Ø32x200','Cilindro ISO 15552 Ø32 corsa 200 ammortizzato','2000000004001',1,1,'PZ'),
(4002,'CL40-200A','Cilindro Ø40x200','Cilindro ISO 15552 Ø40 corsa 200 ammortizzato','2000000004002',1,1,'PZ'),
(4003,'CL50-200A','Cilindro Ø50x200','Cilindro ISO 15552 Ø50 corsa 200 ammortizzato','2000000004003',1,1,'PZ'),
(4004,'CL50-100A','Cilindro Ø50x100','Cilindro ISO 15552 Ø50 corsa 100 ammortizzato','2000000004004',1,1,'PZ'),
(4005,'CL50-200N','Cilindro Ø50x200','Cilindro ISO 15552 Ø50 corsa 200 non ammortizzato','2000000004005',1,1,'PZ'),
(4006,'CL63-200A','Cilindro Ø63x200','Cilindro ISO 15552 Ø63 corsa 200 ammortizzato','2000000004006',1,1,'PZ'),
(4101,'MC20-200N','Cilindro Ø20x200','Cilindro ISO 6432 Ø20 corsa 200 non ammortizzato','2000000004101',1,1,'PZ'),
(4102,'MC25-200A','Cilindro Ø25x200','Cilindro ISO 6432 Ø25 corsa 200 ammortizzato','2000000004102',1,1,'PZ'),
(2001,'VE52M-18','Elettrovalvola 5/2 G1/8','Elettrovalvola 5/2 monostabile, attacchi G1/8, 24 V DC','2000000002001',1,1,'PZ'),
(2002,'VE52M-14','Elettrovalvola 5/2 G1/4','Elettrovalvola 5/2 monostabile, attacchi G1/4, 24 V DC','2000000002002',1,1,'PZ'),
(2003,'VE52M-M5','Elettrovalvola 5/2 M5','Elettrovalvola 5/2 monostabile, attacchi M5, 24 V DC','2000000002003',1,1,'PZ'),
(2004,'VE32NC-18','Elettrovalvola 3/2 NC G1/8','Elettrovalvola 3/2 normalmente chiusa, attacchi G1/8, 24 V DC','2000000002004',1,1,'PZ'),
(2101,'VP52-14','Valvola pneumatica 5/2 G1/4','Valvola 5/2 a comando pneumatico, attacchi G1/4','2000000002101',1,1,'PZ'),
(3001,'EB80-52M','EB 80 elettrovalvola 5/2','Elettrovalvola 5/2 monostabile 24 V DC','2000000003001',1,1,'PZ'),
(3002,'EB80-32NC','EB 80 elettrovalvola 3/2 NC','Elettrovalvola 3/2 NC normalmente chiusa 24 V DC','2000000003002',1,1,'PZ'),
(3003,'EB80-53CC','EB 80 elettrovalvola 5/3 CC','Elettrovalvola 5/3 CC centri chiusi 24 V DC','2000000003003',1,1,'PZ'),
(3004,'EB80-V3V','EB 80 valvola sezionatrice','Valvola sezionatrice V3V 3/2 NC 24 V DC','2000000003004',1,1,'PZ'),
(5001,'MF1-14','Filtro Modulare 1','Filtro Modulare 1, attacco 1/4"','2000000005001',1,1,'PZ'),
(5002,'MF2-12','Filtro Modulare 2','Filtro Modulare 2, attacco 1/2"','2000000005002',1,1,'PZ'),
(5011,'MR1-14','Regolatore Modulare 1','Regolatore Modulare 1, attacco 1/4"','2000000005011',1,1,'PZ'),
(5012,'MR2-12','Regolatore Modulare 2','Regolatore Modulare 2, attacco 1/2"','2000000005012',1,1,'PZ'),
(5021,'ML1-14','Lubrificatore Modulare 1','Lubrificatore Modulare 1, attacco 1/4"','2000000005021',1,1,'PZ'),
(5022,'ML2-12','Lubrificatore Modulare 2','Lubrificatore Modulare 2, attacco 1/2"','2000000005022',1,1,'PZ'),
(5031,'MFR1-14','Filtro regolatore Modulare 1','Filtro regolatore Modulare 1, attacco 1/4"','2000000005031',1,1,'PZ'),
(5032,'MFR2-12','Filtro regolatore Modulare 2','Filtro regolatore Modulare 2, attacco 1/2"','2000000005032',1,1,'PZ'),
(5101,'CFR1-18','Filtro regolatore Compatto 1','Filtro regolatore Compatto 1, attacco 1/8"','2000000005101',1,1,'PZ'),
(5111,'CL1-18','Lubrificatore Compatto 1','Lubrificatore Compatto 1, attacco 1/8"','2000000005111',1,1,'PZ');
INSERT INTO B00E VALUES
(4001,'CL32-200A','Cylinder Ø32x200','ISO 15552 cylinder Ø32 stroke 200 cushioned','2000000004001',1,1,'PCS'),
(4002,'CL40-200A','Cylinder Ø40x200','ISO 15552 cylinder Ø40 stroke 200 cushioned','2000000004002',1,1,'PCS'),
(4003,'CL50-200A','Cylinder Ø50x200','ISO 15552 cylinder Ø50 stroke 200 cushioned','2000000004003',1,1,'PCS'),
(4004,'CL50-100A','Cylinder Ø50x100','ISO 15552 cylinder Ø50 stroke 100 cushioned','2000000004004',1,1,'PCS'),
(4005,'CL50-200N','Cylinder Ø50x200','ISO 15552 cylinder Ø50 stroke 200 not cushioned','2000000004005',1,1,'PCS'),
(4006,'CL63-200A','Cylinder Ø63x200','ISO 15552 cylinder Ø63 stroke 200 cushioned','2000000004006',1,1,'PCS'),
(4101,'MC20-200N','Cylinder Ø20x200','ISO 6432 cylinder Ø20 stroke 200 not cushioned','2000000004101',1,1,'PCS'),
(4102,'MC25-200A','Cylinder Ø25x200','ISO 6432 cylinder Ø25 stroke 200 cushioned','2000000004102',1,1,'PCS'),
(2001,'VE52M-18','Solenoid valve 5/2 G1/8','Solenoid valve 5/2 single solenoid, ports G1/8, 24 V DC','2000000002001',1,1,'PCS'),
(2002,'VE52M-14','Solenoid valve 5/2 G1/4','Solenoid valve 5/2 single solenoid, ports G1/4, 24 V DC','2000000002002',1,1,'PCS'),
(2003,'VE52M-M5','Solenoid valve 5/2 M5','Solenoid valve 5/2 single solenoid, ports M5, 24 V DC','2000000002003',1,1,'PCS'),
(2004,'VE32NC-18','Solenoid valve 3/2 NC G1/8','Solenoid valve 3/2 normally closed, ports G1/8, 24 V DC','2000000002004',1,1,'PCS'),
(2101,'VP52-14','Pneumatic valve 5/2 G1/4','Air pilot valve 5/2, ports G1/4','2000000002101',1,1,'PCS'),
(3001,'EB80-52M','EB 80 solenoid valve 5/2','Solenoid valve 5/2 single solenoid 24 V DC','2000000003001',1,1,'PCS'),
(3002,'EB80-32NC','EB 80 solenoid valve 3/2 NC','Solenoid valve 3/2 NC normally closed 24 V DC','2000000003002',1,1,'PCS'),
(3003,'EB80-53CC','EB 80 solenoid valve 5/3 CC','Solenoid valve 5/3 CC closed centres 24 V DC','2000000003003',1,1,'PCS'),
(3004,'EB80-V3V','EB 80 shut-off valve','Shut-off valve V3V 3/2 NC 24 V DC','2000000003004',1,1,'PCS'),
(5001,'MF1-14','Filter Modulare 1','Filter Modulare 1, coupling 1/4"','2000000005001',1,1,'PCS'),
(5002,'MF2-12','Filter Modulare 2','Filter Modulare 2, coupling 1/2"','2000000005002',1,1,'PCS'),
(5011,'MR1-14','Regulator Modulare 1','Regulator Modulare 1, coupling 1/4"','2000000005011',1,1,'PCS'),
(5012,'MR2-12','Regulator Modulare 2','Regulator Modulare 2, coupling 1/2"','2000000005012',1,1,'PCS'),
(5021,'ML1-14','Lubricator Modulare 1','Lubricator Modulare 1, coupling 1/4"','2000000005021',1,1,'PCS'),
(5022,'ML2-12','Lubricator Modulare 2','Lubricator Modulare 2, coupling 1/2"','2000000005022',1,1,'PCS'),
(5031,'MFR1-14','Filter regulator Modulare 1','Filter regulator Modulare 1, coupling 1/4"','2000000005031',1,1,'PCS'),
(5032,'MFR2-12','Filter regulator Modulare 2','Filter regulator Modulare 2, coupling 1/2"','2000000005032',1,1,'PCS'),
(5101,'CFR1-18','Filter regulator Compatto 1','Filter regulator Compatto 1, coupling 1/8"','2000000005101',1,1,'PCS'),
(5111,'CL1-18','Lubricator Compatto 1','Lubricator Compatto 1, coupling 1/8"','2000000005111',1,1,'PCS');
INSERT INTO BH1I VALUES
(4001,17,'32'),
(4001,208,'200'),
(4001,30,'Ammortizzato'),
(4001,27,'ISO 15552'),
(4002,17,'40'),
(4002,208,'200'),
(4002,30,'Ammortizzato'),
(4002,27,'ISO 15552'),
(4003,17,'50'),
(4003,208,'200'),
(4003,30,'Ammortizzato'),
(4003,27,'ISO 15552'),
(4004,17,'50'),
(4004,208,'100'),
(4004,30,'Ammortizzato'),
(4004,27,'ISO 15552'),
(4005,17,'50'),
(4005,208,'200'),
(4005,30,'Non ammortizzato'),
(4005,27,'ISO 15552'),
(4006,17,'63'),
(4006,208,'200'),
(4006,30,'Ammortizzato'),
(4006,27,'ISO 15552'),
(4101,17,'20'),
(4101,208,'200'),
(4101,30,'Non ammortizzato'),
(4101,27,'ISO 6432'),
(4102,17,'25'),
(4102,208,'200'),
(4102,30,'Ammortizzato'),
(4102,27,'ISO 6432'),
(2001,4,'500'),
(2001,13,'10'),
(2001,30,'Elettropneumatica'),
(2001,5,'5/2'),
(2001,27,'Serie VE'),
(2001,26,'Monostabile'),
(2002,4,'1000'),
(2002,13,'10'),
(2002,30,'Elettropneumatica'),
(2002,5,'5/2'),
(2002,27,'Serie VE'),
(2002,26,'Monostabile'),
(2003,4,'150'),
(2003,13,'8'),
(2003,30,'Elettropneumatica'),
(2003,5,'5/2'),
(2003,27,'Serie VE'),
(2003,26,'Monostabile'),
(2004,4,'450'),
(2004,141,'2 ÷ 10'),
(2004,30,'Elettropneumatica'),
(2004,5,'3/2 NC'),
(2004,27,'Serie VE'),
(2004,26,'Normalmente chiusa'),
(2101,4,'1100'),
(2101,13,'10'),
(2101,30,'Pneumatica'),
(2101,5,'5/2'),
(2101,27,'Serie VP'),
(2101,26,'Monostabile'),
(3001,132,'800 Ø8'),
(3001,132,'650 Ø6'),
(3001,13,'10'),
(3002,132,'700 Ø8'),
(3002,13,'10'),
(3003,132,'350 Ø6'),
(3003,13,'10'),
(3004,132,'900 Ø8'),
(3004,13,'10'),
(5001,4,'900'),
(5001,13,'15'),
(5002,4,'2500'),
(5002,13,'15'),
(5011,4,'800'),
(5011,13,'15'),
(5012,4,'2300'),
(5012,13,'15'),
(5021,4,'950'),
(5021,13,'15'),
(5022,4,'2600'),
(5022,13,'15'),
(5031,4,'750'),
(5031,13,'15'),
(5032,4,'2100'),
(5032,13,'15'),
(5101,4,'350'),
(5101,13,'10'),
(5111,4,'450'),
(5111,13,'10');
INSERT INTO BH1E VALUES
(4001,17,'32'),
(4001,208,'200'),
(4001,30,'Cushioned'),
(4001,27,'ISO 15552'),
(4002,17,'40'),
(4002,208,'200'),
(4002,30,'Cushioned'),
(4002,27,'ISO 15552'),
(4003,17,'50'),
(4003,208,'200'),
(4003,30,'Cushioned'),
(4003,27,'ISO 15552'),
(4004,17,'50'),
(4004,208,'100'),
(4004,30,'Cushioned'),
(4004,27,'ISO 15552'),
(4005,17,'50'),
(4005,208,'200'),
(4005,30,'Not cushioned'),
(4005,27,'ISO 15552'),
(4006,17,'63'),
(4006,208,'200'),
(4006,30,'Cushioned'),
(4006,27,'ISO 15552'),
(4101,17,'20'),
(4101,208,'200'),
(4101,30,'Not cushioned'),
(4101,27,'ISO 6432'),
(4102,17,'25'),
(4102,208,'200'),
(4102,30,'Cushioned'),
(4102,27,'ISO 6432'),
(2001,4,'500'),
(2001,13,'10'),
(2001,30,'Electro-pneumatic'),
(2001,5,'5/2'),
(2001,27,'VE series'),
(2001,26,'Single solenoid'),
(2002,4,'1000'),
(2002,13,'10'),
(2002,30,'Electro-pneumatic'),
(2002,5,'5/2'),
(2002,27,'VE series'),
(2002,26,'Single solenoid'),
(2003,4,'150'),
(2003,13,'8'),
(2003,30,'Electro-pneumatic'),
(2003,5,'5/2'),
(2003,27,'VE series'),
(2003,26,'Single solenoid'),
(2004,4,'450'),
(2004,141,'2 ÷ 10'),
(2004,30,'Electro-pneumatic'),
(2004,5,'3/2 NC'),
(2004,27,'VE series'),
(2004,26,'Normally closed'),
(2101,4,'1100'),
(2101,13,'10'),
(2101,30,'Pneumatic'),
(2101,5,'5/2'),
(2101,27,'VP series'),
(2101,26,'Single pilot'),
(3001,132,'800 Ø8'),
(3001,132,'650 Ø6'),
(3001,13,'10'),
(3002,132,'700 Ø8'),
(3002,13,'10'),
(3003,132,'350 Ø6'),
(3003,13,'10'),
(3004,132,'900 Ø8'),
(3004,13,'10'),
(5001,4,'900'),
(5001,13,'15'),
(5002,4,'2500'),
(5002,13,'15'),
(5011,4,'800'),
(5011,13,'15'),
(5012,4,'2300'),
(5012,13,'15'),
(5021,4,'950'),
(5021,13,'15'),
(5022,4,'2600'),
(5022,13,'15'),
(5031,4,'750'),
(5031,13,'15'),
(5032,4,'2100'),
(5032,13,'15'),
(5101,4,'350'),
(5101,13,'10'),
(5111,4,'450'),
(5111,13,'10');

-- Feature names
INSERT INTO H1I VALUES
(4,'Portata nominale','Nl/min'),
(41,'Portata','Nl/min'),
(132,'Portata con tubo','Nl/min'),
(13,'Pressione massima','bar'),
(141,'Campo di pressione','bar'),
(182,'Campo di pressione di pilotaggio','bar'),
(30,'Tipo',''),
(5,'Schema vie',''),
(27,'Serie di prodotto',''),
(26,'Denominazione funzionale',''),
(17,'Alesaggio','mm'),
(208,'Corsa','mm');
INSERT INTO H1E VALUES
(4,'Nominal flow','Nl/min'),
(41,'Flow','Nl/min'),
(132,'Flow with tube','Nl/min'),
(13,'Maximum pressure','bar'),
(141,'Pressure range','bar'),
(182,'Pilot pressure range','bar'),
(30,'Type',''),
(5,'Ways/positions',''),
(27,'Product series',''),
(26,'Functional name',''),
(17,'Bore','mm'),
(208,'Stroke','mm');

-- Configurable compact cylinder: series 11, attributes bore (55), stroke (56), cushioning (59)
INSERT INTO Kbd VALUES
(103,'D01',11);
INSERT INTO K1I VALUES
(11,'CCF','Cilindro compatto configurabile');
INSERT INTO K1E VALUES
(11,'CCF','Configurable compact cylinder');
INSERT INTO Kl1 VALUES
(11,55,1,3,'0'),
(11,56,2,4,'0'),
(11,59,3,1,' ');
INSERT INTO L1I VALUES
(55,'Alesaggio',0),
(56,'Corsa',1),
(59,'Ammortizzo',0);
INSERT INTO L1E VALUES
(55,'Bore',0),
(56,'Stroke',1),
(59,'Cushioning',0);
INSERT INTO M1I VALUES
(55,551,'032','','Ø 32 mm'),
(55,552,'040','','Ø 40 mm'),
(55,553,'050','','Ø 50 mm'),
(55,554,'063','','Ø 63 mm'),
(56,561,'0000','5,300,5','Corsa 5-300 mm per alesaggi 32-63'),
(59,591,'A','','Ammortizzato'),
(59,592,'N','','Non ammortizzato');
INSERT INTO M1E VALUES
(55,551,'032','','Ø 32 mm'),
(55,552,'040','','Ø 40 mm'),
(55,553,'050','','Ø 50 mm'),
(55,554,'063','','Ø 63 mm'),
(56,561,'0000','5,300,5','Stroke 5-300 mm per bore 32 to 63'),
(59,591,'A','','Cushioned'),
(59,592,'N','','Not cushioned');
INSERT INTO KLM VALUES
(11,55,551),
(11,55,552),
(11,55,553),
(11,55,554),
(11,56,561),
(11,59,591),
(11,59,592);

-- Configurable filter unit of the Modulare group (family 520): series 21, attributes size (118),
-- inlet thread (119), element (120); KLM2: a size rules out the other size's thread.
INSERT INTO Kbd VALUES (520,'D01',21);
INSERT INTO K1I VALUES (21,'GFC','Gruppo filtro configurabile');
INSERT INTO K1E VALUES (21,'GFC','Configurable filter unit');
INSERT INTO Kl1 VALUES (21,118,1,1,'0'),(21,119,2,2,'0'),(21,120,3,1,' ');
INSERT INTO L1I VALUES (118,'Taglia',0),(119,'Filetto in ingresso',0),(120,'Elemento',0);
INSERT INTO L1E VALUES (118,'Size',0),(119,'Inlet thread',0),(120,'Element',0);
INSERT INTO M1I VALUES
(118,1181,'1','','Taglia Modulare 1'),(118,1182,'2','','Taglia Modulare 2'),
(119,1191,'14','','Filetto 1/4"'),(119,1192,'12','','Filetto 1/2"'),
(120,1201,'F','','Filtro 20 µm'),(120,1202,'C','','Filtro a coalescenza 0,01 µm');
INSERT INTO M1E VALUES
(118,1181,'1','','Size Modulare 1'),(118,1182,'2','','Size Modulare 2'),
(119,1191,'14','','Thread 1/4"'),(119,1192,'12','','Thread 1/2"'),
(120,1201,'F','','Filter 20 µm'),(120,1202,'C','','Coalescing filter 0.01 µm');
INSERT INTO KLM VALUES (21,118,1181),(21,118,1182),(21,119,1191),(21,119,1192),(21,120,1201),(21,120,1202);
INSERT INTO KLM2 VALUES (21,118,1181,119,1192),(21,118,1182,119,1191);

COMMIT;
