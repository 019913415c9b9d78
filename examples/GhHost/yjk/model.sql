-- A small YJK model (.ydb, SQLite): two storeys of one standard floor, a 6 m x 6 m bay of four
-- columns and four beams, one slab and one wall. Lengths in mm. Build: python3 -c "import sqlite3;
-- sqlite3.connect('model.ydb').executescript(open('model.sql').read())"
PRAGMA page_size = 512;
CREATE TABLE "Mdl_Floor" ("ID" INTEGER, "StdFlrID" INTEGER, "LevelB" INTEGER, "Height" INTEGER);
INSERT INTO "Mdl_Floor" VALUES (1, 1, 0, 3000), (2, 1, 3000, 3000);
CREATE TABLE "Mdl_Joint" ("ID" INTEGER, "StdFlrID" INTEGER, "X" REAL, "Y" REAL);
INSERT INTO "Mdl_Joint" VALUES (1, 1, 0, 0), (2, 1, 6000, 0), (3, 1, 6000, 6000), (4, 1, 0, 6000);
CREATE TABLE "Mdl_Grid" ("ID" INTEGER, "StdFlrID" INTEGER, "Jt1ID" INTEGER, "Jt2ID" INTEGER);
INSERT INTO "Mdl_Grid" VALUES (1, 1, 1, 2), (2, 1, 2, 3), (3, 1, 3, 4), (4, 1, 4, 1);
CREATE TABLE "Mdl_BeamSeg" ("ID" INTEGER, "StdFlrID" INTEGER, "GridID" INTEGER);
INSERT INTO "Mdl_BeamSeg" VALUES (1, 1, 1), (2, 1, 2), (3, 1, 3), (4, 1, 4);
CREATE TABLE "Mdl_Column" ("ID" INTEGER, "StdFlrID" INTEGER, "JtID" INTEGER);
INSERT INTO "Mdl_Column" VALUES (1, 1, 1), (2, 1, 2), (3, 1, 3), (4, 1, 4);
CREATE TABLE "Mdl_WallSeg" ("ID" INTEGER, "StdFlrID" INTEGER, "GridID" INTEGER, "SectID" INTEGER);
INSERT INTO "Mdl_WallSeg" VALUES (1, 1, 4, 0);
CREATE TABLE "Mdl_Slab" ("ID" INTEGER, "StdFlrID" INTEGER, "VertexX" TEXT, "VertexY" TEXT, "VertexZ" TEXT);
INSERT INTO "Mdl_Slab" VALUES (1, 1, '0,6000,6000,0,', '0,0,6000,6000,', '0,0,0,0,');
