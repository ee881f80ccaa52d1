-- The tables of iswaModel (Model1.ssdl), for SQLite: sqlite3 iswa.sqlite3 < Model1.sql
-- font_svg1 has the columns of font_svg1_original and then bfid, as ResetDatabase needs.
CREATE TABLE basesymbols (code integer PRIMARY KEY NOT NULL, sg_code integer, num integer, bas_num integer, var_num integer, vars integer, fills integer, rots integer);
CREATE TABLE font_svg1 (code integer PRIMARY KEY NOT NULL, glyph nvarchar, bfid integer);
CREATE TABLE font_svg1_basefills (bfid integer PRIMARY KEY NOT NULL, xml nvarchar);
CREATE TABLE font_svg1_bfp (bfpid integer PRIMARY KEY NOT NULL, bfid integer, partid integer);
CREATE TABLE font_svg1_codeparts (codepartsid integer PRIMARY KEY NOT NULL, code integer, partid integer);
CREATE TABLE font_svg1_original (code integer PRIMARY KEY NOT NULL, glyph nvarchar);
CREATE TABLE font_svg1_parts (partid integer PRIMARY KEY NOT NULL, code integer, xml nvarchar);
CREATE TABLE font_svg1_symbols (code integer PRIMARY KEY NOT NULL, bfid integer, xml nvarchar);
CREATE TABLE symbols (code integer PRIMARY KEY NOT NULL, fill integer, rot integer, sg_code integer, bs_code integer, w integer, h integer);
CREATE TABLE symbolgroups (code integer PRIMARY KEY NOT NULL, num integer, cat_num integer, grp_num integer, color nvarchar);
