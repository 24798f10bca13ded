-- Rows the tests start from (on top of schema.sql's own rows).
insert into adbranches values (2, 'Branch Two');
insert into aduserrights values ('CLERK', 'POUpdtPUR', 1, 0, 1, 0);
insert into glaccts values
  (1, 'S001', 'Supplier One', '1 Main St', '555-0101', 'VAT-1', 'STR-1'),
  (1, 'C001', 'Cartage Co', '', '', '', ''),
  (2, 'S002', 'Branch Two Supplier', '', '', '', '');
insert into icloca values (1, 1, 'Main Store', 0, 0), (1, 2, 'Back Store', 0, 0), (1, 3, 'Old Store', 0, 1), (2, 1, 'B2 Store', 0, 0);
insert into icitembrands values ('BR1', 'Acme');
insert into icitems values
  (101, 'R101', 'Floor Tile', 'SQM', 10, 1.44, 'BR1', 0, 0),
  (102, 'R102', 'Screws', 'PCS', 100, 1, 'BR1', 0, 0),
  (103, 'R103', 'Tile Box', 'BOX', 12, 1, 'BR1', 0, 0),
  (104, 'R104', 'Old Item', 'PCS', 1, 1, 'BR1', 0, 1);
insert into icitemrate values (1, 101, 25, 17, 0), (1, 102, 2, 0, 0), (1, 103, 5, 10, 0);
-- Purchase vouchers: an old one, a recent one, a cancelled one; branch 2 has its own.
insert into glmast (brancode, vochtype, vochno, vochdate, corrcode, prtyname, salesamnt, iscancel) values
  (1, 'PUR', '000001', curdate() - interval 40 day, 'S001', 'Supplier One', 100, 0),
  (1, 'PUR', '000002', curdate(), 'S001', 'Supplier One', 200, 0),
  (1, 'PUR', '000003', curdate(), 'S001', 'Supplier One', 300, 1),
  (2, 'PUR', '000001', curdate(), 'S002', 'Branch Two Supplier', 400, 0);
insert into ictran (brancode, vochtype, vochno, tranno, vochdate, locacode, itemcode, itemdesc, pkngunit, qty, qtyc, qtyp,
  rate, amount, discpct, discamnt, staxpct, staxamnt, netamnt, invdiscp, invdisca, batchid, stcktran, drcrsign, iscancel) values
  (1, 'PUR', '000002', 2, curdate(), 1, 102, 'Screws', 'PCS', 100, 0, 100, 2, 200, 0, 0, 0, 0, 200, 0, 0, 'B1', 1, 1, 0),
  (1, 'PUR', '000001', 2, curdate() - interval 40 day, 2, 102, 'Screws', 'PCS', 30, 0, 30, 2, 60, 0, 0, 0, 0, 60, 0, 0, 'B0', 1, 1, 0);
-- Purchase orders: an open one with two lines and a cancelled one.
insert into glmast (brancode, vochtype, vochno, vochdate, refno, corrcode, prtyname, cartcode, cartamnt, invdiscp, invdisca, iscancel) values
  (1, 'POR', '000001', curdate(), 'PO-A', 'S001', 'Supplier One', 'C001', 50, 0, 20, 0),
  (1, 'POR', '000002', curdate(), 'PO-B', 'S001', 'Supplier One', '', 0, 0, 0, 1);
insert into ictran (brancode, vochtype, vochno, tranno, vochdate, locacode, itemcode, itemdesc, pkngunit, qty, qtyc, qtyp,
  rate, amount, discpct, discamnt, staxpct, staxamnt, netamnt, invdiscp, invdisca, batchid, stcktran, drcrsign, iscancel) values
  (1, 'POR', '000001', 1, curdate(), 2, 101, 'Floor Tile', 'SQM', 10, 6, 9, 25, 250, 0, 0, 17, 42.5, 292.5, 0, 0, '', 0, 0, 0),
  (1, 'POR', '000001', 2, curdate(), 2, 102, 'Screws', 'PCS', 50, 0, 50, 2, 100, 10, 10, 0, 0, 90, 0, 0, '', 0, 0, 0);
-- Ledger lines of purchase 000002.
insert into gltran (brancode, vochtype, vochno, tranno, vochdate, acctcode, dramount, cramount, iscancel) values
  (1, 'PUR', '000002', 1, curdate(), 'PURCHASE', 200, 0, 0), (1, 'PUR', '000002', 2, curdate(), 'S001', 0, 200, 0);
