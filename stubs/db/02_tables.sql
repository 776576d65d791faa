-- Database stand-in, part 2: the host's tables that the plug-in's jobs read and write, with the columns and
-- types their SQL and DataRow reads need. A bit is a smallint here.

-- waste management (Abfallmanagement)
create table T_ABM_BereichLiegZuw (id serial primary key, rkv_id varchar(20), beauftragter varchar(100));
create table t_abm_zuw (id serial primary key, rkv_id varchar(20), jahr integer, abgeschlossen smallint, zurkvid varchar(20));
create table T_ABM_EINZELEINGABE (id serial primary key, rkv_id varchar(20), jahr integer, beauftragter varchar(100),
  NameEinzelEingabe varchar(100), Unterscheidung varchar(50), Abgeschlossen smallint, zurkvid varchar(20));

-- inventory (Inventarmanagement)
create table t_um_inventar_sap (id serial primary key, inventarnummer varchar(50), bezeichnung varchar(255),
  "bezeichnung 2" varchar(255), ixfms_rkvid varchar(50));
