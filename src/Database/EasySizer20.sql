-- EasySizer20: the sizing tables (Connessioni.DaiConnessioneEasySizer, Database\EasySizer20.mdb).
-- SQL text that SQLite runs; the OLE DB replacement in stubs/ builds the database from it.
-- Units: pressures bar (gauge), flows Nl/min, conductances Nl/(min*bar), diameters mm, times s.
-- Numbers are NOT NULL (the program reads them through NtZD and compares them); text ignores case
-- as Jet's does.

BEGIN;

-- Delay before the piston moves and safety factor, one row per bore of
-- CylinderSizer.DiametriNormalizzati.
CREATE TABLE tempidiritardo (
  diametro REAL NOT NULL DEFAULT 0,
  tempotdtr REAL NOT NULL DEFAULT 0,
  safetyfactor REAL NOT NULL DEFAULT 0
);

-- Settings: key 1 = default maximum impact speed (m/s).
CREATE TABLE setup (
  key INTEGER NOT NULL DEFAULT 0,
  n1 REAL NOT NULL DEFAULT 0
);

-- Friction coefficients offered for the load.
CREATE TABLE attriti (
  id INTEGER NOT NULL DEFAULT 0,
  descrizione TEXT COLLATE NOCASE,
  descrizioneinglese TEXT COLLATE NOCASE,
  attrito REAL NOT NULL DEFAULT 0
);

-- Tubes: outer and inner diameter, conductance of one metre (c1metro), highest conductance of a
-- short tube (cmax), critical pressure ratio (b).
CREATE TABLE conduttanza (
  id INTEGER NOT NULL DEFAULT 0,
  desterno REAL NOT NULL DEFAULT 0,
  dinterno REAL NOT NULL DEFAULT 0,
  c1metro REAL NOT NULL DEFAULT 0,
  cmax REAL NOT NULL DEFAULT 0,
  b REAL NOT NULL DEFAULT 0
);

-- Valves (ids below 1000): nominal flow, conductance, critical pressure ratio and the tubes that
-- fit their ports (destN/dintN, by rising inner diameter, 0 = none).
CREATE TABLE valvole (
  id INTEGER NOT NULL DEFAULT 0,
  tipo TEXT COLLATE NOCASE,
  qnom REAL NOT NULL DEFAULT 0,
  conduttanza REAL NOT NULL DEFAULT 0,
  coeffb REAL NOT NULL DEFAULT 0,
  dest1 REAL NOT NULL DEFAULT 0, dest2 REAL NOT NULL DEFAULT 0, dest3 REAL NOT NULL DEFAULT 0, dest4 REAL NOT NULL DEFAULT 0,
  dest5 REAL NOT NULL DEFAULT 0, dest6 REAL NOT NULL DEFAULT 0, dest7 REAL NOT NULL DEFAULT 0, dest8 REAL NOT NULL DEFAULT 0,
  dint1 REAL NOT NULL DEFAULT 0, dint2 REAL NOT NULL DEFAULT 0, dint3 REAL NOT NULL DEFAULT 0, dint4 REAL NOT NULL DEFAULT 0,
  dint5 REAL NOT NULL DEFAULT 0, dint6 REAL NOT NULL DEFAULT 0, dint7 REAL NOT NULL DEFAULT 0, dint8 REAL NOT NULL DEFAULT 0
);

-- Valves on manifold bases (ids from 1000): as valvole, plus tipo1, the base code that
-- conversionetipo1 turns into ways/positions and function names.
CREATE TABLE valvoleeb80 (
  id INTEGER NOT NULL DEFAULT 0,
  tipo TEXT COLLATE NOCASE,
  tipo1 TEXT COLLATE NOCASE,
  qnom REAL NOT NULL DEFAULT 0,
  conduttanza REAL NOT NULL DEFAULT 0,
  coeffb REAL NOT NULL DEFAULT 0,
  dest1 REAL NOT NULL DEFAULT 0, dest2 REAL NOT NULL DEFAULT 0, dest3 REAL NOT NULL DEFAULT 0, dest4 REAL NOT NULL DEFAULT 0,
  dest5 REAL NOT NULL DEFAULT 0, dest6 REAL NOT NULL DEFAULT 0, dest7 REAL NOT NULL DEFAULT 0, dest8 REAL NOT NULL DEFAULT 0,
  dint1 REAL NOT NULL DEFAULT 0, dint2 REAL NOT NULL DEFAULT 0, dint3 REAL NOT NULL DEFAULT 0, dint4 REAL NOT NULL DEFAULT 0,
  dint5 REAL NOT NULL DEFAULT 0, dint6 REAL NOT NULL DEFAULT 0, dint7 REAL NOT NULL DEFAULT 0, dint8 REAL NOT NULL DEFAULT 0
);

CREATE TABLE conversionetipo1 (
  valoretipo1 TEXT COLLATE NOCASE,
  valoreschemavie TEXT COLLATE NOCASE,
  denominazionefunzionale TEXT COLLATE NOCASE,
  denominazionefunzionaleen TEXT COLLATE NOCASE
);

-- Air-treatment groups: per group (gruppo), size (famiglia) and component code (FIL, FR, REG,
-- LUB, ...), the conductance (valorec) and critical pressure ratio (valoreb) of the element.
CREATE TABLE gruppi (
  gruppo TEXT COLLATE NOCASE,
  famiglia TEXT COLLATE NOCASE,
  componente TEXT COLLATE NOCASE,
  ordine INTEGER NOT NULL DEFAULT 0,
  valoreb REAL NOT NULL DEFAULT 0,
  valorec REAL NOT NULL DEFAULT 0
);

-- One row per group (famiglia) and size (taglia): pressure rating, port, and for each component
-- code the catalogue family code prefixes (d1i.cod_ind) that supply it ("00" = none, "-" between
-- prefixes); tipoN_vario = a run of component codes sold as one unit, Ind_tipoN_vario its prefix.
CREATE TABLE famiglie (
  famiglia TEXT COLLATE NOCASE,
  taglia TEXT COLLATE NOCASE,
  maxpressione REAL NOT NULL DEFAULT 0,
  attacco TEXT COLLATE NOCASE,
  IND_FIL TEXT COLLATE NOCASE NOT NULL DEFAULT '00',
  IND_FR TEXT COLLATE NOCASE NOT NULL DEFAULT '00',
  IND_REG TEXT COLLATE NOCASE NOT NULL DEFAULT '00',
  IND_LUB TEXT COLLATE NOCASE NOT NULL DEFAULT '00',
  IND_DEP TEXT COLLATE NOCASE NOT NULL DEFAULT '00',
  IND_V3V TEXT COLLATE NOCASE NOT NULL DEFAULT '00',
  IND_APR TEXT COLLATE NOCASE NOT NULL DEFAULT '00',
  IND_PA TEXT COLLATE NOCASE NOT NULL DEFAULT '00',
  IND_AC TEXT COLLATE NOCASE NOT NULL DEFAULT '00',
  IND_PS TEXT COLLATE NOCASE NOT NULL DEFAULT '00',
  tipo1_vario TEXT COLLATE NOCASE, tipo2_vario TEXT COLLATE NOCASE, tipo3_vario TEXT COLLATE NOCASE,
  tipo4_vario TEXT COLLATE NOCASE, tipo5_vario TEXT COLLATE NOCASE, tipo6_vario TEXT COLLATE NOCASE,
  tipo7_vario TEXT COLLATE NOCASE, tipo8_vario TEXT COLLATE NOCASE, tipo9_vario TEXT COLLATE NOCASE,
  tipo10_vario TEXT COLLATE NOCASE,
  Ind_tipo1_vario TEXT COLLATE NOCASE, Ind_tipo2_vario TEXT COLLATE NOCASE, Ind_tipo3_vario TEXT COLLATE NOCASE,
  Ind_tipo4_vario TEXT COLLATE NOCASE, Ind_tipo5_vario TEXT COLLATE NOCASE, Ind_tipo6_vario TEXT COLLATE NOCASE,
  Ind_tipo7_vario TEXT COLLATE NOCASE, Ind_tipo8_vario TEXT COLLATE NOCASE, Ind_tipo9_vario TEXT COLLATE NOCASE,
  Ind_tipo10_vario TEXT COLLATE NOCASE
);

-- Tubes (inner diameter, a conduttanza.dinterno) that fit each group and size.
CREATE TABLE gruppi_tubi (
  gruppo TEXT COLLATE NOCASE,
  famiglia TEXT COLLATE NOCASE,
  tubo REAL NOT NULL DEFAULT 0
);

-- Regulator flow (Nl/min) at a pressure drop of 0.5 and 1 bar below the setting: one row per
-- setting (pregolata, bar), one column per inlet pressure P2..P20 (bar).
CREATE TABLE portatadeltap05bar (
  gruppo TEXT COLLATE NOCASE,
  famiglia TEXT COLLATE NOCASE,
  componente TEXT COLLATE NOCASE,
  pregolata REAL NOT NULL DEFAULT 0,
  P2 REAL NOT NULL DEFAULT 0, P3 REAL NOT NULL DEFAULT 0, P4 REAL NOT NULL DEFAULT 0, P5 REAL NOT NULL DEFAULT 0,
  P6 REAL NOT NULL DEFAULT 0, P7 REAL NOT NULL DEFAULT 0, P8 REAL NOT NULL DEFAULT 0, P9 REAL NOT NULL DEFAULT 0,
  P10 REAL NOT NULL DEFAULT 0, P11 REAL NOT NULL DEFAULT 0, P12 REAL NOT NULL DEFAULT 0, P13 REAL NOT NULL DEFAULT 0,
  P14 REAL NOT NULL DEFAULT 0, P15 REAL NOT NULL DEFAULT 0, P16 REAL NOT NULL DEFAULT 0, P17 REAL NOT NULL DEFAULT 0,
  P18 REAL NOT NULL DEFAULT 0, P19 REAL NOT NULL DEFAULT 0, P20 REAL NOT NULL DEFAULT 0
);

CREATE TABLE portatadeltap1bar (
  gruppo TEXT COLLATE NOCASE,
  famiglia TEXT COLLATE NOCASE,
  componente TEXT COLLATE NOCASE,
  pregolata REAL NOT NULL DEFAULT 0,
  P2 REAL NOT NULL DEFAULT 0, P3 REAL NOT NULL DEFAULT 0, P4 REAL NOT NULL DEFAULT 0, P5 REAL NOT NULL DEFAULT 0,
  P6 REAL NOT NULL DEFAULT 0, P7 REAL NOT NULL DEFAULT 0, P8 REAL NOT NULL DEFAULT 0, P9 REAL NOT NULL DEFAULT 0,
  P10 REAL NOT NULL DEFAULT 0, P11 REAL NOT NULL DEFAULT 0, P12 REAL NOT NULL DEFAULT 0, P13 REAL NOT NULL DEFAULT 0,
  P14 REAL NOT NULL DEFAULT 0, P15 REAL NOT NULL DEFAULT 0, P16 REAL NOT NULL DEFAULT 0, P17 REAL NOT NULL DEFAULT 0,
  P18 REAL NOT NULL DEFAULT 0, P19 REAL NOT NULL DEFAULT 0, P20 REAL NOT NULL DEFAULT 0
);

COMMIT;
