-- Stand-in for the host's database (Jet): one set of tables for each divide number (the empty
-- one, then 2: the table names end in the number), with sample customers, actions and schedules
-- of 2026/12. ルールNo < 0 marks a customer's own schedule, ルールNo > 0 a schedule made by a
-- rule (one row per customer). Dates are TEXT "yyyy/MM/dd".
CREATE TABLE 顧客マスタ (顧客番号 INTEGER, 氏名 TEXT);
CREATE TABLE アクションマスタ (アクションNo INTEGER, アクション名 TEXT);
CREATE TABLE スケジュールマスタ (顧客番号 INTEGER, ルールNo INTEGER, スケジュール名 TEXT, 予定日 TEXT,
    対応日 TEXT, 指定時間 TEXT, アクションNo INTEGER, メモ TEXT, 要求事項 TEXT, 発言内容 TEXT,
    対応予定 TEXT, スケジュールランク TEXT);
INSERT INTO 顧客マスタ VALUES (1001, '山田 太郎'), (1002, '田中 花子'), (1003, '伊藤 次郎');
INSERT INTO アクションマスタ VALUES (1, '電話'), (2, '訪問'), (3, 'DM送付');
INSERT INTO スケジュールマスタ VALUES
    (1001, -1, '定期点検の連絡', '2026/12/03', '', '10:00', 1, '午前中希望', '', '', '', 'A'),
    (1002, -1, '新商品のご案内', '2026/12/10', '', '14:00', 2, '', '', '', '', 'B'),
    (1003, -1, 'ご挨拶', '2026/12/10', '', '09:00', NULL, '', '', '', '', 'C'),
    (1001, 1, '年末のご挨拶', '2026/12/25', '', '', 3, '', '', '', '', 'A'),
    (1002, 1, '年末のご挨拶', '2026/12/25', '', '', 3, '', '', '', '', 'A'),
    (1003, 1, '年末のご挨拶', '2026/12/25', '', '', 3, '', '', '', '', 'A'),
    (1002, 2, '誕生日フォロー', '2026/12/10', '', '', 1, '', '', '', '', 'B'),
    (1001, -1, '前月の連絡', '2026/11/30', '', '10:00', 1, '', '', '', '', 'A'),
    (1003, 1, '新年のご挨拶', '2027/01/05', '', '', 3, '', '', '', '', 'A');

-- Divide number 2
CREATE TABLE 顧客マスタ2 (顧客番号 INTEGER, 氏名 TEXT);
CREATE TABLE アクションマスタ2 (アクションNo INTEGER, アクション名 TEXT);
CREATE TABLE スケジュールマスタ2 (顧客番号 INTEGER, ルールNo INTEGER, スケジュール名 TEXT, 予定日 TEXT,
    対応日 TEXT, 指定時間 TEXT, アクションNo INTEGER, メモ TEXT, 要求事項 TEXT, 発言内容 TEXT,
    対応予定 TEXT, スケジュールランク TEXT);
INSERT INTO 顧客マスタ2 VALUES (2001, '小林 一郎'), (2002, '加藤 恵');
INSERT INTO アクションマスタ2 VALUES (1, '来店'), (2, 'メール');
INSERT INTO スケジュールマスタ2 VALUES
    (2001, -1, '見積もりの説明', '2026/12/07', '', '13:30', 1, '資料持参', '', '', '', 'A'),
    (2002, -1, 'アフターフォロー', '2026/12/18', '', '16:00', 2, '', '', '', '', 'B'),
    (2001, 1, '冬のキャンペーン案内', '2026/12/15', '', '', 2, '', '', '', '', 'B'),
    (2002, 1, '冬のキャンペーン案内', '2026/12/15', '', '', 2, '', '', '', '', 'B'),
    (2002, -1, '翌月の連絡', '2027/01/08', '', '10:00', 2, '', '', '', '', 'C');
