-- Customer tables of the campaign server (part010.exe) in PostgreSQL: the sampled customers of a
-- campaign, the customer list the calls are made from, and the call results.
CREATE TABLE IF NOT EXISTS IODS_SAMPLE (
    CUST_ID   varchar(20) PRIMARY KEY,
    CUST_NAME varchar(40),
    TEL_NO    varchar(20));
CREATE TABLE IF NOT EXISTS IODS_CUST (
    CUST_ID   varchar(20) PRIMARY KEY,
    CUST_NAME varchar(40),
    TEL_NO    varchar(20),
    CALL_YN   char(1) NOT NULL DEFAULT 'N');
CREATE TABLE IF NOT EXISTS IODS_RESULT (
    RESULT_SEQ integer PRIMARY KEY,
    CUST_ID    varchar(20),
    CUST_NAME  varchar(40),
    TEL_NO     varchar(20));
