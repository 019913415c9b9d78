-- A small YJK foundation result (.ydb, SQLite): two nodes, one load combination and a few results
-- of isolated footings (DJ): each row is a footing (ElemID), a combination (CombID) and a value.
-- Build as model.sql says.
PRAGMA page_size = 512;
CREATE TABLE "Mdl_jcResult_geo_Node" ("ID" INTEGER, "X" REAL, "Y" REAL, "Z" REAL);
INSERT INTO "Mdl_jcResult_geo_Node" VALUES (1, 0, 0, 0), (2, 6000, 0, 0);
CREATE TABLE "Mdl_jcResult_load_Comb" ("ID" INTEGER, "Name" TEXT);
INSERT INTO "Mdl_jcResult_load_Comb" VALUES (1, '1.3DL+1.5LL');
CREATE TABLE "Mdl_jcResult_inforce_DJ" ("ID" INTEGER, "ElemID" INTEGER, "CombID" INTEGER, "Value" REAL);
INSERT INTO "Mdl_jcResult_inforce_DJ" VALUES (1, 1, 1, 350.5), (2, 2, 1, 410.0);
CREATE TABLE "Mdl_jcResult_rein_DJ" ("ID" INTEGER, "ElemID" INTEGER, "CombID" INTEGER, "Value" REAL);
INSERT INTO "Mdl_jcResult_rein_DJ" VALUES (1, 1, 1, 1256);
CREATE TABLE "Mdl_jcResult_punch_DJ" ("ID" INTEGER, "ElemID" INTEGER, "CombID" INTEGER, "Value" REAL);
INSERT INTO "Mdl_jcResult_punch_DJ" VALUES (1, 1, 1, 0.82);
CREATE TABLE "Mdl_jcResult_localcompress_DJ" ("ID" INTEGER, "ElemID" INTEGER, "CombID" INTEGER, "Value" REAL);
INSERT INTO "Mdl_jcResult_localcompress_DJ" VALUES (1, 1, 1, 0.4);
CREATE TABLE "Mdl_jcResult_shear_DJ" ("ID" INTEGER, "ElemID" INTEGER, "CombID" INTEGER, "Value" REAL);
INSERT INTO "Mdl_jcResult_shear_DJ" VALUES (1, 1, 1, 0.6);
CREATE TABLE "Mdl_jcResult_soilcap_DJ" ("ID" INTEGER, "ElemID" INTEGER, "CombID" INTEGER, "Value" REAL);
INSERT INTO "Mdl_jcResult_soilcap_DJ" VALUES (1, 1, 1, 180);
CREATE TABLE "Mdl_jcResult_reaction_DJ" ("ID" INTEGER, "ElemID" INTEGER, "CombID" INTEGER, "Value" REAL);
INSERT INTO "Mdl_jcResult_reaction_DJ" VALUES (1, 1, 1, 1200);
CREATE TABLE "Mdl_jcResult_totalload_DJ" ("ID" INTEGER, "ElemID" INTEGER, "CombID" INTEGER, "Value" REAL);
INSERT INTO "Mdl_jcResult_totalload_DJ" VALUES (1, 1, 1, 1500);
CREATE TABLE "Mdl_jcResult_settle_DJ" ("ID" INTEGER, "ElemID" INTEGER, "CombID" INTEGER, "Value" REAL);
INSERT INTO "Mdl_jcResult_settle_DJ" VALUES (1, 1, 1, 12.5), (2, 2, 1, 14.0);
CREATE TABLE "Mdl_jcResult_settle_total_DJ" ("ID" INTEGER, "ElemID" INTEGER, "CombID" INTEGER, "Value" REAL);
INSERT INTO "Mdl_jcResult_settle_total_DJ" VALUES (1, 1, 0, 26.5);
