-- Stand-in for the host's database (Jet), tables of the empty divide number, with sample
-- customers, actions and schedules of 2026/12. ルールNo < 0 marks a customer's own schedule,
-- ルールNo > 0 a schedule made by a rule (one row per customer). Dates are TEXT "yyyy/MM/dd".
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
