-- A few masters to work with. adsetup.systchck is left unset.
insert into adbranch values (1,'Head Office',0),(2,'City Branch',0);
insert into adsetup (dcdebitacct,dccreditacct) values ('5101','1301');
insert into adposting values ('20240630');
insert into oesalesper values ('S01','Ahmed Ali',0),('S02','Bina Rao',0);
insert into glaccts values
 (1,'C001','Alpha Stores','0300-1111111',1,0),(1,'C002','Beta Traders','0300-2222222',1,0),(1,'C003','Gamma Mart','0300-3333333',1,0),
 (2,'C001','Alpha Stores','0300-1111111',1,0),(2,'C004','Delta Foods','0300-4444444',1,0),
 (1,'5101','Goods Delivered Not Invoiced','',0,0),(1,'1301','Stock in Trade','',0,0),
 (2,'5101','Goods Delivered Not Invoiced','',0,0),(2,'1301','Stock in Trade','',0,0);
insert into glsalesunits values (1,'Retail','RT',0),(2,'Wholesale','WS',0);
insert into icloca values (1,'Main Store','MS',0),(2,'Warehouse','WH',0);
insert into icitems values
 (101,'Tea 200g',12,'Carton','Pack',0,0),(102,'Sugar 1kg',10,'Bag','Kg',0,0),(103,'Rice 5kg',4,'Sack','Bag',0,0),(104,'Old Coffee',6,'Carton','Jar',1,0);
-- Stock receipts (GRN) with their batches.
insert into glmast (brancode,vochtype,vochno,vochdate,locacode,corrcode,iscancel) values (1,'GRN','GRN-0001','2025-07-01',1,'',0);
insert into ictran (brancode,vochtype,vochno,tranno,vochdate,locacode,itemcode,itemdesc,qty,qtyc,qtyp,costqty,costrate,costamnt,stcktran,drcrtype,drcrsign,iscancel) values
 (1,'GRN','GRN-0001',1,'2025-07-01',1,101,'Tea 200g',240,20,0,240,50,12000,1,'D',1,0),
 (1,'GRN','GRN-0001',2,'2025-07-01',1,102,'Sugar 1kg',100,10,0,100,80,8000,1,'D',1,0),
 (1,'GRN','GRN-0001',3,'2025-07-01',2,103,'Rice 5kg',40,10,0,40,900,36000,1,'D',1,0);
insert into icbatchmast values
 (1,'GRN','GRN-0001',101,'B-T01',120,50,0),(1,'GRN','GRN-0001',101,'B-T02',120,50,0),
 (1,'GRN','GRN-0001',102,'B-S01',100,80,0),(1,'GRN','GRN-0001',103,'B-R01',40,900,0);
-- One delivery challan already saved.
insert into glmast (brancode,vochtype,vochno,vochdate,locacode,locadesc,locaprefix,sunitcode,sunitdesc,sunitprefix,squoteno,corrcode,corrdesc,prtyname,telno,spercode,sperdesc,refno,remarks,iscancel,entruser,entrdate)
 values (1,'DC','25/RT-MS/0001','2025-08-05',1,'Main Store','MS',1,'Retail','RT','','C001','Alpha Stores','Alpha Stores','0300-1111111','S01','Ahmed Ali','PO-77','First delivery',0,'ADMIN','20250805 10:00');
insert into ictran (brancode,vochtype,vochno,tranno,vochdate,locacode,itemcode,itemdesc,sqtqty,qty,qtyc,qtyp,costqty,costrate,costamnt,stcktran,drcrtype,drcrsign,sqtno,itemremarks,iscancel) values
 (1,'DC','25/RT-MS/0001',1,'2025-08-05',1,101,'Tea 200g',0,30,2,6,-30,50,1500,1,'C',-1,'','',0);
insert into icbatchtran values (1,'DC','25/RT-MS/0001','2025-08-05',1,1,101,'B-T01',30,-1,0);
insert into gltran values (1,'DC','25/RT-MS/0001','2025-08-05',1,'5101',1500,0,0),(1,'DC','25/RT-MS/0001','2025-08-05',2,'1301',0,1500,0);
-- Two sales quotations to pick; their lines move no stock.
insert into glmast (brancode,vochtype,vochno,vochdate,corrcode,prtyname,telno,spercode,sperdesc,iscancel) values
 (1,'SQ','SQ-0001','2026-07-20','C003','Gamma Mart','0300-3333333','S02','Bina Rao',0),
 (1,'SQ','SQ-0002','2026-07-25','C002','Beta Traders','0300-2222222','S01','Ahmed Ali',0);
insert into ictran (brancode,vochtype,vochno,tranno,vochdate,itemcode,itemdesc,qty,stcktran,drcrsign,iscancel) values
 (1,'SQ','SQ-0001',1,'2026-07-20',101,'Tea 200g',60,0,0,0),(1,'SQ','SQ-0001',2,'2026-07-20',102,'Sugar 1kg',20,0,0,0),
 (1,'SQ','SQ-0002',1,'2026-07-25',103,'Rice 5kg',8,0,0,0);
