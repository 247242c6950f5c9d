-- Stored button code, the e-invoice call, print templates and the handheld order scan (part p17).

-- sysBRIVEVIOOperate's e-invoice call (SendInvoFun): an invoice's fee lines carry the name printed on the invoice,
-- which list 7100018 turns into the e-invoice's item name (ConstDim: Language0 -> Language1).
ALTER TABLE SvcInvoiceFee ADD COLUMN IF NOT EXISTS PrintFeeName varchar(200);
INSERT INTO SysConstType (ConstTypeID, ConstTypeName, ConstNote) VALUES
    (7100018, '发票票面名称', 'The item name an e-invoice shows for a fee name (sysBRIVEVIOOperate.ConstDim)')
ON CONFLICT DO NOTHING;
INSERT INTO SysConst (ConstTypeID, ConstValue, Language0, Language1, OrderIdx) VALUES
    (7100018, 1, '运费', '*运输服务*运费', 1), (7100018, 2, '仓储费', '*物流辅助服务*仓储服务费', 2)
ON CONFLICT DO NOTHING;
