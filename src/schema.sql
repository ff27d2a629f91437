-- The saved queries, in database1 (the settings file's eighth field). Plain SQL Server DDL that
-- SQLite takes as well.
create table soc_query (
  query_id int not null primary key,
  query_name nvarchar(100) not null,
  query_desc nvarchar(4000),
  query_text nvarchar(4000) not null,
  query_date datetime not null,
  query_user nvarchar(50) not null
);
create table soc_query_fields (
  query_id int not null,
  field_tbl nvarchar(128) not null,
  field_name nvarchar(128) not null
);
