-- Tables of the purchase voucher screen (MariaDB), and the rows it needs to start.

-- Company settings: columns shown, date editing, report-limit days, item base, print name,
-- open period and the purchase account of the ledger posting.
create table adcompany (
  compname varchar(100) not null default '',
  qtyalow int not null default 1,
  qtycalow int not null default 1,
  qtypalow int not null default 1,
  staxalow int not null default 1,
  edtdatealow int not null default 1,
  reportlimitdays int not null default 0,
  itembase varchar(20) not null default 'ITEMCODE',
  perdfrom date not null,
  perdto date not null,
  puracct varchar(15) not null default ''
);

create table adbranches (
  brancode int not null primary key,
  brandesc varchar(100)
);

create table aduserrights (
  userid varchar(20) not null,
  formname varchar(50) not null,
  alowadd int not null default 0,
  alowedt int not null default 0,
  alowdel int not null default 0,
  alowprnt int not null default 0,
  primary key (userid, formname)
);

create table glaccts (
  brancode int not null,
  acctcode varchar(15) not null,
  acctdesc varchar(100),
  address varchar(200),
  telno varchar(50),
  vatno varchar(50),
  strno varchar(50),
  primary key (brancode, acctcode)
);

-- Voucher headers
create table glmast (
  brancode int not null,
  vochtype varchar(5) not null,
  vochno varchar(20) not null,
  vochdate date,
  vochseqno int,
  refno varchar(50),
  refdate varchar(8),
  porno varchar(20),
  squoteno varchar(20),
  sinvtype varchar(5),
  sinvno varchar(20),
  corrcode varchar(15),
  corrdesc varchar(100),
  prtyname varchar(100),
  address varchar(200),
  telno varchar(50),
  vatno varchar(50),
  spercode varchar(15),
  cartcode varchar(15),
  cartamnt decimal(18,4) not null default 0,
  invdiscp decimal(18,4) not null default 0,
  invdisca decimal(18,4) not null default 0,
  salesamnt decimal(18,4) not null default 0,
  remarks varchar(200),
  footer1 varchar(200),
  footer2 varchar(200),
  iscancel int not null default 0,
  cancuser varchar(20),
  cancdttm varchar(20),
  entruser varchar(20),
  entrdttm varchar(20),
  updtuser varchar(20),
  updtdttm varchar(20),
  primary key (brancode, vochtype, vochno)
);

-- Stock lines
create table ictran (
  brancode int not null,
  vochtype varchar(5) not null,
  vochno varchar(20) not null,
  tranno int not null,
  vochdate date,
  locacode int,
  itemcode int,
  itemdesc varchar(200),
  batchid varchar(100),
  pkngunit varchar(10),
  baseunit varchar(10),
  qty decimal(18,4), qtyc decimal(18,4), qtyp decimal(18,4), freeqty decimal(18,4), qtydsp decimal(18,4),
  rate decimal(18,4), curramnt decimal(18,4), exrate decimal(18,4), amount decimal(18,4),
  discpct decimal(18,4), discamnt decimal(18,4), staxpct decimal(18,4), staxamnt decimal(18,4),
  othramnt decimal(18,4), netamnt decimal(18,4), amtbcomm2 decimal(18,4),
  invdiscp decimal(18,4), invdisca decimal(18,4), commpct decimal(18,4), commamnt decimal(18,4), commamnt2 decimal(18,4),
  stcktran int, calccost int, costqty decimal(18,4), costrate decimal(18,4), costamnt decimal(18,4),
  drcrtype char(1), drcrsign int, drqty decimal(18,4), dramount decimal(18,4), crqty decimal(18,4), cramount decimal(18,4),
  trantype varchar(10),
  iscancel int,
  key (brancode, vochtype, vochno),
  key (itemcode, locacode)
);

-- Ledger lines
create table gltran (
  brancode int not null,
  vochtype varchar(5) not null,
  vochno varchar(20) not null,
  tranno int not null,
  vochdate date,
  acctcode varchar(15),
  dramount decimal(18,4) not null default 0,
  cramount decimal(18,4) not null default 0,
  iscancel int not null default 0,
  key (brancode, vochtype, vochno)
);

create table icloca (
  brancode int not null,
  locacode int not null,
  locadesc varchar(100),
  iscancel int,
  inactive int,
  primary key (brancode, locacode)
);

create table icitembrands (
  brandcode varchar(15) not null primary key,
  branddesc varchar(100)
);

create table icunits (
  unitcode varchar(10) not null primary key,
  unitdesc varchar(50)
);

create table icitems (
  itemcode int not null primary key,
  refitemcode varchar(30),
  itemdesc varchar(200),
  pkngunit varchar(10),
  packsize decimal(18,4),
  wtpunit decimal(18,4),
  brandcode varchar(15),
  iscancel int,
  inactive int
);

-- Item prices per branch
create table icitemrate (
  brancode int not null,
  itemcode int not null,
  prprice decimal(18,4),
  staxpct decimal(18,4),
  iscancel int,
  primary key (brancode, itemcode)
);

insert into adcompany (compname, perdfrom, perdto, puracct)
values ('My Company', makedate(year(curdate()), 1), makedate(year(curdate()) + 1, 1) - interval 1 day, 'PURCHASE');
insert into glaccts (brancode, acctcode, acctdesc) values (1, 'PURCHASE', 'Purchases');
insert into adbranches values (1, 'Head Office');
insert into aduserrights values ('ADMIN', 'POUpdtPUR', 1, 1, 1, 1);
insert into icunits values ('SQM', 'Square Metre'), ('PCS', 'Pieces'), ('SET', 'Set'), ('BOX', 'Box');
