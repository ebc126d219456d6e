DELETE FROM productlevel;
DELETE FROM mediashoplink;
INSERT INTO productlevel (ProductLevelID, ProductLevelCode, ProductLevelName, IsShop, Deleted) VALUES
  (1, 'S01', 'สาขาสีลม', 1, 0),
  (2, 'S02', 'Shop Two', 1, 0),
  (3, 'S03', 'Shop Three', 1, 0),
  (4, 'HQ', 'Head Office', 0, 0),
  (5, 'S05', 'Closed Shop', 1, 1);
INSERT INTO mediashoplink (MediaID, ShopID) VALUES (1, 1), (1, 3), (2, 1), (2, 2), (3, 2);
