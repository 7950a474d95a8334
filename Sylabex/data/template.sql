-- SAIENDB.MDB, the template of a new garden: one garden row and one plot with rows made from
-- Form1_Open's defaults (横幅 400, 畦高 30, 畦色 7449036, 畝幅 90, 畝高 9, 畦間 2).
INSERT INTO 菜園台帳 VALUES (1, '新規菜園', '', 0);
INSERT INTO 畑台帳 VALUES (1, '畑1', 400, 30, 7449036, 3);
INSERT INTO 畝台帳 VALUES (1, 1, 90, 9, 2), (1, 2, 90, 9, 2), (1, 3, 90, 9, 2);
