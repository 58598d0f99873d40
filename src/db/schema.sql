-- The tables and columns that the DC screen reads and writes (MariaDB, lower_case_table_names=1).
-- glmast's audit dates are text: the screen writes '' and 'yyyyMMdd HH:mm' into them.
-- Store and sales unit codes are double, the type of Val(code) by which the screen selects them in its lists.
create table adbranch (brancode int primary key, branname varchar(50), iscancel int default 0);
create table adsetup (systchck varchar(8), dcdebitacct varchar(15), dccreditacct varchar(15));
create table adposting (postdate varchar(8));
create table oesalesper (acctcode varchar(15) primary key, acctdesc varchar(50), iscancel int default 0);
create table glaccts (brancode int, acctcode varchar(15), acctdesc varchar(50), telno varchar(50), iscust int default 0, iscancel int default 0, primary key (brancode, acctcode));
create table glsalesunits (sunitcode double primary key, sunitdesc varchar(50), sunitprefix varchar(10), iscancel int default 0);
create table icloca (locacode double primary key, locadesc varchar(50), locaprefix varchar(10), iscancel int default 0);
create table icitems (itemcode int primary key, itemdesc varchar(100), packsize double, pkngunit varchar(15), measunit varchar(15), inactive int default 0, iscancel int default 0);
create table glmast (
  brancode int, vochtype varchar(10), vochno varchar(30), vochdate date,
  locacode int, locadesc varchar(50), locaprefix varchar(10), sunitcode int, sunitdesc varchar(50), sunitprefix varchar(10),
  squoteno varchar(30), corrcode varchar(15), corrdesc varchar(100), prtyname varchar(100), telno varchar(50),
  spercode varchar(15), sperdesc varchar(50), refno varchar(25), remarks varchar(100),
  iscancel int default 0, cancuser varchar(20), cancdate varchar(20), entruser varchar(20), entrdate varchar(20), updtuser varchar(20), updtdate varchar(20),
  primary key (brancode, vochtype, vochno));
create table ictran (
  brancode int, vochtype varchar(10), vochno varchar(30), tranno int, vochdate date, locacode int, itemcode int, itemdesc varchar(100),
  porno varchar(30), porqty double, sqtno varchar(30), sqtqty double, qty double, qtyc double, qtyp double,
  rate double, amount double, discpct double, discamnt double, staxpct double, staxamnt double, netamnt double,
  calccost int, costqty double, costrate double, costamnt double, stcktran int, drcrtype char(1), drcrsign int,
  drqty double, dramount double, crqty double, cramount double, itemremarks varchar(100), batchid varchar(30), iscancel int default 0,
  index (brancode, vochtype, vochno), index (itemcode));
create table icbatchmast (brancode int, vochtype varchar(10), vochno varchar(30), itemcode int, batchid varchar(30), batchqty double, batchrate double, iscancel int default 0);
create table icbatchtran (brancode int, vochtype varchar(10), vochno varchar(30), vochdate date, tranno int, locacode int, itemcode int, batchid varchar(30), batchqty double, drcrsign int, iscancel int default 0);
create table icitemstock (brancode int, vochtype varchar(10), vochno varchar(30), locacode int, itemcode int, stockqty double, iscancel int default 0);
create table gltran (brancode int, vochtype varchar(10), vochno varchar(30), vochdate date, tranno int, acctcode varchar(15), dramount double, cramount double, iscancel int default 0);
