-- The company tables that the Purchase Variance screen reads.
create table if not exists icitems (
  itemcode varchar(20) not null primary key,
  itemdesc varchar(100)
);
create table if not exists ictran (
  itemcode varchar(20) not null,
  vochtype varchar(10) not null,
  vochdate datetime not null,
  rate decimal(18,2),
  iscancel int
);
