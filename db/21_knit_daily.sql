-- Knitting daily remaining quantity (P_RPT_KNIT_DAILY_REMAININGAMOUNT_MANAGEMENT) and daily schedule
-- (P_RPT_KNIT_DAILY_SCHEDULE_MANAGEMENT): procedure FJFQ0107_6_JAN, the tables it computes from, T_REPORT rows.

-- Knitting allocations: one line per style/body/lot given to a knitting company.
CREATE TABLE IF NOT EXISTS MK_KNIT_ALLOC (
    AUTOKEY     SERIAL PRIMARY KEY,
    ALLOC_DATE  VARCHAR(8) NOT NULL,            -- 배정일 yyyyMMdd
    COM_CODE    VARCHAR(10) NOT NULL,           -- 편직업체 (TSL15.CODE)
    SOP_GUBN    VARCHAR(1) NOT NULL,            -- 1 자체 (in-house) / 2 외주 (outsourced)
    TG_CODE     VARCHAR(10) NOT NULL,           -- 품목그룹 (MK_TEXTILE_GROUP.TG_CODE)
    BUYER       VARCHAR(50),
    STYLE_NO    VARCHAR(30),
    BODY_GUBN   VARCHAR(20),                    -- 부위
    WS_NAME     VARCHAR(50),
    GUBUN_NAME  VARCHAR(20),
    TF_NAME     VARCHAR(50),                    -- 조직
    YARN_GUBUN  VARCHAR(50),                    -- 원사
    CHIM_CNT    VARCHAR(10),                    -- 침수
    BW          NUMERIC(6,1),                   -- 폭 (before)
    AW          NUMERIC(6,1),                   -- 폭 (after)
    LOT_NO      VARCHAR(20),
    DELI_DATE   VARCHAR(8) NOT NULL,            -- 납기 yyyyMMdd
    ALLOC_KG    NUMERIC(12,1) NOT NULL,         -- 배정량
    FT_NAME     VARCHAR(20),                    -- 과
    HOKI        VARCHAR(20),                    -- 호기
    MACH_CNT    INTEGER NOT NULL DEFAULT 0,     -- 가동대수
    MACH_DAY_KG NUMERIC(12,1) NOT NULL DEFAULT 0, -- kg one machine knits a day
    SOYO_MEMO   VARCHAR(200)
);

-- Daily knitting production of an allocation line.
CREATE TABLE IF NOT EXISTS MK_KNIT_DAILY (
    AUTOKEY     SERIAL PRIMARY KEY,
    ALLOC_KEY   INTEGER NOT NULL,               -- MK_KNIT_ALLOC.AUTOKEY
    MAKE_DATE   VARCHAR(8) NOT NULL,            -- yyyyMMdd
    MAKE_KG     NUMERIC(12,1) NOT NULL DEFAULT 0,
    BAD_KG      NUMERIC(12,1) NOT NULL DEFAULT 0
);

DROP FUNCTION IF EXISTS FJFQ0107_6_JAN(TEXT, TEXT, TEXT, TEXT, TEXT, TEXT, TEXT, TEXT, TEXT, TEXT, TEXT, TEXT, TEXT, TEXT, TEXT);
DROP FUNCTION IF EXISTS FJFQ0107_6_JAN_SCHEDULE(TEXT, TEXT, TEXT, TEXT, TEXT);
DROP FUNCTION IF EXISTS FJFQ0107_6_JAN_LINES(TEXT, TEXT, TEXT, TEXT);

-- The open allocation lines on base date P0 (allocated by then, not finished before it), filtered by
-- company P1, item group P2 and in-house/outsourced P8 ("1"/"2", else both), with their figures.
CREATE FUNCTION FJFQ0107_6_JAN_LINES(P0 TEXT, P1 TEXT, P2 TEXT, P8 TEXT)
RETURNS TABLE (AUTOKEY INT, SOP_GUBN TEXT, COM_CODE TEXT, COM_NAME TEXT, TG_CODE TEXT, TG_NAME TEXT, BUYER TEXT,
               STYLE_NO TEXT, BODY_GUBN TEXT, WS_NAME TEXT, GUBUN_NAME TEXT, TF_NAME TEXT, YARN_GUBUN TEXT, CHIM_CNT TEXT,
               BW NUMERIC, AW NUMERIC, LOT_NO TEXT, DELI_DATE TEXT, FT_NAME TEXT, HOKI TEXT, SOYO_MEMO TEXT,
               ALLOC_KG NUMERIC, DAY_KG NUMERIC, TOT_KG NUMERIC, BAD_TOT NUMERIC, JAN_KG NUMERIC,
               JAN_DATE INT, TGT_DAY NUMERIC, TGT_MACH INT, MACH_NEED INT, MACH_CNT INT, MAKE_PLAN NUMERIC, MAKE_JAN_DATE INT)
LANGUAGE SQL STABLE AS $$
    SELECT x.AUTOKEY, x.SOP_GUBN, x.COM_CODE, x.COM_NAME, x.TG_CODE, x.TG_NAME, x.BUYER,
           x.STYLE_NO, x.BODY_GUBN, x.WS_NAME, x.GUBUN_NAME, x.TF_NAME, x.YARN_GUBUN, x.CHIM_CNT,
           x.BW, x.AW, x.LOT_NO, x.DELI_DATE, x.FT_NAME, x.HOKI, x.SOYO_MEMO,
           x.ALLOC_KG, x.DAY_KG, x.TOT_KG, x.BAD_TOT, x.JAN_KG,
           x.JAN_DATE, x.TGT_DAY, x.TGT_MACH, x.TGT_MACH - x.MACH_CNT, x.MACH_CNT, x.MAKE_PLAN,
           CASE WHEN x.MAKE_PLAN > 0 AND x.JAN_KG > 0 THEN CEIL(x.JAN_KG / x.MAKE_PLAN)::INT ELSE 0 END
    FROM (
        SELECT y.*,
               CASE WHEN y.MACH_DAY_KG > 0 THEN CEIL(y.TGT_DAY / y.MACH_DAY_KG)::INT ELSE 0 END AS TGT_MACH
        FROM (
            SELECT z.*,
                   CASE WHEN z.JAN_KG <= 0 THEN 0 WHEN z.JAN_DATE > 0 THEN ROUND(z.JAN_KG / z.JAN_DATE, 1) ELSE z.JAN_KG END AS TGT_DAY
            FROM (
                SELECT a.AUTOKEY, a.SOP_GUBN::TEXT AS SOP_GUBN, a.COM_CODE::TEXT AS COM_CODE,
                       COALESCE((SELECT t.SNAME FROM TSL15 t WHERE t.CODE = a.COM_CODE), a.COM_CODE)::TEXT AS COM_NAME,
                       a.TG_CODE::TEXT AS TG_CODE,
                       COALESCE((SELECT g.TG_NAME FROM MK_TEXTILE_GROUP g WHERE g.TG_CODE = a.TG_CODE ORDER BY g.AUTOKEY LIMIT 1), a.TG_CODE)::TEXT AS TG_NAME,
                       COALESCE(a.BUYER, '')::TEXT AS BUYER, COALESCE(a.STYLE_NO, '')::TEXT AS STYLE_NO,
                       COALESCE(a.BODY_GUBN, '')::TEXT AS BODY_GUBN, COALESCE(a.WS_NAME, '')::TEXT AS WS_NAME,
                       COALESCE(a.GUBUN_NAME, '')::TEXT AS GUBUN_NAME, COALESCE(a.TF_NAME, '')::TEXT AS TF_NAME,
                       COALESCE(a.YARN_GUBUN, '')::TEXT AS YARN_GUBUN, COALESCE(a.CHIM_CNT, '')::TEXT AS CHIM_CNT,
                       COALESCE(a.BW, 0) AS BW, COALESCE(a.AW, 0) AS AW, COALESCE(a.LOT_NO, '')::TEXT AS LOT_NO,
                       a.DELI_DATE::TEXT AS DELI_DATE, COALESCE(a.FT_NAME, '')::TEXT AS FT_NAME,
                       COALESCE(a.HOKI, '')::TEXT AS HOKI, COALESCE(a.SOYO_MEMO, '')::TEXT AS SOYO_MEMO,
                       a.ALLOC_KG,
                       COALESCE(SUM(d.MAKE_KG) FILTER (WHERE d.MAKE_DATE = P0), 0) AS DAY_KG,
                       COALESCE(SUM(d.MAKE_KG), 0) AS TOT_KG,
                       COALESCE(SUM(d.BAD_KG), 0) AS BAD_TOT,
                       a.ALLOC_KG - COALESCE(SUM(d.MAKE_KG), 0) AS JAN_KG,
                       TO_DATE(a.DELI_DATE, 'YYYYMMDD') - TO_DATE(P0, 'YYYYMMDD') AS JAN_DATE,
                       a.MACH_CNT, a.MACH_DAY_KG, a.MACH_CNT * a.MACH_DAY_KG AS MAKE_PLAN
                FROM MK_KNIT_ALLOC a
                LEFT JOIN MK_KNIT_DAILY d ON d.ALLOC_KEY = a.AUTOKEY AND d.MAKE_DATE <= P0
                WHERE a.ALLOC_DATE <= P0
                  AND (TRIM(P1) = '' OR a.COM_CODE = P1)
                  AND (TRIM(P2) = '' OR a.TG_CODE = P2)
                  AND (P8 NOT IN ('1', '2') OR a.SOP_GUBN = P8)
                GROUP BY a.AUTOKEY
            ) z
            WHERE z.JAN_KG <> 0 OR z.DAY_KG <> 0
        ) y
    ) x
$$;

-- Schedule rows: section (NUM) > G1 > G2 > G3 > line, where P14 "1" orders the keys 조직 (TF_NAME),
-- 원사 (YARN_GUBUN), 침수 (CHIM_CNT) and anything else 침수, 조직, 원사. Totals: 계 per G3 (in COM_NAME),
-- 소계 per G1 (in G2), 합계 per section (in G1), 총계 (in NUM and G1). SEQ gives the report order.
CREATE FUNCTION FJFQ0107_6_JAN_SCHEDULE(P0 TEXT, P1 TEXT, P2 TEXT, P8 TEXT, P14 TEXT)
RETURNS TABLE ("SEQ" BIGINT, "NUM" TEXT, "TF_NAME" TEXT, "YARN_GUBUN" TEXT, "CHIM_CNT" TEXT, "COM_NAME" TEXT, "BUYER" TEXT,
               "STYLE_NO" TEXT, "BODY_GUBN" TEXT, "GUBUN_NAME" TEXT, "BW" FLOAT8, "AW" FLOAT8, "LOT_NO" TEXT, "DELI_DATE" TEXT,
               "JAN_DATE" INT, "JAN_QTY" FLOAT8, "TGT_DAY" FLOAT8, "TGT_MACH" INT, "MACH_NEED" INT, "FT_NAME" TEXT, "HOKI" TEXT,
               "MACH_CNT" INT, "MAKE_PLAN" FLOAT8, "MAKE_JAN_DATE" INT)
LANGUAGE SQL STABLE AS $$
    WITH l AS (
        SELECT l.*,
               CASE WHEN P14 = '1' THEN l.TF_NAME ELSE l.CHIM_CNT END AS G1,
               CASE WHEN P14 = '1' THEN l.YARN_GUBUN ELSE l.TF_NAME END AS G2,
               CASE WHEN P14 = '1' THEN l.CHIM_CNT ELSE l.YARN_GUBUN END AS G3
        FROM FJFQ0107_6_JAN_LINES(P0, P1, P2, P8) l
    ), r AS (
        SELECT ROW_NUMBER() OVER (ORDER BY GROUPING(l.SOP_GUBN), l.SOP_GUBN, GROUPING(l.G1), l.G1, GROUPING(l.G2), l.G2, l.G3,
                                           GROUPING(l.AUTOKEY), MAX(l.COM_NAME), MAX(l.BUYER), MAX(l.STYLE_NO), l.AUTOKEY) AS SEQ,
               CASE WHEN GROUPING(l.SOP_GUBN) = 1 THEN '총계' WHEN l.SOP_GUBN = '1' THEN '자체' ELSE '외주' END AS NUM,
               CASE WHEN GROUPING(l.SOP_GUBN) = 1 THEN '총계' WHEN GROUPING(l.G1) = 1 THEN '합계' ELSE l.G1 END AS K1,
               CASE WHEN GROUPING(l.G1) = 1 THEN '' WHEN GROUPING(l.G2) = 1 THEN '소계' ELSE l.G2 END AS K2,
               CASE WHEN GROUPING(l.G2) = 1 THEN '' ELSE l.G3 END AS K3,
               CASE WHEN GROUPING(l.G3) = 1 THEN '' WHEN GROUPING(l.AUTOKEY) = 1 THEN '계' ELSE MAX(l.COM_NAME) END AS COM_NAME,
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.BUYER) END AS BUYER,
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.STYLE_NO) END AS STYLE_NO,
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.BODY_GUBN) END AS BODY_GUBN,
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.GUBUN_NAME) END AS GUBUN_NAME,
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN 0 ELSE MAX(l.BW) END::FLOAT8 AS BW,
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN 0 ELSE MAX(l.AW) END::FLOAT8 AS AW,
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.LOT_NO) END AS LOT_NO,
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.DELI_DATE) END AS DELI_DATE,
               MIN(l.JAN_DATE) AS JAN_DATE,
               SUM(l.JAN_KG)::FLOAT8 AS JAN_QTY,
               SUM(l.TGT_DAY)::FLOAT8 AS TGT_DAY,
               SUM(l.TGT_MACH)::INT AS TGT_MACH,
               SUM(l.MACH_NEED)::INT AS MACH_NEED,
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.FT_NAME) END AS FT_NAME,
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.HOKI) END AS HOKI,
               SUM(l.MACH_CNT)::INT AS MACH_CNT,
               SUM(l.MAKE_PLAN)::FLOAT8 AS MAKE_PLAN,
               MAX(l.MAKE_JAN_DATE) AS MAKE_JAN_DATE
        FROM l
        GROUP BY GROUPING SETS ((l.SOP_GUBN, l.G1, l.G2, l.G3, l.AUTOKEY), (l.SOP_GUBN, l.G1, l.G2, l.G3),
                                (l.SOP_GUBN, l.G1), (l.SOP_GUBN), ())
        HAVING COUNT(*) > 0
    )
    SELECT r.SEQ, r.NUM,
           CASE WHEN P14 = '1' THEN r.K1 ELSE r.K2 END, CASE WHEN P14 = '1' THEN r.K2 ELSE r.K3 END,
           CASE WHEN P14 = '1' THEN r.K3 ELSE r.K1 END,
           r.COM_NAME, r.BUYER, r.STYLE_NO, r.BODY_GUBN, r.GUBUN_NAME, r.BW, r.AW, r.LOT_NO, r.DELI_DATE,
           r.JAN_DATE, r.JAN_QTY, r.TGT_DAY, r.TGT_MACH, r.MACH_NEED, r.FT_NAME, r.HOKI, r.MACH_CNT, r.MAKE_PLAN, r.MAKE_JAN_DATE
    FROM r
$$;

-- FJFQ0107_6_JAN: P0 base date yyyyMMdd, P1 company code, P2 item group code, P8 in-house/outsourced,
-- P14 report: "" = daily remaining quantity (회사 > 품목 > 바이어 > 스타일, totals 계/소계/합계/업체계/총계),
-- "1" = daily schedule by structure, other = daily schedule by needle count. P3-P7, P9-P13 are not used.
-- One result set whose column order is the one each screen reads by position (JAN_KG at 16; JAN_QTY at 14
-- for "1", at 19 otherwise).
CREATE FUNCTION FJFQ0107_6_JAN(P0 TEXT, P1 TEXT, P2 TEXT, P3 TEXT, P4 TEXT, P5 TEXT, P6 TEXT, P7 TEXT, P8 TEXT,
                               P9 TEXT, P10 TEXT, P11 TEXT, P12 TEXT, P13 TEXT, P14 TEXT)
RETURNS SETOF REFCURSOR
LANGUAGE plpgsql AS $$
DECLARE
    c REFCURSOR;
BEGIN
    IF TRIM(P14) = '' THEN
        OPEN c FOR
        SELECT CASE WHEN GROUPING(l.SOP_GUBN) = 1 THEN '총계' WHEN l.SOP_GUBN = '1' THEN '자체' ELSE '외주' END AS "NUM",
               CASE WHEN GROUPING(l.SOP_GUBN) = 1 THEN '' WHEN GROUPING(l.COM_CODE) = 1 THEN '업체계' ELSE MAX(l.COM_NAME) END AS "COM_NAME",
               CASE WHEN GROUPING(l.COM_CODE) = 1 THEN '' WHEN GROUPING(l.TG_CODE) = 1 THEN '합계' ELSE MAX(l.TG_NAME) END AS "TG_NAME",
               CASE WHEN GROUPING(l.TG_CODE) = 1 THEN '' WHEN GROUPING(l.BUYER) = 1 THEN '소계' ELSE l.BUYER END AS "BUYER",
               CASE WHEN GROUPING(l.BUYER) = 1 THEN '' WHEN GROUPING(l.AUTOKEY) = 1 THEN '계' ELSE MAX(l.STYLE_NO) END AS "STYLE_NO",
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.BODY_GUBN) END AS "BODY_GUBN",
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.WS_NAME) END AS "WS_NAME",
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.GUBUN_NAME) END AS "GUBUN_NAME",
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.DELI_DATE) END AS "DELI_DATE",
               SUM(l.ALLOC_KG)::FLOAT8 AS "ALLOC_KG",
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.LOT_NO) END AS "LOT_NO",
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.FT_NAME) END AS "FT_NAME",
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.HOKI) END AS "HOKI",
               SUM(l.DAY_KG)::FLOAT8 AS "DAY_KG",
               SUM(l.TOT_KG)::FLOAT8 AS "TOT_KG",
               SUM(l.BAD_TOT)::FLOAT8 AS "BAD_TOT",
               SUM(l.JAN_KG)::FLOAT8::TEXT AS "JAN_KG",
               CASE WHEN GROUPING(l.AUTOKEY) = 1 THEN '' ELSE MAX(l.SOYO_MEMO) END AS "SOYO_MEMO"
        FROM FJFQ0107_6_JAN_LINES(P0, P1, P2, P8) l
        GROUP BY ROLLUP (l.SOP_GUBN, l.COM_CODE, l.TG_CODE, l.BUYER, l.AUTOKEY)
        HAVING COUNT(*) > 0
        ORDER BY GROUPING(l.SOP_GUBN), l.SOP_GUBN, GROUPING(l.COM_CODE), l.COM_CODE, GROUPING(l.TG_CODE), l.TG_CODE,
                 GROUPING(l.BUYER), l.BUYER, GROUPING(l.AUTOKEY), MAX(l.STYLE_NO), l.AUTOKEY;
    ELSIF P14 = '1' THEN
        OPEN c FOR
        SELECT s."NUM", s."TF_NAME", s."YARN_GUBUN", s."CHIM_CNT", s."COM_NAME", s."BUYER", s."STYLE_NO", s."BODY_GUBN",
               s."GUBUN_NAME", s."BW", s."AW", s."LOT_NO", s."DELI_DATE", s."JAN_DATE", s."JAN_QTY", s."TGT_DAY", s."TGT_MACH",
               s."MACH_NEED", s."FT_NAME", s."HOKI", s."MACH_CNT", s."MAKE_PLAN", s."MAKE_JAN_DATE"
        FROM FJFQ0107_6_JAN_SCHEDULE(P0, P1, P2, P8, P14) s ORDER BY s."SEQ";
    ELSE
        OPEN c FOR
        SELECT s."NUM", s."CHIM_CNT", s."TF_NAME", s."YARN_GUBUN", s."COM_NAME", s."BUYER", s."STYLE_NO", s."BODY_GUBN",
               s."GUBUN_NAME", s."BW", s."AW", s."LOT_NO", s."DELI_DATE", s."FT_NAME", s."HOKI", s."MACH_CNT", s."MAKE_PLAN",
               s."MAKE_JAN_DATE", s."JAN_DATE", s."JAN_QTY", s."TGT_DAY", s."TGT_MACH", s."MACH_NEED"
        FROM FJFQ0107_6_JAN_SCHEDULE(P0, P1, P2, P8, P14) s ORDER BY s."SEQ";
    END IF;
    RETURN NEXT c;
END
$$;

-- Print settings (T_REPORT): margins, header rows repeated on each page (0..pROW-1), 2 = landscape, 1 = centred horizontally.
INSERT INTO T_REPORT (REPORT_NAME, MARGIN_TOP, MARGIN_BOTTON, REPEATROWEND, ORIENTATION, CENTERING, SELECTION) VALUES
    ('F_RPT_OUTBOUND_DAILY_REMAINING_AMOUNT_MANAGEMENT', 75, 35, 14, 2, 1, 1),
    ('F_RPT_OUTBOUND_DAILY_SCHEDULE_MANAGEMENT_GEORGIC', 75, 35, 15, 2, 1, 1),
    ('F_RPT_OUTBOUND_DAILY_SCHEDULE_MANAGEMENT_CHIMSU', 75, 35, 15, 2, 1, 1)
ON CONFLICT (REPORT_NAME) DO NOTHING;
