-- Shared master tables read by the modules TSL15 (src/T_TXT.vb) and MK_TEXTILE_GROUP (src/MK_TEXTILE_GROUP.vb):
-- the company (업체) names and the textile/item groups (직물그룹). Other db/ files add columns with ADD COLUMN IF NOT EXISTS.

CREATE TABLE IF NOT EXISTS TSL15 (
    CODE    VARCHAR(10) NOT NULL PRIMARY KEY,   -- 대분류코드 (company code)
    KNAME   VARCHAR(100),                       -- full name
    SNAME   VARCHAR(50)                         -- short name (shown in report titles)
);

CREATE TABLE IF NOT EXISTS MK_TEXTILE_GROUP (
    AUTOKEY     SERIAL PRIMARY KEY,
    TG_CODE     VARCHAR(10) NOT NULL,           -- 분류코드
    TG_NAME     VARCHAR(100),                   -- 직물그룹분류
    TG_CODE1    VARCHAR(10),                    -- 분류코드2
    TG_NAME1    VARCHAR(100),                   -- 분류명
    TG_NAME2    VARCHAR(100),                   -- 분류명2
    S_NAME      VARCHAR(50),                    -- 약칭
    Std_Amt     NUMERIC(18,2),                  -- 외주단가(종당야드)
    Std_Qty     NUMERIC(18,2),                  -- 1MAN작업량
    DEPT        VARCHAR(10),                    -- 생산담당 부서코드
    SORT_SEQ    INTEGER,                        -- 표시순서
    SORT_SEQ1   INTEGER,                        -- 표시순서2
    INS_DATE    VARCHAR(20),                    -- 등록일자
    INS_SCODE   VARCHAR(20),                    -- 등록자사번
    UP_DATE     VARCHAR(20),                    -- 수정일자
    UP_SCODE    VARCHAR(20)                     -- 수정자사번
);
