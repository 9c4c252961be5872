CREATE TABLE 大会テーブル (taikai_id INT, kaisu INT, taikai_name TEXT, start_sw_time DOUBLE DEFAULT 0, start_taikai_time DOUBLE DEFAULT 0);
CREATE TABLE 区間テーブル (taikai_id INT, kaisu INT, kukan_id INT, kukan_su INT);
CREATE TABLE 区間詳細テーブル (taikai_id INT, kaisu INT, kukan_id INT, kukan_no INT);
CREATE TABLE 部門テーブル (taikai_id INT, kaisu INT, bumon_no INT, bumon_name TEXT, kukan_id INT);
CREATE TABLE 学校マスタ (school_id INT, school_name TEXT, use_flag INT);
CREATE TABLE チームテーブル (taikai_id INT, kaisu INT, team_id INT, team_name TEXT, bumon_no INT, number INT, school_id INT, daihyou TEXT, sensyukakari TEXT);
CREATE TABLE チーム詳細テーブル (taikai_id INT, kaisu INT, bumon_no INT, team_id INT, seq INT, name TEXT, sex INT, age INT, gakunen INT, player_flg BIT, kukan_no INT, insothu TEXT);
CREATE TABLE 結果テーブル (taikai_id INT, kaisu INT, kukan_id INT, kukan_no INT, number INT, record DOUBLE);
CREATE TABLE 繰上テーブル (taikai_id INT, kaisu INT, kukan_id INT, kukan_no INT, kuriage_time DOUBLE);
CREATE TABLE 繰上選手テーブル (taikai_id INT, kaisu INT, kukan_id INT, kukan_no INT, number INT);
CREATE TABLE 棄権選手テーブル (taikai_id INT, kaisu INT, kukan_id INT, kukan_no INT, number INT);
CREATE TABLE 結果計算テーブル (taikai_id INT, kaisu INT, kukan_id INT, kukan_no INT, number INT, sttime DOUBLE, lap DOUBLE, split DOUBLE, jyun INT, ku_jyun INT, team_jyun INT, team_ku_jyun INT);
CREATE TABLE 出力パラメタ (taikai_id INT, kaisu INT, bumon_no INT, kukan_id INT);

CREATE VIEW BU別最終結果クエリ AS
TRANSFORM First(V.val)
SELECT V.チーム順位, V.taikai_id, V.kaisu, V.seq, V.bumon_name, V.number, V.team_name
FROM (SELECT (SELECT IIf(R.team_jyun > 0, R.team_jyun, Null) FROM 結果計算テーブル R
              WHERE R.taikai_id = X.taikai_id AND R.kaisu = X.kaisu AND R.kukan_id = X.kukan_id AND R.kukan_no = X.kukan_su AND R.number = X.number) AS チーム順位,
             X.taikai_id, X.kaisu, S.seq, X.bumon_name, X.number, X.team_name, X.kukan_no,
             IIf(S.seq = 0, (SELECT M.name FROM チーム詳細テーブル M
                             WHERE M.taikai_id = X.taikai_id AND M.kaisu = X.kaisu AND M.bumon_no = X.bumon_no AND M.team_id = X.team_id AND M.kukan_no = X.kukan_no AND M.player_flg <> 0),
             IIf(S.seq = 1, Format(C.lap, 'h:mm:ss'), IIf(S.seq = 2, Format(C.split, 'h:mm:ss'), IIf(S.seq = 3, C.jyun, C.team_jyun)))) AS val
      FROM (SELECT 0 AS seq FROM 出力パラメタ UNION ALL SELECT 1 FROM 出力パラメタ UNION ALL SELECT 2 FROM 出力パラメタ
            UNION ALL SELECT 3 FROM 出力パラメタ UNION ALL SELECT 4 FROM 出力パラメタ) AS S,
           (SELECT T.taikai_id, T.kaisu, T.bumon_no, T.team_id, T.number, T.team_name, B.bumon_name, B.kukan_id, K.kukan_su, D.kukan_no
            FROM 出力パラメタ P, チームテーブル T, 部門テーブル B, 区間テーブル K, 区間詳細テーブル D
            WHERE T.taikai_id = P.taikai_id AND T.kaisu = P.kaisu AND T.bumon_no = P.bumon_no
              AND B.taikai_id = T.taikai_id AND B.kaisu = T.kaisu AND B.bumon_no = T.bumon_no
              AND K.taikai_id = B.taikai_id AND K.kaisu = B.kaisu AND K.kukan_id = B.kukan_id
              AND D.taikai_id = K.taikai_id AND D.kaisu = K.kaisu AND D.kukan_id = K.kukan_id) AS X
           LEFT JOIN 結果計算テーブル C ON (C.taikai_id = X.taikai_id AND C.kaisu = X.kaisu AND C.kukan_id = X.kukan_id AND C.kukan_no = X.kukan_no AND C.number = X.number)) AS V
GROUP BY V.チーム順位, V.taikai_id, V.kaisu, V.seq, V.bumon_name, V.number, V.team_name
ORDER BY IIf(V.チーム順位 Is Null, 1, 0), V.チーム順位, V.number, V.seq
PIVOT V.kukan_no;

CREATE VIEW 区間別最終結果クエリ AS
TRANSFORM First(V.val)
SELECT V.チーム順位, V.taikai_id, V.kaisu, V.seq, V.kukan_su, V.number, V.team_name
FROM (SELECT (SELECT IIf(R.team_ku_jyun > 0, R.team_ku_jyun, Null) FROM 結果計算テーブル R
              WHERE R.taikai_id = X.taikai_id AND R.kaisu = X.kaisu AND R.kukan_id = X.kukan_id AND R.kukan_no = X.kukan_su AND R.number = X.number) AS チーム順位,
             X.taikai_id, X.kaisu, S.seq, X.kukan_su, X.number, X.team_name, X.kukan_no,
             IIf(S.seq = 0, (SELECT M.name FROM チーム詳細テーブル M
                             WHERE M.taikai_id = X.taikai_id AND M.kaisu = X.kaisu AND M.bumon_no = X.bumon_no AND M.team_id = X.team_id AND M.kukan_no = X.kukan_no AND M.player_flg <> 0),
             IIf(S.seq = 1, Format(C.lap, 'h:mm:ss'), IIf(S.seq = 2, Format(C.split, 'h:mm:ss'), IIf(S.seq = 3, C.ku_jyun, C.team_ku_jyun)))) AS val
      FROM (SELECT 0 AS seq FROM 出力パラメタ UNION ALL SELECT 1 FROM 出力パラメタ UNION ALL SELECT 2 FROM 出力パラメタ
            UNION ALL SELECT 3 FROM 出力パラメタ UNION ALL SELECT 4 FROM 出力パラメタ) AS S,
           (SELECT T.taikai_id, T.kaisu, T.bumon_no, T.team_id, T.number, T.team_name, B.kukan_id, K.kukan_su, D.kukan_no
            FROM 出力パラメタ P, チームテーブル T, 部門テーブル B, 区間テーブル K, 区間詳細テーブル D
            WHERE B.taikai_id = P.taikai_id AND B.kaisu = P.kaisu AND B.kukan_id = P.kukan_id
              AND T.taikai_id = B.taikai_id AND T.kaisu = B.kaisu AND T.bumon_no = B.bumon_no
              AND K.taikai_id = B.taikai_id AND K.kaisu = B.kaisu AND K.kukan_id = B.kukan_id
              AND D.taikai_id = K.taikai_id AND D.kaisu = K.kaisu AND D.kukan_id = K.kukan_id) AS X
           LEFT JOIN 結果計算テーブル C ON (C.taikai_id = X.taikai_id AND C.kaisu = X.kaisu AND C.kukan_id = X.kukan_id AND C.kukan_no = X.kukan_no AND C.number = X.number)) AS V
GROUP BY V.チーム順位, V.taikai_id, V.kaisu, V.seq, V.kukan_su, V.number, V.team_name
ORDER BY IIf(V.チーム順位 Is Null, 1, 0), V.チーム順位, V.number, V.seq
PIVOT V.kukan_no;
