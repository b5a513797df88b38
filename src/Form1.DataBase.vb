Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole shop database in one pass on SQL0cnn: database, login, user, role, schema,
    ''' then the tables and their reference rows. The order is fixed. The login names the database
    ''' as its default. The user needs the login and the USE. The role and schema need the user, and
    ''' every table lives in schema Prinorex. Nothing undoes earlier steps: an exception from any
    ''' ExecuteNonQuery ends the method there, skips Dialog3.Close and leaves the objects created so
    ''' far on the server. SQL0cnn must be open, and its login must hold rights to create databases
    ''' and logins. ProgressBar1 values are literals from 0 up to 100, and the Value setter throws
    ''' ArgumentOutOfRangeException outside the bar's Minimum and Maximum, so an added step means
    ''' renumbering within that range.
    ''' </summary>
    Public Sub DataBaseLoad()

        'データベース作成中だと表示
        Dialog3.StartPosition = FormStartPosition.Manual
        ' "/" in Visual Basic gives a Double, and the Point constructor takes Integers, so each
        ' coordinate is rounded to nearest, with ties going to even. Example: a 1366-wide screen
        ' and a 301-wide dialog give 532.5, which becomes 532; 1920 and 400 give 760. The dialog
        ' is centred on the primary screen, whichever screen the main form is on.
        Dialog3.Location = New System.Drawing.Point( _
            (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Dialog3.Width) / 2, _
            (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Dialog3.Height) / 2)
        ' Show is modeless, so this method carries on at once on the UI thread while the dialog is
        ' up.
        Dialog3.Show()

        'プログレスバーを0に初期化
        Dialog3.ProgressBar1.Value = 0

        'イベントが発生するのを待っているスレッドを解放
        System.Windows.Forms.Application.DoEvents()

        '0.データベース作成  CREATE DATABASE BeautyDataBase
        Dialog3.ProgressBar1.Value = 1
        ' Each step disposes the previous command before replacing it. SQL0cmd must already hold a
        ' command object here, because this first call comes before any assignment in this method.
        SQL0cmd.Dispose()
        ' CREATE DATABASE cannot run inside a user transaction, so SQL0cnn must not have one open.
        ' Once the database exists, a second run of this method fails on this statement.
        strXQuery = "CREATE DATABASE BeautyDataBase"
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'SQL実行（login作成　CREATE LOGIN NiraiKanai WITH PASSWORD = '<PASSWORD>', DEFAULT_DATABASE=BeautyDataBase, DEFAULT_LANGUAGE=JAPANESE）
        Dialog3.ProgressBar1.Value = 2
        SQL0cmd.Dispose()
        ' DEFAULT_DATABASE must name a database that already exists, which is why this follows the
        ' CREATE DATABASE step. DEFAULT_LANGUAGE sets the session language for this login, which
        ' governs month names, server messages and how ambiguous date strings are read.
        strXQuery = "CREATE LOGIN NiraiKanai WITH PASSWORD = '<PASSWORD>', DEFAULT_DATABASE=BeautyDataBase, DEFAULT_LANGUAGE=JAPANESE"
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'SQL実行（BeautyDataBase指定　USE BeautyDataBase）
        Dialog3.ProgressBar1.Value = 3
        SQL0cmd.Dispose()
        ' The context set by USE stays on SQL0cnn for the commands that follow; none of the later
        ' statements names the database. The user, schema and tables below land in BeautyDataBase
        ' only while this same connection stays open between commands.
        strXQuery = "USE BeautyDataBase"
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'SQL実行（ユーザー作成　CREATE USER Kariyusi FOR LOGIN NiraiKanai WITH DEFAULT_SCHEMA=dbo）
        Dialog3.ProgressBar1.Value = 4
        SQL0cmd.Dispose()
        ' A user is created in the current database, so this has to come after the USE. With
        ' DEFAULT_SCHEMA=dbo, unqualified names from this user resolve to dbo, not to Prinorex, so
        ' queries against the tables below need the Prinorex. prefix.
        strXQuery = "CREATE USER Kariyusi FOR LOGIN NiraiKanai WITH DEFAULT_SCHEMA=dbo"
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'SQL実行（Kariyusiを[DB管理者]に追加　sp_addrolemember 'db_owner', 'Kariyusi'）
        Dialog3.ProgressBar1.Value = 5
        SQL0cmd.Dispose()
        ' A procedure call that is the first statement of a batch runs without EXEC, so plain
        ' command text works here. The role change needs the user from the step before.
        strXQuery = "sp_addrolemember 'db_owner', 'Kariyusi'"
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'SQL実行（スキーマ作成　CREATE SCHEMA Prinorex AUTHORIZATION Kariyusi）
        Dialog3.ProgressBar1.Value = 6
        SQL0cmd.Dispose()
        ' CREATE SCHEMA must be the only statement in its batch, which a command of its own
        ' satisfies. AUTHORIZATION makes the user created above the owner, and every CREATE TABLE
        ' below needs this schema to exist.
        strXQuery = "CREATE SCHEMA Prinorex AUTHORIZATION Kariyusi "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '1.テーブル作成　CREATE TABLE MST_Room 
        Dialog3.ProgressBar1.Value = 7
        SQL0cmd.Dispose()
        ' rm_cd is a plain key with no IDENTITY, so callers supply room codes and a duplicate
        ' insert fails. Quoted defaults such as '0' on int columns are converted by SQL Server to
        ' the number 0. Every getdate() default fills only when the column is left out of an
        ' INSERT, and later updates do not refresh it.
        strXQuery = "CREATE TABLE Prinorex.MST_Room (rm_cd int NOT NULL PRIMARY KEY,rm_nm varchar(64) NOT NULL default '',rm_sz1 int default '0',rm_sz2 int default '0',rm_update datetime NOT NULL DEFAULT (getdate()),rm_emp_cd int NOT NULL default '0') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '2.テーブル作成  CREATE TABLE TRN_SalesDetails 
        Dialog3.ProgressBar1.Value = 8
        SQL0cmd.Dispose()
        ' No foreign keys are declared anywhere in this schema. uri_rt_cd, uri_op_cd, uri_stf_cd
        ' and uri_mb_cd match the widths of rt_cd, op_cd, stf_cd and mb_cd, and only the program
        ' keeps those links. uri_shimei_flg is NOT NULL with no default, so every INSERT into this
        ' table must give it a value.
        strXQuery = "CREATE TABLE Prinorex.TRN_SalesDetails (id int NOT NULL PRIMARY KEY IDENTITY,uri_rec_nm int NOT NULL default '0',uri_d datetime default NULL,uri_start datetime default NULL,uri_end datetime default NULL,uri_status int NOT NULL default '0',uri_rt_cd varchar(4) NOT NULL default '',uri_op_cd varchar(4) NOT NULL default '',uri_rm_cd varchar(2) NOT NULL default '',uri_stf_cd varchar(8) NOT NULL default '',uri_encho_cnt int NOT NULL default '0',uri_shimei_flg char(2) NOT NULL,uri_mb_cd varchar(8) NOT NULL default '',uri_mb_nm varchar(64) NOT NULL default '',uri_mb_tel varchar(24) NOT NULL default '',uri_mb_cel varchar(24) NOT NULL default '',uri_ld_cd varchar(8) NOT NULL default '',uri_Accounting_flg char(1) NOT NULL default '1',uri_u_encho int default '0',uri_u_shimei int default '0',uri_u_course int default '0',uri_u_kingaku int default '0',uri_g_encho int default '0',uri_g_shimei int default '0',uri_g_course int default '0',uri_g_kingaku int default '0',uri_del_flg char(1) NOT NULL default '',uri_create datetime default NULL,uri_update datetime NOT NULL DEFAULT (getdate()),uri_emp_cd int NOT NULL default '0') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '3.テーブル作成  CREATE TABLE MST_Course 
        Dialog3.ProgressBar1.Value = 9
        SQL0cmd.Dispose()
        ' Only id is unique here; rt_cd carries no unique constraint, so duplicate course codes
        ' are accepted. Every column except id, rt_del_flg and rt_update is NOT NULL without a
        ' default and must be given on insert.
        strXQuery = "CREATE TABLE Prinorex.MST_Course (id int NOT NULL PRIMARY KEY IDENTITY,rt_cd varchar(4) NOT NULL,rt_nm varchar(64) NOT NULL,rt_time int NOT NULL,rt_kingaku int NOT NULL,rt_rieki int NOT NULL,rt_del_flg char(1) NOT NULL default '',rt_update datetime NOT NULL DEFAULT (getdate()),rt_emp_cd int NOT NULL) "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '休憩入力 insert into Prinorex.MST_Course (rt_cd,rt_nm,rt_time,rt_kingaku,rt_rieki,rt_del_flg,rt_emp_cd) values ('0000','休憩',30,0,0,'0',0)
        Dialog3.ProgressBar1.Value = 10
        SQL0cmd.Dispose()
        ' On the freshly created table this break row takes id 1. It gives a value for every
        ' column that has no default, including rt_emp_cd.
        strXQuery = "insert into Prinorex.MST_Course (rt_cd,rt_nm,rt_time,rt_kingaku,rt_rieki,rt_del_flg,rt_emp_cd) values ('0000','休憩',30,0,0,'0',0) "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '4.テーブル作成  CREATE TABLE MST_Option 
        Dialog3.ProgressBar1.Value = 11
        SQL0cmd.Dispose()
        ' Same shape as MST_Course with op_ prefixes; op_cd has no unique constraint either, and
        ' the same columns must be given on insert.
        strXQuery = "CREATE TABLE Prinorex.MST_Option (id int NOT NULL PRIMARY KEY IDENTITY,op_cd varchar(4) NOT NULL,op_nm varchar(64) NOT NULL,op_time int NOT NULL,op_kingaku int NOT NULL,op_rieki int NOT NULL,op_del_flg char(1) NOT NULL default '',op_update datetime NOT NULL DEFAULT (getdate()),op_emp_cd int NOT NULL) "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '5.テーブル作成  CREATE TABLE MST_OfficeHours 
        Dialog3.ProgressBar1.Value = 12
        SQL0cmd.Dispose()
        ' oh_cd is an IDENTITY key, so the server numbers rows in insert order starting at 1, and
        ' callers cannot choose the code.
        strXQuery = "CREATE TABLE Prinorex.MST_OfficeHours (oh_cd int NOT NULL PRIMARY KEY IDENTITY,oh_time varchar(8) NOT NULL default '',oh_span int NOT NULL default '0',oh_flg int NOT NULL default '0') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '6.テーブル作成  CREATE TABLE TRN_ShiftHours
        Dialog3.ProgressBar1.Value = 13
        SQL0cmd.Dispose()
        ' The late, earlier and absence flags default to '0', while sft_del_flg defaults to ''.
        ' Code that tests the delete flag sees '' on rows inserted without it.
        strXQuery = "CREATE TABLE Prinorex.TRN_ShiftHours (id int NOT NULL PRIMARY KEY IDENTITY,sft_dsp_idx int default NULL,sft_work_d datetime default NULL,sft_start datetime default NULL,sft_end datetime default NULL,sft_shukin datetime default NULL,sft_taikin datetime default NULL,sft_stf_cd varchar(8) NOT NULL default '',sft_sfg_cd varchar(4) default NULL,sft_late_flg char(1) NOT NULL default '0',sft_earlier_flg char(1) NOT NULL default '0',sft_absence_flg char(1) NOT NULL default '0',sft_del_flg char(1) NOT NULL default '',sft_honshi_cnt int NOT NULL default '0',sft_netshi_cnt int NOT NULL default '0',sft_update datetime NOT NULL DEFAULT (getdate()),sft_emp_cd int NOT NULL default '0') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '7.テーブル作成  CREATE TABLE TBL_Staff 
        Dialog3.ProgressBar1.Value = 14
        SQL0cmd.Dispose()
        ' stf_del_flg defaults to '0' here, while the delete flags in TRN_SalesDetails,
        ' TBL_Visitor and the course and option tables default to ''. stf_pr and stf_comment are
        ' text columns, NOT NULL with default ''.
        strXQuery = "CREATE TABLE Prinorex.TBL_Staff (id int NOT NULL PRIMARY KEY IDENTITY,stf_cd varchar(8) NOT NULL default '',stf_name varchar(64) NOT NULL default '',stf_furigana varchar(64) NOT NULL default '',stf_nickname varchar(64) NOT NULL default '',stf_address varchar(128) NOT NULL default '',stf_zipcode varchar(8) NOT NULL default '',stf_tel varchar(24) NOT NULL default '',stf_cel varchar(24) NOT NULL default '',stf_birthday datetime default NULL,stf_entering datetime default NULL,stf_registration datetime default NULL,stf_prefecture varchar(24) NOT NULL default '',stf_license varchar(32) NOT NULL default '',stf_height int default 0,stf_weight int default 0,stf_bust int default 0,stf_waist int default 0,stf_hip int default 0,stf_cup char(1) NOT NULL default '',stf_img_file varchar(256) NOT NULL default '',stf_pass varchar(24) NOT NULL default '',stf_start_time varchar(5) NOT NULL default '',stf_end_time varchar(5) NOT NULL default '',stf_pr text NOT NULL default '',stf_comment text NOT NULL default '',stf_web_flg char(1) NOT NULL default '0',stf_del_flg char(1) NOT NULL default '0',stf_update datetime NOT NULL DEFAULT (getdate()),stf_emp_cd int NOT NULL default 0) "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '8.テーブル作成  CREATE TABLE MST_Area
        Dialog3.ProgressBar1.Value = 15
        SQL0cmd.Dispose()
        ' ar_cd is varchar(2), the same width as TBL_Visitor.mb_area, so area codes must stay two
        ' characters. Because it is the primary key, running any of the inserts below a second
        ' time fails with a duplicate key.
        strXQuery = "CREATE TABLE Prinorex.MST_Area (ar_cd varchar(2) NOT NULL PRIMARY KEY,ar_nm varchar(64) NOT NULL default '') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('01','北海道')
        Dialog3.ProgressBar1.Value = 16
        SQL0cmd.Dispose()
        ' Rows go in as 01 to 47, then 99. Each insert moves the progress value up by one, so
        ' adding or removing a row shifts every later value.
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('01','北海道') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('02','青森県')
        Dialog3.ProgressBar1.Value = 17
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('02','青森県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('03','岩手県')
        Dialog3.ProgressBar1.Value = 18
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('03','岩手県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('04','宮城県')
        Dialog3.ProgressBar1.Value = 19
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('04','宮城県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('05','秋田県')
        Dialog3.ProgressBar1.Value = 20
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('05','秋田県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('06','山形県')
        Dialog3.ProgressBar1.Value = 21
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('06','山形県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('07','福島県')
        Dialog3.ProgressBar1.Value = 22
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('07','福島県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()


        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('08','東京都')
        Dialog3.ProgressBar1.Value = 23
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('08','東京都') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('09','神奈川県')
        Dialog3.ProgressBar1.Value = 24
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('09','神奈川県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('10','埼玉県')
        Dialog3.ProgressBar1.Value = 25
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('10','埼玉県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('11','千葉県')
        Dialog3.ProgressBar1.Value = 26
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('11','千葉県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('12','茨城県')
        Dialog3.ProgressBar1.Value = 27
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('12','茨城県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('13','栃木県')
        Dialog3.ProgressBar1.Value = 28
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('13','栃木県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('14','群馬県')
        Dialog3.ProgressBar1.Value = 29
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('14','群馬県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('15','山梨県')
        Dialog3.ProgressBar1.Value = 30
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('15','山梨県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('16','新潟県')
        Dialog3.ProgressBar1.Value = 31
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('16','新潟県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('17','長野県')
        Dialog3.ProgressBar1.Value = 32
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('17','長野県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('18','富山県')
        Dialog3.ProgressBar1.Value = 33
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('18','富山県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('19','石川県')
        Dialog3.ProgressBar1.Value = 34
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('19','石川県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('20','福井県')
        Dialog3.ProgressBar1.Value = 35
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('20','福井県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('21','愛知県')
        Dialog3.ProgressBar1.Value = 36
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('21','愛知県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('22','岐阜県')
        Dialog3.ProgressBar1.Value = 37
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('22','岐阜県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('23','静岡県')
        Dialog3.ProgressBar1.Value = 38
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('23','静岡県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('24','三重県')
        Dialog3.ProgressBar1.Value = 39
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('24','三重県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('25','大阪府')
        Dialog3.ProgressBar1.Value = 40
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('25','大阪府') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('26','兵庫県')
        Dialog3.ProgressBar1.Value = 41
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('26','兵庫県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('27','京都府')
        Dialog3.ProgressBar1.Value = 42
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('27','京都府') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('28','滋賀県')
        Dialog3.ProgressBar1.Value = 43
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('28','滋賀県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('29','奈良県')
        Dialog3.ProgressBar1.Value = 44
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('29','奈良県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('30','和歌山県')
        Dialog3.ProgressBar1.Value = 45
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('30','和歌山県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('31','鳥取県')
        Dialog3.ProgressBar1.Value = 46
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('31','鳥取県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('32','島根県')
        Dialog3.ProgressBar1.Value = 47
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('32','島根県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('33','岡山県')
        Dialog3.ProgressBar1.Value = 48
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('33','岡山県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('34','広島県')
        Dialog3.ProgressBar1.Value = 49
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('34','広島県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('35','山口県')
        Dialog3.ProgressBar1.Value = 50
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('35','山口県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('36','徳島県')
        Dialog3.ProgressBar1.Value = 51
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('36','徳島県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('37','香川県')
        Dialog3.ProgressBar1.Value = 52
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('37','香川県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('38','愛媛県')
        Dialog3.ProgressBar1.Value = 53
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('38','愛媛県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('39','高知県')
        Dialog3.ProgressBar1.Value = 54
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('39','高知県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('40','福岡県')
        Dialog3.ProgressBar1.Value = 55
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('40','福岡県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('41','佐賀県')
        Dialog3.ProgressBar1.Value = 56
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('41','佐賀県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('42','長崎県')
        Dialog3.ProgressBar1.Value = 57
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('42','長崎県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('43','熊本県')
        Dialog3.ProgressBar1.Value = 58
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('43','熊本県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('44','大分県')
        Dialog3.ProgressBar1.Value = 59
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('44','大分県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('45','宮崎県')
        Dialog3.ProgressBar1.Value = 60
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('45','宮崎県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('46','鹿児島県')
        Dialog3.ProgressBar1.Value = 61
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('46','鹿児島県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('47','沖縄県')
        Dialog3.ProgressBar1.Value = 62
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('47','沖縄県') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('99','その他')
        Dialog3.ProgressBar1.Value = 63
        SQL0cmd.Dispose()
        ' '99' is the catch-all code. The hair, skin and allergy lists below use '99' the same
        ' way, for an unknown value.
        strXQuery = "INSERT INTO Prinorex.MST_Area (ar_cd,ar_nm) VALUES ('99','その他') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '9.テーブル作成  CREATE TABLE MST_Hair
        Dialog3.ProgressBar1.Value = 64
        SQL0cmd.Dispose()
        ' hr_cd is two characters to match TBL_Visitor.mb_hair.
        strXQuery = "CREATE TABLE Prinorex.MST_Hair (hr_cd varchar(2) NOT NULL PRIMARY KEY,hr_nm varchar(64) NOT NULL default '') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('01','硬い髪・ダメージ')
        Dialog3.ProgressBar1.Value = 65
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('01','硬い髪・ダメージ') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('02','硬い髪・ぱさつきクセ毛')
        Dialog3.ProgressBar1.Value = 66
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('02','硬い髪・ぱさつきクセ毛') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('03','硬い髪・普通')
        Dialog3.ProgressBar1.Value = 67
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('03','硬い髪・普通') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('04','普通髪・ダメージ')
        Dialog3.ProgressBar1.Value = 68
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('04','普通髪・ダメージ') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('05','普通髪・ぱさつきクセ毛')
        Dialog3.ProgressBar1.Value = 69
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('05','普通髪・ぱさつきクセ毛') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('06','普通髪・普通')
        Dialog3.ProgressBar1.Value = 70
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('06','普通髪・普通') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('07','軟らかい髪・ダメージ')
        Dialog3.ProgressBar1.Value = 71
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('07','軟らかい髪・ダメージ') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('08','軟らかい髪・ぱさつきクセ毛')
        Dialog3.ProgressBar1.Value = 72
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('08','軟らかい髪・ぱさつきクセ毛') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('09','軟らかい髪・普通')
        Dialog3.ProgressBar1.Value = 73
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('09','軟らかい髪・普通') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('99','不明')
        Dialog3.ProgressBar1.Value = 74
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Hair (hr_cd,hr_nm) VALUES ('99','不明') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '10.テーブル作成  CREATE TABLE MST_Skin
        Dialog3.ProgressBar1.Value = 75
        SQL0cmd.Dispose()
        ' sk_cd is two characters to match TBL_Visitor.mb_skin.
        strXQuery = "CREATE TABLE Prinorex.MST_Skin (sk_cd varchar(2) NOT NULL PRIMARY KEY,sk_nm varchar(64) NOT NULL default '') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('01','普通肌')
        Dialog3.ProgressBar1.Value = 76
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('01','普通肌') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('02','乾燥肌')
        Dialog3.ProgressBar1.Value = 77
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('02','乾燥肌') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('03','脂性肌')
        Dialog3.ProgressBar1.Value = 78
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('03','脂性肌') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('04','混合肌')
        Dialog3.ProgressBar1.Value = 79
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('04','混合肌') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('05','敏感肌')
        Dialog3.ProgressBar1.Value = 80
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('05','敏感肌') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'データ登録  INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('99','不明')
        Dialog3.ProgressBar1.Value = 81
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Skin (sk_cd,sk_nm) VALUES ('99','不明') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '11.テーブル作成  CREATE TABLE MST_Allergy
        Dialog3.ProgressBar1.Value = 82
        SQL0cmd.Dispose()
        ' al_cd is two characters to match TBL_Visitor.mb_allergy.
        strXQuery = "CREATE TABLE Prinorex.MST_Allergy (al_cd varchar(2) NOT NULL PRIMARY KEY,al_nm varchar(64) NOT NULL default '') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Allergy (al_cd,al_nm) VALUES ('01','なし')
        Dialog3.ProgressBar1.Value = 83
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Allergy (al_cd,al_nm) VALUES ('01','なし') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Allergy (al_cd,al_nm) VALUES ('02','あり')
        Dialog3.ProgressBar1.Value = 84
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Allergy (al_cd,al_nm) VALUES ('02','あり') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()
        'データ登録  INSERT INTO Prinorex.MST_Allergy (al_cd,al_nm) VALUES ('99','不明')
        Dialog3.ProgressBar1.Value = 85
        SQL0cmd.Dispose()
        strXQuery = "INSERT INTO Prinorex.MST_Allergy (al_cd,al_nm) VALUES ('99','不明') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()


        '12.テーブル作成  CREATE TABLE TBL_Visitor
        Dialog3.ProgressBar1.Value = 86
        SQL0cmd.Dispose()
        ' Unlike the staff table, most visitor columns allow NULL and default to it, so code
        ' reading them has to handle DBNull. mb_cd is NOT NULL but not unique. mb_notice and
        ' mb_history are text columns with no default.
        strXQuery = "CREATE TABLE Prinorex.TBL_Visitor (id int NOT NULL PRIMARY KEY IDENTITY,mb_cd varchar(8) NOT NULL default '',mb_name varchar(64) default NULL,mb_furigana varchar(64) default NULL,mb_zipcode varchar(8) default NULL,mb_address1 varchar(128) default NULL,mb_address2 varchar(128) default NULL,mb_area varchar(2) default NULL,mb_sex varchar(2) default NULL,mb_birthday datetime default NULL,mb_tel varchar(24) default NULL,mb_cel varchar(24) default NULL,mb_mail varchar(128) default NULL,mb_hair varchar(2) default NULL,mb_skin varchar(2) default NULL,mb_allergy varchar(2) default NULL,mb_notice text,mb_history text,mb_acc_point int default NULL,mb_dig_point int default NULL,mb_pass varchar(24) default NULL,mb_refusal char(1) default '0',mb_del_flg char(1) NOT NULL default '',mb_update datetime NOT NULL DEFAULT (getdate()),mb_emp_cd int NOT NULL default '0') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '13.テーブル作成  CREATE TABLE TRN_VisitorHistory
        Dialog3.ProgressBar1.Value = 87
        SQL0cmd.Dispose()
        ' mbh_comment is NOT NULL with no default, so every insert must supply it. mbh_mb_cd and
        ' mbh_stf_cd are eight characters, like mb_cd and stf_cd.
        strXQuery = "CREATE TABLE Prinorex.TRN_VisitorHistory (id int NOT NULL PRIMARY KEY IDENTITY,mbh_mb_cd varchar(8) NOT NULL default '',mbh_stf_cd varchar(8) NOT NULL default '',mbh_d datetime default NULL,mbh_comment text NOT NULL,mbh_value_flg char(1) default NULL,mbh_del_flg char(1) default '0',mbh_update datetime NOT NULL DEFAULT (getdate()),mbh_emp_cd int NOT NULL default '0') "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        '14-2.テーブル作成  CREATE TABLE MST_ShopStatus
        Dialog3.ProgressBar1.Value = 90
        SQL0cmd.Dispose()
        ' No row is inserted here, so the table starts empty. sp_emp_cd is NOT NULL with no
        ' default, so the first save of shop details has to supply it.
        strXQuery = "CREATE TABLE Prinorex.MST_ShopStatus (id int NOT NULL PRIMARY KEY IDENTITY,sp_name varchar(128) default NULL,sp_zipcode varchar(8) default NULL,sp_address varchar(128) default NULL,sp_tel varchar(24) default NULL,sp_open varchar(5) default NULL,sp_close varchar(5) default NULL,sp_key_num varchar(64) default NULL,sp_update datetime NOT NULL DEFAULT (getdate()),sp_emp_cd int NOT NULL) "
        SQL0cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn
        SQL0cmd.ExecuteNonQuery()

        'プログレスバーを100にセット
        Dialog3.ProgressBar1.Value = 100

        'データベース作成中ダイヤログを閉じる
        Dialog3.Close()
    End Sub

End Class
