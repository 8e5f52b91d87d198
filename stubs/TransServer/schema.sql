-- Stand-in for the vendor's ERP database (MySQL dialect), run on MariaDB by stubs/TransServer/start.sh.
-- Every table and column that the client's server SQL (commands 001/002/005/502) reads or writes,
-- plus the tables that the field commands of TransServer.cs store into. No rows ship.
-- Dates are kept as text in the form the client sends ('yyyy-MM-dd'); amounts and quantities DOUBLE.

CREATE TABLE office (
  code INT NOT NULL PRIMARY KEY,
  compname VARCHAR(100) NOT NULL DEFAULT '', ceoname VARCHAR(50) NOT NULL DEFAULT '',
  addr1 VARCHAR(200) NOT NULL DEFAULT '', addr2 VARCHAR(200) NOT NULL DEFAULT '',
  telno1 VARCHAR(30) NOT NULL DEFAULT '', compsn VARCHAR(20) NOT NULL DEFAULT ''
);

CREATE TABLE local_user (
  code VARCHAR(10) NOT NULL PRIMARY KEY,
  ocode INT NOT NULL DEFAULT 1, name VARCHAR(50) NOT NULL DEFAULT '', hpno VARCHAR(30) NOT NULL DEFAULT '',
  loginid VARCHAR(30) NOT NULL DEFAULT '', loginpwd VARCHAR(30) NOT NULL DEFAULT '',
  pdause INT NOT NULL DEFAULT 1, pdakey VARCHAR(100) NOT NULL DEFAULT '', scode INT NOT NULL DEFAULT 0
);

-- the vendor's member list (sign-in service, command 001)
CREATE TABLE member (
  Mid VARCHAR(50) NOT NULL PRIMARY KEY, Mpassword VARCHAR(50) NOT NULL DEFAULT ''
);

-- part: '0' purchase, '1' sales, '2' both, 9 excluded
CREATE TABLE customer (
  code VARCHAR(20) NOT NULL PRIMARY KEY, code2 VARCHAR(30) NOT NULL DEFAULT '',
  compname VARCHAR(100) NOT NULL DEFAULT '', compalias VARCHAR(100) NOT NULL DEFAULT '',
  ceoname VARCHAR(50) NOT NULL DEFAULT '', addr1 VARCHAR(200) NOT NULL DEFAULT '', addr2 VARCHAR(200) NOT NULL DEFAULT '',
  telno1 VARCHAR(30) NOT NULL DEFAULT '', compsn VARCHAR(20) NOT NULL DEFAULT '',
  part VARCHAR(2) NOT NULL DEFAULT '2', ocode INT NOT NULL DEFAULT 0, custshare INT NOT NULL DEFAULT 0,
  charge VARCHAR(10) NOT NULL DEFAULT '', hidden INT NOT NULL DEFAULT 0, salestop INT NOT NULL DEFAULT 0,
  limitbaln DOUBLE NOT NULL DEFAULT 0, curn_baln_buy DOUBLE NOT NULL DEFAULT 0, curn_baln_sale DOUBLE NOT NULL DEFAULT 0,
  curnpoint DOUBLE NOT NULL DEFAULT 0, pointindex INT NOT NULL DEFAULT 0,
  pointcard DOUBLE NOT NULL DEFAULT 0, pointcash DOUBLE NOT NULL DEFAULT 0,
  taxmode INT NOT NULL DEFAULT 0, bizpart VARCHAR(50) NOT NULL DEFAULT '', multypriceno INT NOT NULL DEFAULT 0,
  saledc DOUBLE NOT NULL DEFAULT 0, bonuscode INT NOT NULL DEFAULT 0, con_sale INT NOT NULL DEFAULT 0,
  hills_channel VARCHAR(50) NOT NULL DEFAULT '', bigo VARCHAR(200) NOT NULL DEFAULT ''
);

-- bmanage 2: set product (components in prodset)
CREATE TABLE product_m (
  code VARCHAR(30) NOT NULL PRIMARY KEY, code2 VARCHAR(30) NOT NULL DEFAULT '',
  name VARCHAR(100) NOT NULL DEFAULT '', norm VARCHAR(100) NOT NULL DEFAULT '', unit VARCHAR(20) NOT NULL DEFAULT '',
  taxmode INT NOT NULL DEFAULT 0, packqnt DOUBLE NOT NULL DEFAULT 0, classcode VARCHAR(10) NOT NULL DEFAULT '',
  bmanage INT NOT NULL DEFAULT 0, ccode VARCHAR(20) NOT NULL DEFAULT '', hidden INT NOT NULL DEFAULT 0,
  bcode VARCHAR(30) NOT NULL DEFAULT '', bcode2 VARCHAR(30) NOT NULL DEFAULT '', bcode3 VARCHAR(30) NOT NULL DEFAULT '',
  bcode4 VARCHAR(30) NOT NULL DEFAULT '', bcode5 VARCHAR(30) NOT NULL DEFAULT '', bcode6 VARCHAR(30) NOT NULL DEFAULT ''
);

-- prices and load place per office
CREATE TABLE product_d (
  pcode VARCHAR(30) NOT NULL, ocode INT NOT NULL DEFAULT 1,
  buyprice DOUBLE NOT NULL DEFAULT 0, saleprice DOUBLE NOT NULL DEFAULT 0, baseprice DOUBLE NOT NULL DEFAULT 0,
  loadplace VARCHAR(50) NOT NULL DEFAULT '',
  PRIMARY KEY (pcode, ocode)
);

CREATE TABLE prodset (
  pcode VARCHAR(30) NOT NULL, seq INT NOT NULL, pscode VARCHAR(30) NOT NULL DEFAULT '', qnt DOUBLE NOT NULL DEFAULT 1,
  PRIMARY KEY (pcode, seq)
);

CREATE TABLE pclass (
  code VARCHAR(10) NOT NULL PRIMARY KEY, name VARCHAR(100) NOT NULL DEFAULT '',
  plevel INT NOT NULL DEFAULT 0, fullpath VARCHAR(30) NOT NULL DEFAULT ''
);

CREATE TABLE ordertime (
  clscode VARCHAR(10) NOT NULL PRIMARY KEY, ordstime VARCHAR(5) NOT NULL DEFAULT '', ordetime VARCHAR(5) NOT NULL DEFAULT ''
);

CREATE TABLE pclsdc (
  ccode VARCHAR(20) NOT NULL, clscode VARCHAR(10) NOT NULL, dcrate DOUBLE NOT NULL DEFAULT 0,
  PRIMARY KEY (ccode, clscode)
);

CREATE TABLE event_price (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, ocode INT NOT NULL DEFAULT 1,
  pcode VARCHAR(30) NOT NULL DEFAULT '', ccode VARCHAR(20) NOT NULL DEFAULT '',
  sdate VARCHAR(10) NOT NULL DEFAULT '', edate VARCHAR(10) NOT NULL DEFAULT '', price DOUBLE NOT NULL DEFAULT 0
);

CREATE TABLE special_price (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, pcode VARCHAR(30) NOT NULL DEFAULT '', ccode VARCHAR(20) NOT NULL DEFAULT '',
  part INT NOT NULL DEFAULT 0, amount DOUBLE NOT NULL DEFAULT 0,
  sdate VARCHAR(10) NOT NULL DEFAULT '', edate VARCHAR(10) NOT NULL DEFAULT '', bigo VARCHAR(200) NOT NULL DEFAULT ''
);

-- pricetype 0 fixed price, 1 base plus price, 2 percent of base
CREATE TABLE multy_price (
  pcode VARCHAR(30) NOT NULL, ocode INT NOT NULL DEFAULT 1, part INT NOT NULL DEFAULT 0, pseq INT NOT NULL DEFAULT 0,
  price DOUBLE NOT NULL DEFAULT 0, pricetype INT NOT NULL DEFAULT 0,
  PRIMARY KEY (pcode, ocode, part, pseq)
);

CREATE TABLE bouns_list (
  code INT NOT NULL PRIMARY KEY, name VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE multy_bonus (
  pcode VARCHAR(30) NOT NULL, pseq INT NOT NULL, price DOUBLE NOT NULL DEFAULT 0, pricetype INT NOT NULL DEFAULT 0,
  PRIMARY KEY (pcode, pseq)
);

CREATE TABLE custsafeqntmatch (
  ccode VARCHAR(20) NOT NULL, pcode VARCHAR(30) NOT NULL, safe_qnt DOUBLE NOT NULL DEFAULT 0,
  PRIMARY KEY (ccode, pcode)
);

CREATE TABLE custprodmatch (
  ccode VARCHAR(20) NOT NULL, pcode VARCHAR(30) NOT NULL, btype INT NOT NULL DEFAULT 0,
  PRIMARY KEY (ccode, pcode, btype)
);

CREATE TABLE serial (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, serial VARCHAR(50) NOT NULL DEFAULT '', pcode VARCHAR(30) NOT NULL DEFAULT ''
);

-- storehouse: ccode is the consignment customer that owns the store
CREATE TABLE storehouse (
  code INT NOT NULL PRIMARY KEY, name VARCHAR(100) NOT NULL DEFAULT '', ccode VARCHAR(20) NOT NULL DEFAULT ''
);

CREATE TABLE office_store (
  ocode INT NOT NULL, scode INT NOT NULL, PRIMARY KEY (ocode, scode)
);

-- office-to-office customer links (FrmTrade office shipment)
CREATE TABLE ocustlink (
  ocode_from INT NOT NULL, ccode VARCHAR(20) NOT NULL, ocode_to INT NOT NULL DEFAULT 0,
  PRIMARY KEY (ocode_from, ccode)
);

CREATE TABLE invn_real (
  ocode INT NOT NULL, scode INT NOT NULL, pcode VARCHAR(30) NOT NULL, qnt DOUBLE NOT NULL DEFAULT 0,
  PRIMARY KEY (ocode, scode, pcode)
);

-- stock counts (command 007) and consignment stock counts (command 150)
CREATE TABLE invn_chk (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, dealdate VARCHAR(10) NOT NULL DEFAULT '',
  ocode INT NOT NULL DEFAULT 0, scode INT NOT NULL DEFAULT 0, pcode VARCHAR(30) NOT NULL DEFAULT '',
  qnt DOUBLE NOT NULL DEFAULT 0, regucode VARCHAR(10) NOT NULL DEFAULT '',
  UNIQUE KEY (dealdate, ocode, scode, pcode)
);

CREATE TABLE consign_chk (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, dealdate VARCHAR(10) NOT NULL DEFAULT '',
  ocode INT NOT NULL DEFAULT 0, scode INT NOT NULL DEFAULT 0, pcode VARCHAR(30) NOT NULL DEFAULT '',
  qnt DOUBLE NOT NULL DEFAULT 0, regucode VARCHAR(10) NOT NULL DEFAULT '',
  UNIQUE KEY (dealdate, ocode, scode, pcode)
);

-- stock moves (command 009); invn_move_plan rows wait with arrive = 0
CREATE TABLE invn_move (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, dealdate VARCHAR(10) NOT NULL DEFAULT '',
  ocode_o INT NOT NULL DEFAULT 0, scode_o INT NOT NULL DEFAULT 0, ocode_i INT NOT NULL DEFAULT 0, scode_i INT NOT NULL DEFAULT 0,
  pcode VARCHAR(30) NOT NULL DEFAULT '', boxqnt DOUBLE NOT NULL DEFAULT 0, piceqnt DOUBLE NOT NULL DEFAULT 0,
  qnt DOUBLE NOT NULL DEFAULT 0, price DOUBLE NOT NULL DEFAULT 0, regucode VARCHAR(10) NOT NULL DEFAULT '',
  arrive INT NOT NULL DEFAULT 0
);

CREATE TABLE invn_move_plan LIKE invn_move;

-- sales and purchase lines (commands 203/303, 030, 501, 025); deallistno is the slip number
CREATE TABLE sale (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, deallistno VARCHAR(30) NOT NULL DEFAULT '',
  dealdate VARCHAR(10) NOT NULL DEFAULT '', dealtime VARCHAR(8) NOT NULL DEFAULT '',
  ocode INT NOT NULL DEFAULT 0, scode INT NOT NULL DEFAULT 0, ccode VARCHAR(20) NOT NULL DEFAULT '',
  pcode VARCHAR(30) NOT NULL DEFAULT '', pname VARCHAR(100) NOT NULL DEFAULT '', pnorm VARCHAR(100) NOT NULL DEFAULT '',
  boxqnt DOUBLE NOT NULL DEFAULT 0, piceqnt DOUBLE NOT NULL DEFAULT 0, qnt DOUBLE NOT NULL DEFAULT 0,
  price DOUBLE NOT NULL DEFAULT 0, amount DOUBLE NOT NULL DEFAULT 0, vat DOUBLE NOT NULL DEFAULT 0,
  dc DOUBLE NOT NULL DEFAULT 0, total DOUBLE NOT NULL DEFAULT 0,
  barcode VARCHAR(30) NOT NULL DEFAULT '', special INT NOT NULL DEFAULT 0, spbigo VARCHAR(200) NOT NULL DEFAULT '',
  settype INT NOT NULL DEFAULT 0, bigo VARCHAR(200) NOT NULL DEFAULT '', serial VARCHAR(50) NOT NULL DEFAULT '',
  sign_nid INT NOT NULL DEFAULT 0, ordno VARCHAR(30) NOT NULL DEFAULT '', orgcode VARCHAR(30) NOT NULL DEFAULT '',
  regucode VARCHAR(10) NOT NULL DEFAULT '', charge VARCHAR(10) NOT NULL DEFAULT '', bonus DOUBLE NOT NULL DEFAULT 0
);

CREATE TABLE buy LIKE sale;

-- money received from customers (command 006) and paid to suppliers (command 503)
-- type: 1 cash, 2 bill, 5 card, 6 bank account; subcode/subname: card, bank or bill
CREATE TABLE receive (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, dealdate VARCHAR(10) NOT NULL DEFAULT '',
  dealtime VARCHAR(8) NOT NULL DEFAULT '', ocode INT NOT NULL DEFAULT 0, ccode VARCHAR(20) NOT NULL DEFAULT '',
  amount DOUBLE NOT NULL DEFAULT 0, dc DOUBLE NOT NULL DEFAULT 0, type INT NOT NULL DEFAULT 1,
  subcode VARCHAR(30) NOT NULL DEFAULT '', subname VARCHAR(100) NOT NULL DEFAULT '', submemo VARCHAR(200) NOT NULL DEFAULT '',
  savepoint DOUBLE NOT NULL DEFAULT 0, usepoint DOUBLE NOT NULL DEFAULT 0, sign_nid INT NOT NULL DEFAULT 0,
  regucode VARCHAR(10) NOT NULL DEFAULT ''
);

CREATE TABLE payment LIKE receive;

CREATE TABLE billnote (
  code VARCHAR(30) NOT NULL PRIMARY KEY, ocode INT NOT NULL DEFAULT 0, part INT NOT NULL DEFAULT 0, type INT NOT NULL DEFAULT 0,
  bkname VARCHAR(100) NOT NULL DEFAULT '', amount DOUBLE NOT NULL DEFAULT 0, publisher VARCHAR(100) NOT NULL DEFAULT '',
  issuedate VARCHAR(40) NOT NULL DEFAULT '', expiredate VARCHAR(40) NOT NULL DEFAULT '', ccode VARCHAR(20) NOT NULL DEFAULT '',
  dealdate VARCHAR(10) NOT NULL DEFAULT '', bigo VARCHAR(200) NOT NULL DEFAULT '', backsign VARCHAR(100) NOT NULL DEFAULT '',
  publish_type VARCHAR(4) NOT NULL DEFAULT ''
);

CREATE TABLE bankbook (
  code INT NOT NULL PRIMARY KEY, ocode INT NOT NULL DEFAULT 1, bkname VARCHAR(100) NOT NULL DEFAULT '',
  name VARCHAR(100) NOT NULL DEFAULT '', number VARCHAR(50) NOT NULL DEFAULT '', hidden INT NOT NULL DEFAULT 0
);

CREATE TABLE crcard (
  code INT NOT NULL PRIMARY KEY, name VARCHAR(100) NOT NULL DEFAULT '', hidden INT NOT NULL DEFAULT 0
);

-- orders (commands 104/204, processed by 030); part 1 customer order, 0 return/supplier order
CREATE TABLE ordbook_m (
  ordno INT NOT NULL AUTO_INCREMENT PRIMARY KEY, ocode INT NOT NULL DEFAULT 0, part INT NOT NULL DEFAULT 1,
  ccode VARCHAR(20) NOT NULL DEFAULT '', orddate VARCHAR(10) NOT NULL DEFAULT '', deldate VARCHAR(10) NOT NULL DEFAULT '',
  bigo VARCHAR(200) NOT NULL DEFAULT '', regucode VARCHAR(10) NOT NULL DEFAULT ''
);

-- deltype 0 open, 1 delivered
CREATE TABLE ordbook_d (
  ordno INT NOT NULL, seq INT NOT NULL, parentseq INT NOT NULL DEFAULT 0,
  pcode VARCHAR(30) NOT NULL DEFAULT '', pname VARCHAR(100) NOT NULL DEFAULT '', pnorm VARCHAR(100) NOT NULL DEFAULT '',
  boxqnt DOUBLE NOT NULL DEFAULT 0, piceqnt DOUBLE NOT NULL DEFAULT 0, ordqnt DOUBLE NOT NULL DEFAULT 0,
  price DOUBLE NOT NULL DEFAULT 0, deltype INT NOT NULL DEFAULT 0, dealdate VARCHAR(10) NOT NULL DEFAULT '',
  delqnt DOUBLE NOT NULL DEFAULT 0, barcode VARCHAR(30) NOT NULL DEFAULT '', special INT NOT NULL DEFAULT 0,
  bigo VARCHAR(200) NOT NULL DEFAULT '',
  PRIMARY KEY (ordno, seq)
);

-- consignment slips (FrmConsign); type 0 into the customer's store, 1 back out
CREATE TABLE consignment_m (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, ocode INT NOT NULL DEFAULT 0, ccode VARCHAR(20) NOT NULL DEFAULT '',
  dealdate VARCHAR(10) NOT NULL DEFAULT '', type INT NOT NULL DEFAULT 0, amount DOUBLE NOT NULL DEFAULT 0,
  bigo VARCHAR(200) NOT NULL DEFAULT '', regucode VARCHAR(10) NOT NULL DEFAULT ''
);

CREATE TABLE consignment_d (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, mcode INT NOT NULL DEFAULT 0,
  pcode VARCHAR(30) NOT NULL DEFAULT '', pname VARCHAR(100) NOT NULL DEFAULT '', pnorm VARCHAR(100) NOT NULL DEFAULT '',
  boxqnt DOUBLE NOT NULL DEFAULT 0, piceqnt DOUBLE NOT NULL DEFAULT 0, qnt DOUBLE NOT NULL DEFAULT 0,
  price DOUBLE NOT NULL DEFAULT 0, fee DOUBLE NOT NULL DEFAULT 0, amount DOUBLE NOT NULL DEFAULT 0,
  ocode_o INT NOT NULL DEFAULT 0, scode_o INT NOT NULL DEFAULT 0, ocode_i INT NOT NULL DEFAULT 0, scode_i INT NOT NULL DEFAULT 0,
  bigo VARCHAR(200) NOT NULL DEFAULT ''
);

CREATE TABLE app_menu (
  menuid INT NOT NULL PRIMARY KEY, menuname VARCHAR(50) NOT NULL DEFAULT ''
);

CREATE TABLE priv_menu (
  menuid INT NOT NULL, ucode VARCHAR(10) NOT NULL, PRIMARY KEY (menuid, ucode)
);

-- server options (GetOptValSvr): BoltUpDate, PDA_ADDMAX, ...
CREATE TABLE options (
  optname VARCHAR(50) NOT NULL PRIMARY KEY, optvalue VARCHAR(200) NOT NULL DEFAULT ''
);

-- dbid 'main': version of the PC program's database; 'pda': latest handheld program version (command 008)
CREATE TABLE dbversion (
  dbid VARCHAR(20) NOT NULL PRIMARY KEY, ver INT NOT NULL DEFAULT 0
);

-- card VAN results (commands 504, 505)
CREATE TABLE vanindata (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, ocode INT NOT NULL DEFAULT 0, fcode VARCHAR(30) NOT NULL DEFAULT '',
  cashcard VARCHAR(2) NOT NULL DEFAULT '', cardno VARCHAR(30) NOT NULL DEFAULT '', dealername VARCHAR(30) NOT NULL DEFAULT '',
  cardgu VARCHAR(10) NOT NULL DEFAULT '', cardno2 VARCHAR(30) NOT NULL DEFAULT '', yearmon VARCHAR(10) NOT NULL DEFAULT '',
  price DOUBLE NOT NULL DEFAULT 0, allot VARCHAR(4) NOT NULL DEFAULT '', agreeno VARCHAR(20) NOT NULL DEFAULT '',
  agreedate VARCHAR(20) NOT NULL DEFAULT '', dealdate VARCHAR(20) NOT NULL DEFAULT '', dealtime VARCHAR(20) NOT NULL DEFAULT '',
  vat DOUBLE NOT NULL DEFAULT 0, regucode VARCHAR(10) NOT NULL DEFAULT ''
);

CREATE TABLE vanoutdata (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, ocode INT NOT NULL DEFAULT 0, fcode VARCHAR(30) NOT NULL DEFAULT '',
  response VARCHAR(100) NOT NULL DEFAULT '', buycom VARCHAR(50) NOT NULL DEFAULT '', buyiino VARCHAR(30) NOT NULL DEFAULT '',
  agreedate VARCHAR(20) NOT NULL DEFAULT '', agreeweek VARCHAR(10) NOT NULL DEFAULT '', unino VARCHAR(30) NOT NULL DEFAULT '',
  agreeno VARCHAR(20) NOT NULL DEFAULT '', outcom VARCHAR(50) NOT NULL DEFAULT '', memno VARCHAR(30) NOT NULL DEFAULT '',
  memcom VARCHAR(50) NOT NULL DEFAULT '', account VARCHAR(50) NOT NULL DEFAULT '', tradeno VARCHAR(30) NOT NULL DEFAULT '',
  dealdate VARCHAR(20) NOT NULL DEFAULT '', dealtime VARCHAR(20) NOT NULL DEFAULT '', regucode VARCHAR(10) NOT NULL DEFAULT ''
);

-- signature images uploaded with a slip (FrmInput.UpLoadSign); sale/receive.sign_nid points here
CREATE TABLE sign_img (
  nid INT NOT NULL AUTO_INCREMENT PRIMARY KEY, ccode VARCHAR(20) NOT NULL DEFAULT '', regucode VARCHAR(10) NOT NULL DEFAULT '',
  regdate VARCHAR(19) NOT NULL DEFAULT '', img MEDIUMBLOB
);

-- stand-in only: codes received by the barcode relay
CREATE TABLE stub_barcode (
  code INT NOT NULL AUTO_INCREMENT PRIMARY KEY, barcode VARCHAR(200) NOT NULL DEFAULT '',
  recvtime DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);
