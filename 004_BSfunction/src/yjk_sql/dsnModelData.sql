-- dsnModelData.db3 (YJK design data, in the project folder): the tables that
-- yjk_sql.BS_YJK_SQL_dsnModel reads. TotID is a member's total ID, as in dtlCalculate.db3.
create table dsnColumn (TotID integer primary key, KZDJ integer, KZDJGZ integer, JYB real, JYBMax real, JKB real, ShearCapacityX real, ShearCapacityY real, ZYB real,
  ZZZJM integer, ZZXJM integer, DZZJM integer, DZXJM integer, AsX real, AsY real, AsCorner real, AsVX real, AsVY real, MinAsVRatio real,
  Stren real, FStren real, VStren real, FVStren real, XSta real, FXSta real, YSta real, FYSta real);
create table dsnBeam (TotID integer primary key, KZDJ integer, KZDJGZ integer, JYB real, JYBMax real, UpAsRatio real, DwAsRatio real, AsVTRatio real, XI real,
  ZZZJM integer, ZZXJM integer, DZZJM integer, DZXJM integer,
  UpMStrenP real, UpFMStrenP real, UpMStrenT real, UpFMStrenT real, DwMStrenP real, DwFMStrenP real, DwMStrenT real, DwFMStrenT real,
  UpMSta real, UpFMSta real, DwMSta real, DwFMSta real, VStren real, FVStren real);
create table dsnBrace (TotID integer primary key, KZDJ integer, KZDJGZ integer, ZYB real, ZYB_ZH real, JKB real, ShearCapacityX real, ShearCapacityY real,
  ZZZJM integer, ZZXJM integer, DZZJM integer, DZXJM integer);
create table dsnWallCol (TotID integer primary key, KZDJ integer, KZDJGZ integer, JYB real, JYBMax real, ZYB real, ZYB_ZH real, JKB real, ShearCapacityX real, ShearCapacityY real,
  AsH real, AsS real, AsE real, ZZZJM integer, ZZXJM integer, DZZJM integer, DZXJM integer);
create table dsnWallBeam (TotID integer primary key, ZZZJM integer, ZZXJM integer, DZZJM integer, DZXJM integer);
-- JGTX: the structure type of each tower.
create table dsnTower (TowNo integer primary key, JGTX integer);
-- Modes of each analysis model (ModelKind as BS_YJK_Enum.ModelKind): period (s), translation
-- coefficients as text (like "1.00(0.99+0.01)"), torsion coefficient, participating mass (%).
create table dsnPeriod (ModelKind integer, ModeNo integer, Period real, PDXS text, NZXS real, MassX real, MassY real);
-- One row per floor, FlrNo from 1 at the bottom: assembly, masses (kN), shear-to-weight ratios,
-- stiffness ratios, shear-capacity ratios and stiffness-to-weight ratios.
create table dsnFloor (FlrNo integer primary key, Level real, Height real, Top real, StdFlrID integer, Dead real, Live real, JZBX real, JZBY real,
  Ratx real, Raty real, Ratx1 real, Raty1 real, Ratx2 real, Raty2 real, ShearCapX text, ShearCapY text, ShearRatioX real, ShearRatioY real,
  GZBSeisX real, GZBSeisY real, GZBWindX real, GZBWindY real);
-- Floor shears and forces of the seismic case selIndex (1 the first).
create table dsnSeisForce (CaseNo integer, FlrNo integer, Vx real, Vy real, Fx real, Fy real);
