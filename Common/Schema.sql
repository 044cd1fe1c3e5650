-- Schema of the program's database (default RALDATEC_DB): the tables, view and procedures the
-- library's jobs read and write.  Plain T-SQL as SQL Server takes it; GO separates batches (send
-- each batch on its own, as sqlcmd does).  Run on a new, empty database.  The SQL Server stand-in
-- (stubs/SqlServer) runs it as well.

-- Codes of every kind, told apart by noe (2 users, -5 program registration, -8 RSS feeds,
-- -12 saved report groupings, others per CLS_Main.Noe_Record); deleted=1 marks a soft delete.
CREATE TABLE T_CODING (
	id bigint IDENTITY(1,1) NOT NULL,
	code nvarchar(50) NULL,
	code_p bigint NULL,
	code_d bigint NULL,
	noe int NULL,
	id_parent bigint NULL,
	name1 nvarchar(max) NULL,
	name2 nvarchar(max) NULL,
	name3 nvarchar(max) NULL,
	name4 nvarchar(max) NULL,
	name5 nvarchar(max) NULL,
	name6 nvarchar(max) NULL,
	name11 nvarchar(max) NULL,
	name12 nvarchar(max) NULL,
	name13 nvarchar(max) NULL,
	name14 nvarchar(max) NULL,
	name16 nvarchar(max) NULL,
	deleted bit NULL CONSTRAINT DF_T_CODING_deleted DEFAULT (0),
	CONSTRAINT PK_T_CODING PRIMARY KEY CLUSTERED (id)
)
GO
CREATE INDEX IX_T_CODING_noe_code ON T_CODING (noe, code)
GO

CREATE TABLE T_CODING2 (
	id bigint IDENTITY(1,1) NOT NULL,
	code nvarchar(50) NULL,
	noe int NULL,
	id_parent bigint NULL,
	name1 nvarchar(max) NULL,
	name2 nvarchar(max) NULL,
	name3 nvarchar(max) NULL,
	name4 nvarchar(max) NULL,
	name5 nvarchar(max) NULL,
	name6 nvarchar(max) NULL,
	deleted bit NULL CONSTRAINT DF_T_CODING2_deleted DEFAULT (0),
	CONSTRAINT PK_T_CODING2 PRIMARY KEY CLUSTERED (id)
)
GO

-- The list of T_CODING2 records that are not deleted, with the name of each record's parent.
CREATE VIEW V_Acc_List_T_CODING2 AS
SELECT c.id, c.code, c.noe, c.id_parent, c.name1, c.name2, c.name3, c.name4, c.name5, c.name6, c.deleted,
	p.code AS code_parent, p.name1 AS name_parent
FROM T_CODING2 c LEFT JOIN T_CODING2 p ON p.id = c.id_parent
WHERE ISNULL(c.deleted, 0) = 0
GO

-- Users: code and hashed password (pass), active (0 blocks the user), f1/f2 form and edit
-- permissions, f7..f10 the desk shortcuts (text, tag, name, picture; ';' separated).
CREATE TABLE T_USERS (
	id bigint IDENTITY(1,1) NOT NULL,
	code nvarchar(50) NOT NULL,
	name nvarchar(100) NULL,
	pass nvarchar(500) NULL,
	active int NULL CONSTRAINT DF_T_USERS_active DEFAULT (1),
	idshakhs bigint NULL,
	idvahed bigint NULL,
	idshift bigint NULL,
	f1 nvarchar(max) NULL,
	f2 nvarchar(max) NULL,
	f7 nvarchar(max) NULL,
	f8 nvarchar(max) NULL,
	f9 nvarchar(max) NULL,
	f10 nvarchar(max) NULL,
	CONSTRAINT PK_T_USERS PRIMARY KEY CLUSTERED (id)
)
GO
ALTER TABLE T_USERS WITH CHECK ADD CONSTRAINT T_USERS_T_CODING_IDSHIFT FOREIGN KEY (idshift) REFERENCES T_CODING (id)
GO

-- Menu tree: rows with noe 0, ordered by id_parent and sort; tag holds file|ext|class|form|index|parent|id.
CREATE TABLE T_MENUS (
	noe int NULL,
	id nvarchar(50) NOT NULL,
	id_parent nvarchar(50) NULL,
	code nvarchar(50) NULL,
	name nvarchar(200) NULL,
	tag nvarchar(500) NULL,
	filename nvarchar(260) NULL,
	classname nvarchar(200) NULL,
	ext nvarchar(50) NULL,
	sort int NULL,
	p1 nvarchar(200) NULL,
	p2 nvarchar(200) NULL,
	p3 nvarchar(200) NULL,
	p4 nvarchar(200) NULL,
	p5 nvarchar(200) NULL
)
GO

-- Licence lock row (checked by CLS_Main; x holds CHECKSUM of r+l+cn+cntr+p1).
CREATE TABLE syslock (
	r nvarchar(500) NULL,
	l nvarchar(500) NULL,
	cn nvarchar(500) NULL,
	cntr nvarchar(500) NULL,
	x int NULL,
	p1 nvarchar(500) NULL,
	p2 nvarchar(500) NULL,
	p3 nvarchar(500) NULL,
	p4 nvarchar(500) NULL
)
GO

-- Per-user form permissions (one character per T_FORMS row) and the forms they refer to.
CREATE TABLE ICOD (
	user_id nvarchar(50) NULL,
	name_karbar nvarchar(100) NULL,
	fstring1 nvarchar(max) NULL,
	fstring2 nvarchar(max) NULL
)
GO
CREATE TABLE T_FORMS (
	id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	name_form nvarchar(200) NULL
)
GO

-- Temporary report rows of the report preview (removed when it closes) and the report title picture.
CREATE TABLE IREPORT (
	id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
	user_id nvarchar(50) NULL
)
GO
CREATE TABLE T_REPORT (
	id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
	user_name nvarchar(100) NULL,
	user_id nvarchar(50) NULL
)
GO
CREATE TABLE ITITLE (
	joz nvarchar(50) NULL,
	pic image NULL
)
GO

-- Fast report layouts of the grid (SP_TbSyFastReportsGrid is made by the program).
CREATE TABLE TbSyFastReportsGrid (
	dcId bigint IDENTITY(1,1) NOT NULL,
	vcKey nvarchar(200) NULL,
	vcCode nvarchar(50) NULL,
	vcName nvarchar(200) NULL,
	vcDesc nvarchar(500) NULL,
	vcReport nvarchar(max) NULL,
	CONSTRAINT PK_TbSyFastReportsGrid PRIMARY KEY CLUSTERED (dcId)
)
GO

-- Saved print settings of a grid (SP_T_GRID_SETTING is made by the program).
CREATE TABLE T_GRID_SETTING (
	id bigint IDENTITY(1,1) NOT NULL,
	noe int NULL,
	name_s nvarchar(200) NULL,
	name_g nvarchar(200) NULL,
	name_f nvarchar(200) NULL,
	name_p nvarchar(200) NULL,
	landscape bit NULL,
	pic_path nvarchar(500) NULL,
	col_sum nvarchar(max) NULL,
	col_del nvarchar(max) NULL,
	col_last nvarchar(max) NULL,
	l float NULL,
	t float NULL,
	r float NULL,
	b float NULL,
	ta int NULL,
	az int NULL,
	ted_chap int NULL,
	noe_paper nvarchar(100) NULL,
	noe_printer nvarchar(200) NULL,
	header1 nvarchar(500) NULL,
	header2 nvarchar(500) NULL,
	header3 nvarchar(500) NULL,
	footer1 nvarchar(500) NULL,
	footer2 nvarchar(500) NULL,
	footer3 nvarchar(500) NULL,
	show_radif bit NULL,
	reset_sum bit NULL,
	reset_radif bit NULL,
	group_number int NULL,
	font_size float NULL,
	CONSTRAINT PK_T_GRID_SETTING PRIMARY KEY CLUSTERED (id)
)
GO

-- Record save/delete of T_CODING and T_CODING2, in the form CLS_Main.Create_Store_Procedure
-- gives: one parameter per column, @action insert/update/delete, keyed on id.
CREATE PROCEDURE SP_T_CODING
	@action nvarchar(30),
	@id bigint, @code nvarchar(50), @code_p bigint, @code_d bigint, @noe int, @id_parent bigint,
	@name1 nvarchar(max), @name2 nvarchar(max), @name3 nvarchar(max), @name4 nvarchar(max), @name5 nvarchar(max), @name6 nvarchar(max),
	@name11 nvarchar(max), @name12 nvarchar(max), @name13 nvarchar(max), @name14 nvarchar(max), @name16 nvarchar(max), @deleted bit
AS
BEGIN
	IF @action = 'insert'
	BEGIN
		INSERT INTO T_CODING (code, code_p, code_d, noe, id_parent, name1, name2, name3, name4, name5, name6, name11, name12, name13, name14, name16, deleted)
		VALUES (@code, @code_p, @code_d, @noe, @id_parent, @name1, @name2, @name3, @name4, @name5, @name6, @name11, @name12, @name13, @name14, @name16, @deleted)
	END
	ELSE IF @action = 'update'
	BEGIN
		UPDATE T_CODING SET code = @code, code_p = @code_p, code_d = @code_d, noe = @noe, id_parent = @id_parent, name1 = @name1, name2 = @name2,
			name3 = @name3, name4 = @name4, name5 = @name5, name6 = @name6, name11 = @name11, name12 = @name12, name13 = @name13,
			name14 = @name14, name16 = @name16, deleted = @deleted
		WHERE id = @id
	END
	ELSE IF @action = 'delete'
	BEGIN
		DELETE T_CODING WHERE id = @id
	END
	SELECT SCOPE_IDENTITY() _id
END
GO
CREATE PROCEDURE SP_T_CODING2
	@action nvarchar(30),
	@id bigint, @code nvarchar(50), @noe int, @id_parent bigint,
	@name1 nvarchar(max), @name2 nvarchar(max), @name3 nvarchar(max), @name4 nvarchar(max), @name5 nvarchar(max), @name6 nvarchar(max), @deleted bit
AS
BEGIN
	IF @action = 'insert'
	BEGIN
		INSERT INTO T_CODING2 (code, noe, id_parent, name1, name2, name3, name4, name5, name6, deleted)
		VALUES (@code, @noe, @id_parent, @name1, @name2, @name3, @name4, @name5, @name6, @deleted)
	END
	ELSE IF @action = 'update'
	BEGIN
		UPDATE T_CODING2 SET code = @code, noe = @noe, id_parent = @id_parent, name1 = @name1, name2 = @name2, name3 = @name3,
			name4 = @name4, name5 = @name5, name6 = @name6, deleted = @deleted
		WHERE id = @id
	END
	ELSE IF @action = 'delete'
	BEGIN
		DELETE T_CODING2 WHERE id = @id
	END
	SELECT SCOPE_IDENTITY() _id
END
GO

-- Menu rows (noe 0), read by CLS_Main.Menu.Load_Menu2Tree: two groups under the root (id_parent 0)
-- and Common's forms under them.  tag = file|ext|class|form|index|parent|id as AccessMenu.FGetMenu
-- reads it (Noe_TreeTag): file and ext name the DLL beside the program, class the form in it, form
-- 1 a Form or 2 a KryptonForm (Noe_Form), index the key of the user's rights (T_USERS f1),
-- parent the program (Noe_Program, 100 = None), id the row (its p1 holds the form's arguments).
-- Names are written as the program stores text (CLS_Main.OKSTR): Arabic ي and ك, not Persian ی and ک.
INSERT INTO T_MENUS (noe, id, id_parent, code, name, tag, filename, classname, ext, sort) VALUES (0, '1', '0', '', N'سيستم', '||||1|100|1', '', '', '', 1)
INSERT INTO T_MENUS (noe, id, id_parent, code, name, tag, filename, classname, ext, sort) VALUES (0, '2', '0', '', N'ابزار', '||||2|100|2', '', '', '', 2)
INSERT INTO T_MENUS (noe, id, id_parent, code, name, tag, filename, classname, ext, sort) VALUES (0, '11', '1', '', N'تغيير رمز عبور', 'Common|dll|Frm_Change_Password|2|11|100|11', 'Common', 'Frm_Change_Password', 'dll', 1)
INSERT INTO T_MENUS (noe, id, id_parent, code, name, tag, filename, classname, ext, sort) VALUES (0, '12', '1', '', N'تغيير تاريخ كاري', 'Common|dll|Frm_Change_Date|1|12|100|12', 'Common', 'Frm_Change_Date', 'dll', 2)
INSERT INTO T_MENUS (noe, id, id_parent, code, name, tag, filename, classname, ext, sort) VALUES (0, '13', '1', '', N'قفل صفحه', 'Common|dll|Frm_Lock|1|13|100|13', 'Common', 'Frm_Lock', 'dll', 3)
INSERT INTO T_MENUS (noe, id, id_parent, code, name, tag, filename, classname, ext, sort) VALUES (0, '14', '1', '', N'خروج از برنامه', 'Common|dll|Frm_End|2|14|100|14', 'Common', 'Frm_End', 'dll', 4)
INSERT INTO T_MENUS (noe, id, id_parent, code, name, tag, filename, classname, ext, sort) VALUES (0, '21', '2', '', N'پشتيبان گيري از اطلاعات', 'Common|dll|Frm_Backup_DataBase|2|21|100|21', 'Common', 'Frm_Backup_DataBase', 'dll', 1)
INSERT INTO T_MENUS (noe, id, id_parent, code, name, tag, filename, classname, ext, sort) VALUES (0, '22', '2', '', N'بازيابي اطلاعات', 'Common|dll|Frm_Restore_Database|2|22|100|22', 'Common', 'Frm_Restore_Database', 'dll', 2)
INSERT INTO T_MENUS (noe, id, id_parent, code, name, tag, filename, classname, ext, sort) VALUES (0, '23', '2', '', N'اخبار (RSS)', 'Common|dll|Frm_RSS|2|23|100|23', 'Common', 'Frm_RSS', 'dll', 3)
