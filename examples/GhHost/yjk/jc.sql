-- A small YJK foundation model (Jccad .ydb, SQLite): four nodes of a 6 m x 6 m bay joined by four
-- grid lines, a column on each node, one wall, a pile and a pile cap under node 1 and a load on it.
-- Lengths in mm, loads in kN. Build as model.sql says.
PRAGMA page_size = 512;
CREATE TABLE "Mdl_jc_node" ("ID" INTEGER, "X" REAL, "Y" REAL, "Z" REAL);
INSERT INTO "Mdl_jc_node" VALUES (1, 0, 0, 0), (2, 6000, 0, 0), (3, 6000, 6000, 0), (4, 0, 6000, 0);
CREATE TABLE "Mdl_jc_iwag" ("ID" INTEGER, "Node1ID" INTEGER, "Node2ID" INTEGER);
INSERT INTO "Mdl_jc_iwag" VALUES (1, 1, 2), (2, 2, 3), (3, 3, 4), (4, 4, 1);
CREATE TABLE "Mdl_jc_wall" ("ID" INTEGER, "X1" REAL, "Y1" REAL, "X2" REAL, "Y2" REAL);
INSERT INTO "Mdl_jc_wall" VALUES (1, 0, 6000, 0, 0);
CREATE TABLE "Mdl_jc_app_column" ("ID" INTEGER, "NodeID" INTEGER);
INSERT INTO "Mdl_jc_app_column" VALUES (1, 1), (2, 2), (3, 3), (4, 4);
CREATE TABLE "Mdl_jc_DEF_Pile" ("ID" INTEGER, "Name" TEXT, "Diameter" REAL, "Length" REAL);
INSERT INTO "Mdl_jc_DEF_Pile" VALUES (1, 'PHC500', 500, 12000);
CREATE TABLE "Mdl_jc_app_Pile" ("ID" INTEGER, "DefID" INTEGER, "NodeID" INTEGER);
INSERT INTO "Mdl_jc_app_Pile" VALUES (1, 1, 1);
CREATE TABLE "Mdl_jc_DEF_dais" ("ID" INTEGER, "Name" TEXT, "Height" REAL);
INSERT INTO "Mdl_jc_DEF_dais" VALUES (1, 'CT1', 1000);
CREATE TABLE "Mdl_jc_app_dais" ("ID" INTEGER, "DefID" INTEGER, "NodeID" INTEGER);
INSERT INTO "Mdl_jc_app_dais" VALUES (1, 1, 1);
CREATE TABLE "Mdl_jc_Loads" ("ID" INTEGER, "NodeID" INTEGER, "Case" TEXT, "N" REAL);
INSERT INTO "Mdl_jc_Loads" VALUES (1, 1, 'DL', 1200);
