-- Stand-in for the host's document tables: categories and words (FMDocuments.CreateCategory / CreateWord) and the
-- columns of t_doc_ext that the document dialog FDoc and the document depot (FMWebLayer) write. The plug-in's SQL
-- counts t_doc_ext rows by categoryid, wid and rkv_id. Runs after host.sql (which may already define t_doc_ext).
create table if not exists t_doc_category (categoryid int4 primary key, name varchar(100), caption varchar(100), modul varchar(100));
create table if not exists t_doc_word (categoryid int4 not null, wid int4 not null, name varchar(100), primary key (categoryid, wid));
create table if not exists t_doc_ext (categoryid int4, wid int4, rkv_id varchar(100));
alter table t_doc_ext add column if not exists autoid serial;
alter table t_doc_ext add column if not exists filename varchar(260);
alter table t_doc_ext add column if not exists filepath varchar(1000);
alter table t_doc_ext add column if not exists description varchar(1000);
