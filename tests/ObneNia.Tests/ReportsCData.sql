-- Rows the finance report tests (ReportsCTests) read: jobs, accounts and vouchers of 2024.
INSERT INTO MTProfitCenter (ProfitCenterNo, ProfitCenterNameC) VALUES ('RC01', 'RC利润中心') ON CONFLICT DO NOTHING;
INSERT INTO MTObject (ObjectNo, ObjectNameC) VALUES ('RCOBJ01', 'RC客户') ON CONFLICT DO NOTHING;
INSERT INTO SvcHBill (HBillID, MasterCode, MakingDate, MBLCloseDate, MBLCloseFlag, ETDDate, DeleteFlag)
VALUES (920001, 'RCJOB001', '2024-03-05', '2024-03-20', 1, '2024-03-06', 0) ON CONFLICT DO NOTHING;
INSERT INTO SvcAccount (AccountID, HBillID, LockFeeDate, CreditDebitType, OverFlag, InnerFeeType, AccountType,
  CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, CostCenter, FeeObjectNo, ConfirmFlag, MakingDate)
VALUES (920001, 920001, '2024-03-10', 1, 0, 0, 0, 1, 1, 1000, 0, 'RC01', 'RCOBJ01', 1, '2024-03-05') ON CONFLICT DO NOTHING;
INSERT INTO SvcOrderCustomer (OrderCustomerID) VALUES (920001) ON CONFLICT DO NOTHING;
UPDATE SvcHBill SET OrderCustomerID = 920001, ImExType = 0 WHERE HBillID = 920001 AND OrderCustomerID IS NULL;
UPDATE MTObject SET ObjTypeIdx = 0 WHERE ObjectNo = 'RCOBJ01' AND ObjTypeIdx IS NULL;
INSERT INTO MTSection (SectionNo, SectionNameC) VALUES ('RCS01', 'RC部门') ON CONFLICT DO NOTHING;
INSERT INTO FinVoucher (VoucherID, VoucherDate, VOverFlag) VALUES (920001, '2024-03-15', 1) ON CONFLICT DO NOTHING;
INSERT INTO FinVoucherFee (VoucherFeeID, VoucherID, FinFeeTypeNo, FeeNote, VouDebitFee, VouCreditFee, VouSessionNo, VouCostCenterNo, VouUserNo, VouObjectNo) VALUES
 (920001, 920001, '550208', 'RC招待', 300, 0, 'RCS01', 'RC01', 'admin', 'RCOBJ01'),
 (920002, 920001, '113301', 'RC借款', 200, 0, 'RCS01', 'RC01', 'admin', 'RCOBJ01'),
 (920003, 920001, '5101', 'RC收入', 0, 5000, 'RCS01', 'RC01', 'admin', 'RCOBJ01'),
 (920004, 920001, '5401', 'RC成本', 3000, 0, 'RCS01', 'RC01', 'admin', 'RCOBJ01'),
 (920005, 920001, '5301', 'RC营业外收入', 0, 70, 'RCS01', 'RC01', 'admin', 'RCOBJ01'),
 (920006, 920001, '5601', 'RC营业外支出', 40, 0, 'RCS01', 'RC01', 'admin', 'RCOBJ01')
ON CONFLICT DO NOTHING;
INSERT INTO MTSection (SectionNo, SectionNameC) VALUES ('001', '总经理室') ON CONFLICT DO NOTHING;
INSERT INTO FinVoucher (VoucherID, VoucherDate, VOverFlag) VALUES (920002, '2024-04-12', 1) ON CONFLICT DO NOTHING;
INSERT INTO FinVoucherFee (VoucherFeeID, VoucherID, FinFeeTypeNo, FeeNote, VouDebitFee, VouCreditFee, VouSessionNo, VouCostCenterNo)
VALUES (920007, 920002, '550208', 'RC总经理招待', 500, 0, '001', 'RC01') ON CONFLICT DO NOTHING;
INSERT INTO MTObject (ObjectNo, ObjectNameC) VALUES ('RCINT01', 'RC内部公司') ON CONFLICT DO NOTHING;
UPDATE MTObject SET ObjTypeIdx = 4096 WHERE ObjectNo = 'RCINT01' AND ObjTypeIdx IS NULL;
INSERT INTO MTFinItem (FinItemNo, FinItemCDType) VALUES ('5101', 1), ('5401', 0), ('550208', 0), ('113301', 0), ('5301', 1), ('5601', 0)
ON CONFLICT DO NOTHING;
INSERT INTO MTProfitCenter (ProfitCenterNo, ProfitCenterNameC) VALUES ('030', 'RC中心030'), ('048', 'RC中心048'), ('050', 'RC中心050'), ('051', 'RC中心051'), ('052', 'RC中心052'), ('055', 'RC中心055'), ('056', 'RC中心056'), ('057', 'RC中心057'), ('059', 'RC中心059'), ('060', 'RC中心060'), ('061', 'RC中心061'), ('062', 'RC中心062') ON CONFLICT DO NOTHING;
INSERT INTO FinVoucher (VoucherID, VoucherDate, VOverFlag) VALUES (920003, '2024-05-20', 1) ON CONFLICT DO NOTHING;
INSERT INTO FinVoucherFee (VoucherFeeID, VoucherID, FinFeeTypeNo, FeeNote, VouDebitFee, VouCreditFee, VouCostCenterNo) VALUES
 (920101, 920003, '5101', 'RC收入', 0, 1000, '030'),
 (920102, 920003, '5401', 'RC成本', 600, 0, '030'),
 (920103, 920003, '5101', 'RC收入', 0, 1000, '048'),
 (920104, 920003, '5401', 'RC成本', 600, 0, '048'),
 (920105, 920003, '5101', 'RC收入', 0, 1000, '050'),
 (920106, 920003, '5401', 'RC成本', 600, 0, '050'),
 (920107, 920003, '5101', 'RC收入', 0, 1000, '051'),
 (920108, 920003, '5401', 'RC成本', 600, 0, '051'),
 (920109, 920003, '5101', 'RC收入', 0, 1000, '052'),
 (920110, 920003, '5401', 'RC成本', 600, 0, '052'),
 (920111, 920003, '5101', 'RC收入', 0, 1000, '055'),
 (920112, 920003, '5401', 'RC成本', 600, 0, '055'),
 (920113, 920003, '5101', 'RC收入', 0, 1000, '056'),
 (920114, 920003, '5401', 'RC成本', 600, 0, '056'),
 (920115, 920003, '5101', 'RC收入', 0, 1000, '057'),
 (920116, 920003, '5401', 'RC成本', 600, 0, '057'),
 (920117, 920003, '5101', 'RC收入', 0, 1000, '059'),
 (920118, 920003, '5401', 'RC成本', 600, 0, '059'),
 (920119, 920003, '5101', 'RC收入', 0, 1000, '060'),
 (920120, 920003, '5401', 'RC成本', 600, 0, '060'),
 (920121, 920003, '5101', 'RC收入', 0, 1000, '061'),
 (920122, 920003, '5401', 'RC成本', 600, 0, '061'),
 (920123, 920003, '5101', 'RC收入', 0, 1000, '062'),
 (920124, 920003, '5401', 'RC成本', 600, 0, '062')
ON CONFLICT DO NOTHING;
INSERT INTO FinVoucherFee (VoucherFeeID, VoucherID, FinFeeTypeNo, FeeNote, VouDebitFee, VouCreditFee, VouSessionNo) VALUES
 (920200, 920003, '550208', 'RC招待', 250, 0, '016') ON CONFLICT DO NOTHING;
INSERT INTO MTFinItem (FinItemNo, FinItemCDType) VALUES ('55020101', 0) ON CONFLICT DO NOTHING;
INSERT INTO FinVoucherFee (VoucherFeeID, VoucherID, FinFeeTypeNo, FeeNote, VouDebitFee, VouCreditFee) VALUES
 (920201, 920001, '55020101', 'RC工资', 800, 0) ON CONFLICT DO NOTHING;
