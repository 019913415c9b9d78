-- dtlCalculate\dtlCalculate.db3 (YJK calculation data): the tables that yjk_sql.dtlCalc reads.
-- ID is a member's total ID (TotID); MdlFlr the natural floor, MdlNo its number on the standard
-- floor of dtlmodel. Joint coordinates are in mm; a coordinate text is "x,y,z".
create table tblJoint (ID integer primary key, X real, Y real, Z real);
create table tblBeam (ID integer primary key, Jt1 integer, Jt2 integer, MdlFlr integer, MdlNo integer, Mat integer);
create table tblColumn (ID integer primary key, Jt1 integer, Jt2 integer, MdlFlr integer, MdlNo integer, Mat integer);
create table tblBrace (ID integer primary key, Jt1 integer, Jt2 integer, MdlFlr integer, MdlNo integer, Mat integer);
create table tblWallCol (ID integer primary key, JtLB integer, JtRB integer, JtRT integer, JtLT integer, MdlFlr integer, MdlNo integer);
create table tblWallBeam (ID integer primary key, Jt1 integer, Jt2 integer, B real, H real, MdlFlr integer, MdlNo integer);
-- Kind: 'EQ' for an earthquake case, 'DL', 'LL', 'WIND' and so on otherwise.
create table tblLoadCase (ID integer primary key, Name text, Kind text);
-- Force: the internal forces of a member under one load case as text, "N,Vx,Vy,T,Mx,My" for each
-- section position along the member in turn (position 0 first).
create table tblColForce (ID integer, LoadCase integer, Force text);
create table tblBraceForce (ID integer, LoadCase integer, N real);
-- Rebar design (areas in mm2; texts as YJK prints them).
create table tblRCBeamDsn (ID integer primary key, AsTop text, AsBtm text, Asv text);
create table tblRCWallBeamDsn (ID integer primary key, AsTop text, AsBtm text, Asv text);
create table tblRCColDsn (ID integer primary key, Asx text, Asy text, Asvx text, Asvy text, ZYB text, JKB text, SecType integer, AsCorner text, AsDsnT text, AsDsnB text);
create table tblRCBraceDsn (ID integer primary key, Asx text, Asy text, Asvx text, Asvy text, ZYB text, JKB text, SecType integer, AsCorner text);
create table tblRCWallColDsn (ID integer primary key, AsTotal text, AsRatio text, ZYB text);
