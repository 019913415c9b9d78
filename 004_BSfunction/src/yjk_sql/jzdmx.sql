-- jzdmx (YJK foundation model database, in the project folder, no extension): the tables that
-- yjk_sql.jccad reads. A points or steps column is a blob of 8-byte little-endian doubles.
create table tblColumnApp (ID integer primary key, X real, Y real, Z real, Kind integer, Ex real, Ey real, Angle real, Pier integer, Hgh real);
create table tblColumnPierDef (ID integer primary key, X real, Y real, H real, H1 real, Kind integer);
-- Pts: the outline, x0, y0, x1, y1, ...
create table tblRaft (ID integer primary key, RaftID integer, nMainRaftId integer, Thick real, BotElevat real, Pts blob, nCeng integer, b_h real, lOutB real, lBotH real);
create table tblPileApp (ID integer primary key, nRaft_CT integer, X real, Y real, Kind integer, Ang real, Len real);
create table tblPileDef (ID integer primary key, B real, H real, F1 real, F0 real, F2 real, Means integer, TopD real, W real, R2 real, TopH_U real, TopH_M real, TopH_B real);
create table tblDujiApp (ID integer primary key, X real, Y real, Z real, Kind integer, Ex real, Ey real, Ang real, dBotElevat real);
-- S, B, H: one value for each of the N steps of the cap.
create table tblDujiDef (ID integer primary key, Kind integer, N integer, Ak real, Ecx real, Ecy real, S blob, B blob, H blob);
