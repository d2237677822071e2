-- The item search's tables: items with their masters, barcodes, suppliers, stores and pharmacies under an HO,
-- stock batches, purchases, sales and reorder levels.
CREATE TABLE headoffice (ho_code varchar(10) PRIMARY KEY, hoc_desc varchar(100) NOT NULL);
CREATE TABLE store (st_code varchar(10) PRIMARY KEY, stc_desc varchar(100) NOT NULL,
    ho_code varchar(10) NOT NULL REFERENCES headoffice);
CREATE TABLE pharmacy (ph_code varchar(10) PRIMARY KEY, phc_desc varchar(100) NOT NULL,
    ho_code varchar(10) NOT NULL REFERENCES headoffice);

CREATE TABLE medcategory (mc_code varchar(10) PRIMARY KEY, mcc_desc varchar(100) NOT NULL, mcc_alias varchar(20),
    mcc_batchrqd char(1) NOT NULL DEFAULT 'Y');
CREATE TABLE medgroup (mg_code varchar(10) PRIMARY KEY, mgc_desc varchar(100) NOT NULL);
CREATE TABLE medgencomb (cm_code varchar(10) PRIMARY KEY, cmc_desc varchar(200) NOT NULL);
CREATE TABLE medmanuf (mf_code varchar(10) PRIMARY KEY, mfc_desc varchar(100) NOT NULL);
CREATE TABLE medtype (mt_code varchar(10) PRIMARY KEY, mtc_desc varchar(100) NOT NULL);
CREATE TABLE medunit (un_code varchar(10) PRIMARY KEY, unc_desc varchar(50) NOT NULL, unc_alias varchar(10));
CREATE TABLE medtax (tx_code varchar(10) PRIMARY KEY, txc_desc varchar(50) NOT NULL,
    txn_cgstper numeric(5, 2) NOT NULL DEFAULT 0, txn_sgstper numeric(5, 2) NOT NULL DEFAULT 0);

CREATE TABLE meddesc (
    it_code varchar(20) PRIMARY KEY,
    itc_desc varchar(200) NOT NULL,
    itc_alias varchar(50),
    mc_code varchar(10) REFERENCES medcategory,
    mg_code varchar(10) REFERENCES medgroup,
    cm_code varchar(10) REFERENCES medgencomb,
    mf_code varchar(10) REFERENCES medmanuf,
    mt_code varchar(10) REFERENCES medtype,
    un_code varchar(10) REFERENCES medunit,
    tx_code varchar(10) REFERENCES medtax,
    itc_purtype varchar(2),
    itc_mrptype varchar(2),
    itc_fretype varchar(2),
    itc_marginrequired char(1) NOT NULL DEFAULT 'N',
    itn_margin numeric(6, 2),
    itc_rangemargin char(1) NOT NULL DEFAULT 'N',
    itn_mrp numeric(12, 2),
    itn_originalmrp numeric(12, 2),
    itn_strip integer,
    itn_pack integer,
    itn_breakqty integer NOT NULL DEFAULT 0);
CREATE TABLE pstbarcode (pdn_barcode varchar(30) PRIMARY KEY, it_code varchar(20) NOT NULL REFERENCES meddesc);

CREATE TABLE supplier (su_code varchar(10) PRIMARY KEY, suc_desc varchar(100) NOT NULL);
CREATE TABLE supdetl (su_code varchar(10) REFERENCES supplier, mf_code varchar(10) REFERENCES medmanuf,
    PRIMARY KEY (su_code, mf_code));

CREATE TABLE pststock (st_code varchar(10) REFERENCES store, it_code varchar(20) REFERENCES meddesc,
    batch_no varchar(30), expiry_dt date NOT NULL, qty numeric(12, 2) NOT NULL, PRIMARY KEY (st_code, it_code, batch_no));
CREATE TABLE phstock (ph_code varchar(10) REFERENCES pharmacy, it_code varchar(20) REFERENCES meddesc,
    batch_no varchar(30), expiry_dt date NOT NULL, qty numeric(12, 2) NOT NULL, PRIMARY KEY (ph_code, it_code, batch_no));

CREATE TABLE purchase (st_code varchar(10) NOT NULL REFERENCES store, it_code varchar(20) NOT NULL REFERENCES meddesc,
    pur_dt date NOT NULL, pur_rate numeric(12, 2) NOT NULL);
CREATE TABLE sale (ph_code varchar(10) NOT NULL REFERENCES pharmacy, it_code varchar(20) NOT NULL REFERENCES meddesc,
    sale_dt date NOT NULL, sale_rate numeric(12, 2) NOT NULL);

CREATE TABLE reorderlevel (st_code varchar(10) REFERENCES store, it_code varchar(20) REFERENCES meddesc,
    max_stock numeric(12, 2), min_stock numeric(12, 2), min_reord_level numeric(12, 2), med_reord_level numeric(12, 2),
    max_reord_level numeric(12, 2), reorder_qty numeric(12, 2), PRIMARY KEY (st_code, it_code));
