CREATE TABLE IF_TBL (
  IF_folder VARCHAR(255),
  IF_type SMALLINT,
  IF_processaction SMALLINT,
  IF_copy SMALLINT,
  IF_append SMALLINT,
  IF_appendtext VARCHAR(32),
  IF_appenddate SMALLINT,
  IF_name23mod VARCHAR(8),
  IF_xtrastr1 VARCHAR(50),
  IF_xtrastr2 VARCHAR(50)
);
CREATE TABLE OF_TBL (
  OF_folder VARCHAR(255),
  OF_owner VARCHAR(255),
  OF_outfolder VARCHAR(255),
  OF_xtrastr1 VARCHAR(50),
  OF_xtrastr2 VARCHAR(50)
);
CREATE TABLE FS_TBL (
  FS_folder VARCHAR(255),
  FS_spec VARCHAR(64),
  FS_append SMALLINT,
  FS_appendtext VARCHAR(32),
  FS_appenddate SMALLINT,
  FS_name23mod VARCHAR(8),
  FS_xtrastr1 VARCHAR(50),
  FS_xtrastr2 VARCHAR(50),
  FS_xtrastr3 VARCHAR(50),
  FS_reformat SMALLINT,
  FS_inrec SMALLINT,
  FS_incr SMALLINT,
  FS_inlf SMALLINT,
  FS_in1 SMALLINT,
  FS_in2 SMALLINT,
  FS_in3 SMALLINT,
  FS_outrec SMALLINT,
  FS_outcr SMALLINT,
  FS_outlf SMALLINT,
  FS_out1 SMALLINT,
  FS_out2 SMALLINT,
  FS_out3 SMALLINT
);
