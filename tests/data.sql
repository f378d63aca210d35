-- Test data: role 2 has permission 15119, role 3 none; batches around this month and around March 1-10 of last year
DELETE FROM staffpermission; DELETE FROM shop_data; DELETE FROM staffroleshop; DELETE FROM formatparam; DELETE FROM requestbatch;
INSERT INTO staffpermission VALUES (2, 15119), (3, 100);
INSERT INTO shop_data VALUES (1, 'Head office'), (2, 'Branch');
INSERT INTO staffroleshop VALUES (2, 1), (2, 2), (3, 2);
INSERT INTO formatparam VALUES (1, 'dd/MM/yyyy', '#,##0.00'), (2, 'MM/dd/yyyy', '#,##0.00');
SET @first = DATE_FORMAT(CURDATE(), '%Y-%m-01'), @march = CONCAT(YEAR(CURDATE()) - 1, '-03-');
INSERT INTO requestbatch VALUES
  (11, 1, 17, 'RB<11>&', @first, 1, 'first day'),
  (12, 1, 17, 'RB-12', CURDATE() + INTERVAL 1439 MINUTE, 1, 'end of today'),
  (13, 1, 17, 'RB-13', CURDATE(), 2, 'status 2'),
  (14, 1, 1002, 'RB-14', CURDATE(), 1, 'type 1002'),
  (15, 2, 17, 'RB-15', CURDATE(), 1, 'inventory 2'),
  (16, 1, 17, 'RB-16', @first - INTERVAL 1 SECOND, 1, 'last month'),
  (17, 1, 17, 'RB-17', CURDATE() + INTERVAL 1 DAY, 1, 'tomorrow'),
  (21, 1, 17, 'RB-21', CONCAT(@march, '01'), 1, 'march 1'),
  (22, 1, 17, 'RB-22', CONCAT(@march, '10 23:30'), 1, 'march 10'),
  (23, 1, 17, 'RB-23', CONCAT(@march, '11'), 1, 'march 11');
