-- Knitting running rank (P_RPT_KNIT_RUNNING_RANK_MANAGEMENT, FJFQ0304_RANK) and cut weight
-- (P_RPT_KNIT_RUNNING_WEIGHT_MANAGEMENT, FJFQ0305_NET_STYLE): tables, procedures, T_REPORT rows.

-- Daily work of each knitting operator (bulk, in-house).
CREATE TABLE IF NOT EXISTS MK_EMP_WORK (
    AUTOKEY     SERIAL PRIMARY KEY,
    WORK_DATE   VARCHAR(8) NOT NULL,            -- yyyyMMdd
    DEPT        VARCHAR(10) NOT NULL,           -- 부서코드 (2nd character = 과)
    FT_NAME     VARCHAR(20) NOT NULL,           -- 과
    AB          VARCHAR(1) NOT NULL,            -- 조 A/B
    GUBN        VARCHAR(20),                    -- 구분
    UPMU        VARCHAR(20),                    -- 업무
    SEQ1        VARCHAR(20),                    -- 사번
    SEQ2        VARCHAR(20),                    -- 호기
    EMP_KNAME   VARCHAR(30) NOT NULL,
    GRADE       VARCHAR(10),
    TARGET_QTY  NUMERIC(12,1) NOT NULL DEFAULT 0,
    MAKE_QTY    NUMERIC(12,1) NOT NULL DEFAULT 0,
    BAD_QTY     NUMERIC(12,1) NOT NULL DEFAULT 0,
    TARGET_AMT  NUMERIC(14,0) NOT NULL DEFAULT 0,
    MAKE_AMT    NUMERIC(14,0) NOT NULL DEFAULT 0,
    BAD_AMT     NUMERIC(14,0) NOT NULL DEFAULT 0
);

-- Knitted rolls as cut from the machines (bulk, in-house), with the machine's settings for the style.
CREATE TABLE IF NOT EXISTS MK_KNIT_ROLL (
    AUTOKEY     SERIAL PRIMARY KEY,
    ROLL_DATE   VARCHAR(8) NOT NULL,            -- yyyyMMdd
    AB          VARCHAR(1) NOT NULL,            -- 조 A/B
    DEPT        VARCHAR(10) NOT NULL,           -- 부서코드
    FT_NAME2    VARCHAR(20),                    -- 과
    MACH_NAME   VARCHAR(20) NOT NULL,           -- 호기
    TG_CODE     VARCHAR(10) NOT NULL,           -- MK_TEXTILE_GROUP.TG_CODE
    TF_NAME     VARCHAR(50),                    -- 조직
    TFS_NAME    VARCHAR(50),                    -- 세부조직
    YARN_GUBUN  VARCHAR(50),                    -- 원사
    COMBO_NAME  VARCHAR(50),                    -- 원사조합
    LOT_NO      VARCHAR(20),
    COM_NAME    VARCHAR(50),                    -- 업체
    STYLE_NO    VARCHAR(30) NOT NULL,
    LL_F        VARCHAR(30),                    -- loop lengths "a/b"
    LL_T        VARCHAR(30),
    LL_D        VARCHAR(30),
    LL_C        VARCHAR(30),
    LL_B        VARCHAR(30),
    T_SP        VARCHAR(30),
    ROLL_KG     NUMERIC(8,1) NOT NULL DEFAULT 0, -- standard weight of a roll
    WEIGHT      NUMERIC(8,1) NOT NULL DEFAULT 0  -- weight of this roll
);

DROP FUNCTION IF EXISTS FJFQ0304_RANK(TEXT, TEXT, TEXT, TEXT, TEXT, TEXT);
DROP FUNCTION IF EXISTS FJFQ0305_NET_STYLE(TEXT, TEXT, TEXT, TEXT, TEXT, TEXT, TEXT);

-- P0 date yyyyMMdd, P1 dept code ("" all), P2 figure 1 production / 2 shortfall / else defect,
-- P3 shift A/B (else both), P4 view "" or 1 quantity / 2 amount (the figure ranked), P5 not used.
-- Gap = production - target (defect: the defect figure); rate = gap / target % (defect: / production).
-- RANK1 within section and shift, RANK2 over all. Totals: 계 per section (in AB), 소계 per shift (in FT_NAME), 합계.
CREATE FUNCTION FJFQ0304_RANK(P0 TEXT, P1 TEXT, P2 TEXT, P3 TEXT, P4 TEXT, P5 TEXT)
RETURNS TABLE ("FT_NAME" TEXT, "AB" TEXT, "GUBN" TEXT, "UPMU" TEXT, "SEQ1" TEXT, "SEQ2" TEXT, "EMP_KNAME" TEXT, "GRADE" TEXT,
               "QTY1" FLOAT8, "QTY2" FLOAT8, "QTY3" TEXT, "RATE1" TEXT, "AMT1" FLOAT8, "AMT2" FLOAT8, "AMT3" TEXT, "RATE2" TEXT,
               "RANK1" TEXT, "RANK2" TEXT)
LANGUAGE SQL STABLE AS $$
    WITH w AS (
        SELECT ROW_NUMBER() OVER (ORDER BY e.FT_NAME, e.AB, e.SEQ1, e.SEQ2, e.EMP_KNAME) AS ID,
               e.FT_NAME::TEXT AS FT_NAME, e.AB::TEXT AS AB, COALESCE(e.GUBN, '')::TEXT AS GUBN, COALESCE(e.UPMU, '')::TEXT AS UPMU,
               COALESCE(e.SEQ1, '')::TEXT AS SEQ1, COALESCE(e.SEQ2, '')::TEXT AS SEQ2, e.EMP_KNAME::TEXT AS EMP_KNAME,
               COALESCE(e.GRADE, '')::TEXT AS GRADE,
               SUM(e.TARGET_QTY) AS QTY1, SUM(e.MAKE_QTY) AS QTY2,
               CASE WHEN P2 IN ('1', '2') THEN SUM(e.MAKE_QTY) - SUM(e.TARGET_QTY) ELSE SUM(e.BAD_QTY) END AS QTY3,
               CASE WHEN P2 IN ('1', '2') THEN SUM(e.TARGET_QTY) ELSE SUM(e.MAKE_QTY) END AS QBASE,
               SUM(e.TARGET_AMT) AS AMT1, SUM(e.MAKE_AMT) AS AMT2,
               CASE WHEN P2 IN ('1', '2') THEN SUM(e.MAKE_AMT) - SUM(e.TARGET_AMT) ELSE SUM(e.BAD_AMT) END AS AMT3,
               CASE WHEN P2 IN ('1', '2') THEN SUM(e.TARGET_AMT) ELSE SUM(e.MAKE_AMT) END AS ABASE
        FROM MK_EMP_WORK e
        WHERE e.WORK_DATE = P0
          AND (TRIM(P1) = '' OR e.DEPT = P1)
          AND (P3 NOT IN ('A', 'B') OR e.AB = P3)
        GROUP BY e.FT_NAME, e.AB, e.GUBN, e.UPMU, e.SEQ1, e.SEQ2, e.EMP_KNAME, e.GRADE
    ), k AS (
        SELECT w.*,
               -- ranked figure: production high first, shortfall (most negative gap) first, defect high first
               CASE WHEN P2 = '1' THEN -(CASE WHEN P4 = '2' THEN w.AMT2 ELSE w.QTY2 END)
                    WHEN P2 = '2' THEN CASE WHEN P4 = '2' THEN w.AMT3 ELSE w.QTY3 END
                    ELSE -(CASE WHEN P4 = '2' THEN w.AMT3 ELSE w.QTY3 END) END AS RKEY
        FROM w
    ), r AS (
        SELECT k.*, RANK() OVER (PARTITION BY k.FT_NAME, k.AB ORDER BY k.RKEY) AS RANK1, RANK() OVER (ORDER BY k.RKEY) AS RANK2
        FROM k
    )
    SELECT CASE WHEN GROUPING(r.FT_NAME) = 0 THEN r.FT_NAME WHEN GROUPING(r.AB) = 0 THEN '소계' ELSE '합계' END,
           CASE WHEN GROUPING(r.AB) = 0 THEN r.AB WHEN GROUPING(r.FT_NAME) = 0 THEN '계' ELSE '' END,
           CASE WHEN GROUPING(r.ID) = 1 THEN '' ELSE MAX(r.GUBN) END,
           CASE WHEN GROUPING(r.ID) = 1 THEN '' ELSE MAX(r.UPMU) END,
           CASE WHEN GROUPING(r.ID) = 1 THEN '' ELSE MAX(r.SEQ1) END,
           CASE WHEN GROUPING(r.ID) = 1 THEN '' ELSE MAX(r.SEQ2) END,
           CASE WHEN GROUPING(r.ID) = 1 THEN '' ELSE MAX(r.EMP_KNAME) END,
           CASE WHEN GROUPING(r.ID) = 1 THEN '' ELSE MAX(r.GRADE) END,
           SUM(r.QTY1)::FLOAT8, SUM(r.QTY2)::FLOAT8, SUM(r.QTY3)::FLOAT8::TEXT,
           CASE WHEN SUM(r.QBASE) <> 0 THEN ROUND(SUM(r.QTY3) * 100 / SUM(r.QBASE), 1) ELSE 0 END::TEXT,
           SUM(r.AMT1)::FLOAT8, SUM(r.AMT2)::FLOAT8, SUM(r.AMT3)::FLOAT8::TEXT,
           CASE WHEN SUM(r.ABASE) <> 0 THEN ROUND(SUM(r.AMT3) * 100 / SUM(r.ABASE), 1) ELSE 0 END::TEXT,
           CASE WHEN GROUPING(r.ID) = 1 THEN '' ELSE MAX(r.RANK1)::TEXT END,
           CASE WHEN GROUPING(r.ID) = 1 THEN '' ELSE MAX(r.RANK2)::TEXT END
    FROM r
    GROUP BY GROUPING SETS ((r.FT_NAME, r.AB, r.ID), (r.FT_NAME), (r.AB), ())
    HAVING COUNT(*) > 0
    ORDER BY GROUPING(r.FT_NAME), r.FT_NAME, GROUPING(r.AB), r.AB, MAX(r.RANK1), r.ID
$$;

-- P0 date yyyyMMdd, P1 style no ("" all), P2 not used, P3 dept code, P4 item group TG_CODE, P5 shift A/B (else both),
-- P6 layout (the screen's: "1" roll weights of a style, else settings per machine; both read these columns).
-- One row per machine and setting, then the total row TF_NAME "Z계" (its STYLE_NO lists the styles, for the title).
CREATE FUNCTION FJFQ0305_NET_STYLE(P0 TEXT, P1 TEXT, P2 TEXT, P3 TEXT, P4 TEXT, P5 TEXT, P6 TEXT)
RETURNS TABLE ("TF_NAME" TEXT, "TFS_NAME" TEXT, "YARN_GUBUN" TEXT, "COMBO_NAME" TEXT, "LOT_NO" TEXT, "MACH_NAME" TEXT,
               "ROLL_KG" FLOAT8, "THIS_COUNT" INT, "WEIGHT" FLOAT8, "ROLL_KG2" FLOAT8, "STYLE_NO" TEXT, "COM_NAME" TEXT,
               "FT_NAME2" TEXT, "LL_F" TEXT, "LL_T" TEXT, "LL_D" TEXT, "LL_C" TEXT, "LL_B" TEXT, "T_SP" TEXT)
LANGUAGE SQL STABLE AS $$
    WITH w AS (
        SELECT COALESCE(r.TF_NAME, '')::TEXT AS TF_NAME, COALESCE(r.TFS_NAME, '')::TEXT AS TFS_NAME,
               COALESCE(r.YARN_GUBUN, '')::TEXT AS YARN_GUBUN, COALESCE(r.COMBO_NAME, '')::TEXT AS COMBO_NAME,
               COALESCE(r.LOT_NO, '')::TEXT AS LOT_NO, r.MACH_NAME::TEXT AS MACH_NAME, r.STYLE_NO::TEXT AS STYLE_NO,
               COALESCE(r.COM_NAME, '')::TEXT AS COM_NAME, COALESCE(r.FT_NAME2, '')::TEXT AS FT_NAME2,
               COALESCE(r.LL_F, '')::TEXT AS LL_F, COALESCE(r.LL_T, '')::TEXT AS LL_T, COALESCE(r.LL_D, '')::TEXT AS LL_D,
               COALESCE(r.LL_C, '')::TEXT AS LL_C, COALESCE(r.LL_B, '')::TEXT AS LL_B, COALESCE(r.T_SP, '')::TEXT AS T_SP,
               r.ROLL_KG, r.WEIGHT
        FROM MK_KNIT_ROLL r
        WHERE r.ROLL_DATE = P0
          AND (TRIM(P1) = '' OR r.STYLE_NO = P1)
          AND (TRIM(P3) = '' OR r.DEPT = P3)
          AND (TRIM(P4) = '' OR r.TG_CODE = P4)
          AND (P5 NOT IN ('A', 'B') OR r.AB = P5)
    )
    SELECT CASE WHEN GROUPING(w.TF_NAME) = 1 THEN 'Z계' ELSE w.TF_NAME END,
           COALESCE(w.TFS_NAME, ''), COALESCE(w.YARN_GUBUN, ''), COALESCE(w.COMBO_NAME, ''), COALESCE(w.LOT_NO, ''),
           COALESCE(w.MACH_NAME, ''),
           ROUND(AVG(w.ROLL_KG), 1)::FLOAT8, COUNT(*)::INT, SUM(w.WEIGHT)::FLOAT8, ROUND(SUM(w.WEIGHT) / COUNT(*), 1)::FLOAT8,
           CASE WHEN GROUPING(w.TF_NAME) = 1 THEN STRING_AGG(DISTINCT w.STYLE_NO, ',') ELSE w.STYLE_NO END,
           COALESCE(w.COM_NAME, ''), COALESCE(w.FT_NAME2, ''), COALESCE(w.LL_F, ''), COALESCE(w.LL_T, ''),
           COALESCE(w.LL_D, ''), COALESCE(w.LL_C, ''), COALESCE(w.LL_B, ''), COALESCE(w.T_SP, '')
    FROM w
    GROUP BY GROUPING SETS ((w.TF_NAME, w.TFS_NAME, w.YARN_GUBUN, w.COMBO_NAME, w.LOT_NO, w.MACH_NAME, w.STYLE_NO,
                             w.COM_NAME, w.FT_NAME2, w.LL_F, w.LL_T, w.LL_D, w.LL_C, w.LL_B, w.T_SP), ())
    HAVING COUNT(*) > 0
    ORDER BY GROUPING(w.TF_NAME), w.TF_NAME, w.TFS_NAME, w.YARN_GUBUN, w.COMBO_NAME, w.LOT_NO, w.COM_NAME, w.STYLE_NO, w.MACH_NAME
$$;

-- Print settings (T_REPORT): margins, header rows repeated on each page (0..15), 2 = landscape, 1 = centred horizontally.
INSERT INTO T_REPORT (REPORT_NAME, MARGIN_TOP, MARGIN_BOTTON, REPEATROWEND, ORIENTATION, CENTERING, SELECTION) VALUES
    ('F_RPT_KNIT_RUNNING_RANK_MANAGEMENT_ALL', 75, 35, 15, 2, 1, 1),
    ('F_RPT_KNIT_RUNNING_RANK_MANAGEMENT', 75, 35, 15, 2, 1, 1),
    ('F_RPT_KNIT_RUNNING_WEIGHT_MANAGEMENT_STYLE', 75, 35, 15, 2, 1, 1),
    ('F_RPT_KNIT_RUNNING_WEIGHT_MANAGEMENT', 75, 35, 15, 2, 1, 1)
ON CONFLICT (REPORT_NAME) DO NOTHING;
