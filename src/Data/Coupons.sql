-- MT_Dbases\Coupons.mdb: discount coupons
CREATE TABLE theCoupons (CouponID INTEGER PRIMARY KEY AUTOINCREMENT, couponNumber TEXT COLLATE NOCASE,
  couponActive YESNO NOT NULL DEFAULT 0);
INSERT INTO theCoupons (couponNumber, couponActive) VALUES ('SPRING10', 1), ('WINTER5', 0);
