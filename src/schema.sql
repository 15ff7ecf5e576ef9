-- Tables of the outward note screen (MySQL/MariaDB).
create table if not exists glmast (
  brancode int not null, vochtype varchar(10) not null, vochno varchar(20) not null,
  vochdate date, trantype varchar(30), corrcode varchar(20), corrdesc varchar(100), prtyname varchar(100),
  remarks varchar(255), stocktypecode int, refno varchar(20), refdate date, refbrancode int,
  transcode varchar(20), vehicleno varchar(30), transcontact varchar(50), fromlocation varchar(100),
  tolocation varchar(100), address varchar(255), telno varchar(30), footer1 varchar(255), footer2 varchar(255),
  spercode varchar(20), iscancel int, cancuser varchar(30), cancdttm varchar(20),
  entruser varchar(30), entrdttm varchar(20), updtuser varchar(30), updtdttm varchar(20),
  primary key (brancode, vochtype, vochno)
);
create table if not exists wmstran (
  brancode int not null, vochtype varchar(10) not null, vochno varchar(20) not null, tranno int not null,
  vochdate date, locacode int, itemcode varchar(30), itemdesc varchar(100),
  qty decimal(15,4), holdqty decimal(15,4), consqty decimal(15,4), retqty decimal(15,4), balqty decimal(15,4),
  stocktypecode int, calccost int, costqty decimal(15,4), stcktran int, drcrtype varchar(1), drcrsign int,
  crqty decimal(15,4), drqty decimal(15,4), freeqty decimal(15,4), rate decimal(15,4), amount decimal(15,4),
  discpct decimal(15,4), discamnt decimal(15,4), staxpct decimal(15,4), staxamnt decimal(15,4), netamnt decimal(15,4),
  iscancel int,
  primary key (brancode, vochtype, vochno, tranno)
);
create table if not exists ictran (
  brancode int, vochtype varchar(10), vochno varchar(20), tranno int, locacode int, itemcode varchar(30),
  pkngunit varchar(10), qty decimal(15,4), iscancel int
);
create table if not exists glaccts (brancode int, acctcode varchar(20), acctdesc varchar(100), strno varchar(30));
create table if not exists icitems (
  itemcode varchar(30), refitemcode varchar(30), itemdesc varchar(100), packsize varchar(20), pkngunit varchar(10),
  brandcode int, iscancel int, inactive int
);
create table if not exists icloca (brancode int, locacode int, locadesc varchar(50), iscancel int, inactive int);
create table if not exists icitembrands (brandcode int, branddesc varchar(50));
create table if not exists adsetup (brancode int, defaloca int, postdate date);
-- The screen selects a branch and a stock type in its lists by Val() of the code, a double.
create table if not exists adbranches (brancode double, brandesc varchar(100));
create table if not exists icstocktypes (stocktypecode double, stocktypedesc varchar(50));
