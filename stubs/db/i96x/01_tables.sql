-- Database stand-in for the building-control system's database i96X: the tables that cmdKombiWeist and Button1 read,
-- with the columns their SQL uses. start.sh makes the database i96x from 01_compat.sql and this file.
create table lans (lanID integer primary key, LanNo integer);
create table Outstations (outstationID integer primary key, lanID integer, NodeAddress integer);
create table StrategyList (theIndex integer primary key, outstationID integer, item varchar(20));
create table PointValue (PointID integer, DataTime timestamp, DataValue double precision);
