-- Truck fees, car bills, their invoices and vouchers (TMSCarBillRec, TMSFeeRec, TMSCarFeeRec,
-- TMS_HBLFeeQuickGroup, TMSFinvoucherRec, TMSInvoiceRec ...): the columns their classes and SQL read.

-- A car bill's transport bills: the weight each order has on the car, less what came damaged
-- (TMSCarFeeRec shares a car's fee by it).
ALTER TABLE TrkTransBill ADD COLUMN IF NOT EXISTS TransBillWT numeric(18,4);
ALTER TABLE TrkTransBill ADD COLUMN IF NOT EXISTS TansBillBadWT numeric(18,4);

-- The car bill as TMSCarBillRec and TMSCarBillCityRec keep it (TrkCarBill): its own order, sites and
-- line, carrier contacts, car, crew, dates, totals, stowage, completion, appointment and receipt.
ALTER TABLE TrkCarBill
    ADD COLUMN IF NOT EXISTS OrderBillID integer, ADD COLUMN IF NOT EXISTS CarBillSiteNo varchar(200), ADD COLUMN IF NOT EXISTS CarBillInnerType integer,
    ADD COLUMN IF NOT EXISTS CarAirSeaType integer, ADD COLUMN IF NOT EXISTS CarOverFlag integer, ADD COLUMN IF NOT EXISTS CarOverDate timestamp,
    ADD COLUMN IF NOT EXISTS CarOverPersonNo varchar(200), ADD COLUMN IF NOT EXISTS CarBillBarCode varchar(200), ADD COLUMN IF NOT EXISTS CarBillLinerNo varchar(200),
    ADD COLUMN IF NOT EXISTS CarBillLinerType integer, ADD COLUMN IF NOT EXISTS OpNo varchar(200), ADD COLUMN IF NOT EXISTS OPNote varchar(200),
    ADD COLUMN IF NOT EXISTS TruckContact varchar(200), ADD COLUMN IF NOT EXISTS TruckTel varchar(200), ADD COLUMN IF NOT EXISTS TruckEmail varchar(200),
    ADD COLUMN IF NOT EXISTS CarBodyCode varchar(200), ADD COLUMN IF NOT EXISTS CarSealCode varchar(200), ADD COLUMN IF NOT EXISTS DriverNo varchar(200),
    ADD COLUMN IF NOT EXISTS SubDriverNo varchar(200), ADD COLUMN IF NOT EXISTS EscortNo varchar(200), ADD COLUMN IF NOT EXISTS CarPreOutStkDate timestamp,
    ADD COLUMN IF NOT EXISTS GPSLocation varchar(200), ADD COLUMN IF NOT EXISTS CarPreArrDate timestamp, ADD COLUMN IF NOT EXISTS CarActArrDate timestamp,
    ADD COLUMN IF NOT EXISTS TimeLimitCount numeric(18,4), ADD COLUMN IF NOT EXISTS CarTotalQty numeric(18,4), ADD COLUMN IF NOT EXISTS CarTotalWT numeric(18,4),
    ADD COLUMN IF NOT EXISTS CarTotalVol numeric(18,4), ADD COLUMN IF NOT EXISTS CarTotalPkg numeric(18,4), ADD COLUMN IF NOT EXISTS StowageFlag integer,
    ADD COLUMN IF NOT EXISTS StowagePersonNo varchar(200), ADD COLUMN IF NOT EXISTS StowageDate timestamp, ADD COLUMN IF NOT EXISTS UseHourCount numeric(18,4),
    ADD COLUMN IF NOT EXISTS CostFeeGrpNo varchar(200), ADD COLUMN IF NOT EXISTS ReceiptType integer, ADD COLUMN IF NOT EXISTS CarRoadType integer,
    ADD COLUMN IF NOT EXISTS ReserveFlag integer, ADD COLUMN IF NOT EXISTS ReserveDate timestamp, ADD COLUMN IF NOT EXISTS ReservePersonNo varchar(200),
    ADD COLUMN IF NOT EXISTS ReserveNote varchar(200), ADD COLUMN IF NOT EXISTS ReserveCode varchar(200), ADD COLUMN IF NOT EXISTS ReserveNum integer;

-- A new car bill takes its contacts from the first order's consignee (TMSCarBillRec).
ALTER TABLE SvcOrderShipper ADD COLUMN IF NOT EXISTS ConsigneeFax varchar(200);

-- An invoice sent (SvcInvoice.SendType, 0 not yet) is no longer edited on TMSInvoiceRec.
ALTER TABLE SvcInvoice ADD COLUMN IF NOT EXISTS SendType integer;

-- The car bill's kinds (TMSCarBillRec, TMSCarBillCityRec).
INSERT INTO SysConstType (ConstTypeID, ConstTypeName, ConstNote) VALUES
    (9014001, '运单类型', 'Kind of car bill (TrkCarBill.CarBillType)'),
    (9014002, '线路类型', 'Kind of line a car bill runs (TrkCarBill.CarBillLinerType)'),
    (9014003, '车型', 'Kind of car (TrkCarBill.CarTypeNo)'),
    (9014004, '执行者类别', 'Who carries a car bill out (TrkCarBill.CarBillOpType)'),
    (9014005, '推送状态', 'Car bill pushed to the delivery system (TrkCarBill.CarAirSeaType)'),
    (9014006, '运单内部类型', 'Inner kind of a car bill (TrkCarBill.CarBillInnerType)'),
    (9014007, '路况', 'Roads a car bill takes (TrkCarBill.CarRoadType, a mask)')
ON CONFLICT DO NOTHING;
INSERT INTO SysConst (ConstTypeID, ConstValue, Language0, Language1, OrderIdx) VALUES
    (9014001, 0, '长途', 'Long haul', 0), (9014001, 1, '短驳', 'Short haul', 1),
    (9014002, 0, '普通线路', 'Regular', 0), (9014002, 1, '专线', 'Dedicated', 1),
    (9014003, 0, '厢式车', 'Box truck', 0), (9014003, 1, '平板车', 'Flatbed', 1), (9014003, 2, '集装箱车', 'Container truck', 2),
    (9014004, 0, '自有车辆', 'Own car', 0), (9014004, 1, '外协车辆', 'Hired car', 1),
    (9014005, 0, '未推送', 'Not pushed', 0), (9014005, 1, '已推送', 'Pushed', 1), (9014005, 2, '已弃审', 'Withdrawn', 2),
    (9014006, 0, '普通运单', 'Regular', 0), (9014006, 1, '返程运单', 'Return trip', 1),
    (9014007, 0, '高速', 'Motorway', 0), (9014007, 1, '国道', 'National road', 1), (9014007, 2, '省道', 'Provincial road', 2), (9014007, 3, '城市道路', 'City road', 3)
ON CONFLICT DO NOTHING;

-- Tabs: a car bill's fees (30010, {0} TrkCarBillID; 376, the shared carrier fee, is hidden for the transport
-- managers' groups) and an invoice's fees (80123, {0} InvoiceID).
INSERT INTO SysFormPage (FormPageItemID, FormPageIndex, OrderIdx, Caption, TabURL) VALUES
    (930101, 30010, 1, '运单费用', 'TMS_HBLFeeQuickGroup.aspx?CarBillID={0}&CreditDebitType=0&otype=2'),
    (376, 30010, 2, '分摊费用', 'TMSCarFeeRec.aspx?CarBillID={0}'),
    (930102, 30010, 3, '特殊费用', 'TMSSpecialFeeRec.aspx?CarBillID={0}&CreditDebitType=0&AccountType=0'),
    (930103, 80123, 1, '发票费用', 'TMS_HBLFeeQuickGroup.aspx?InvoiceID={0}&CreditDebitType=1&otype=1')
ON CONFLICT DO NOTHING;

-- Lists: 93101 the fee grid of TMS_HBLFeeQuickGroup, 93102 the fee grid of TMSFeeInputGrp (a new row
-- only: column 0 the fee's key).
INSERT INTO SysFormList (FormListIndex, FormListName, ListSQL, KeyField, RecURL, OrderSQL) VALUES
    (93101, '快速录入运输费用', '', 'OrderFeeID', '', ''),
    (93102, '按费用组录入运输费用', '', 'OrderFeeID', '', '')
ON CONFLICT DO NOTHING;
INSERT INTO SysDBField (DBFieldIndex, TableName, FieldName, DataType, ConstTypeID) VALUES
    (9310101, 'SvcAccount', 'FeeObjectNo', 2, 0), (9310102, 'SvcAccount', 'FeeTypeNo', 2, 0), (9310103, 'SvcAccount', 'AccountType', 3, 0),
    (9310104, 'SvcAccount', 'DepartmentNo', 2, 0), (9310105, 'SvcAccount', 'CreditDebitType', 3, 0), (9310106, 'SvcAccount', 'CurrencyType', 3, 0),
    (9310107, 'SvcAccount', 'ExchangeRate', 3, 0), (9310108, 'SvcAccount', 'UnitPrice', 3, 0), (9310109, 'SvcAccount', 'Unit', 3, 0),
    (9310110, 'SvcAccount', 'TotalFeeAmount', 3, 0), (9310111, 'SvcAccount', 'TaxRateType', 3, 9096002), (9310112, 'SvcAccount', 'TotalTaxAmount', 3, 0),
    (9310113, 'SvcAccount', 'TaxAmount', 3, 0), (9310114, 'SvcOrderFee', 'ClassNo', 2, 0), (9310115, 'SvcOrderFee', 'FeePayType', 3, 0),
    (9310116, 'SvcAccount', 'AccountPayType', 3, 0), (9310117, 'SvcOrderFee', 'UnitType', 3, 0), (9310118, 'SvcAccount', 'ExternalAuthority', 3, 0),
    (9310119, 'SvcAccount', 'FeeNote', 2, 0),
    (9310201, 'SvcOrderFee', 'FeeObjectNo', 2, 0), (9310202, 'SvcOrderFee', 'FeeTypeNo', 2, 0), (9310203, 'SvcOrderFee', 'CreditDebitType', 3, 0),
    (9310204, 'SvcOrderFee', 'AccountType', 3, 0), (9310205, 'SvcOrderFee', 'CurrencyType', 3, 0), (9310206, 'SvcOrderFee', 'UnitPrice', 3, 0),
    (9310207, 'SvcOrderFee', 'Unit', 3, 0), (9310208, 'SvcOrderFee', 'FeeAmount', 3, 0), (9310209, 'SvcOrderFee', 'TaxAmount', 3, 0),
    (9310210, 'SvcOrderFee', 'UnitType', 3, 0), (9310211, 'SvcOrderFee', 'FeePayType', 3, 0), (9310212, 'SvcOrderFee', 'ClassNo', 2, 0),
    (9310213, 'SvcOrderFee', 'FeeNote', 2, 0)
ON CONFLICT DO NOTHING;
INSERT INTO SysListDetail (FormListIndex, DBFieldIndex, OrderIndex, Width)
SELECT f / 100, f, f % 100, 1200 FROM generate_series(9310101, 9310119) f
UNION ALL SELECT f / 100, f, f % 100, 1200 FROM generate_series(9310201, 9310213) f
ON CONFLICT DO NOTHING;
INSERT INTO SysCaption (CaptionIndex, Caption0, Caption1) VALUES
    (9310101, '费用对象', 'Party'), (9310102, '费用类型', 'Fee type'), (9310103, '费用类别', 'Kind'), (9310104, '部门', 'Department'),
    (9310105, '收付', 'Side'), (9310106, '币种', 'Currency'), (9310107, '汇率', 'Rate'), (9310108, '单价', 'Price'), (9310109, '数量', 'Quantity'),
    (9310110, '金额', 'Amount'), (9310111, '税率', 'Tax rate'), (9310112, '含税金额', 'Amount with tax'), (9310113, '不含税金额', 'Amount less tax'),
    (9310114, '业务类别', 'Class'), (9310115, '付款方式', 'Payment'), (9310116, '结算方式', 'Settlement'), (9310117, '计费单位', 'Unit'),
    (9310118, '对外', 'Shown outside'), (9310119, '备注', 'Note'),
    (9310201, '费用对象', 'Party'), (9310202, '费用类型', 'Fee type'), (9310203, '收付', 'Side'), (9310204, '费用类别', 'Kind'),
    (9310205, '币种', 'Currency'), (9310206, '单价', 'Price'), (9310207, '数量', 'Quantity'), (9310208, '金额', 'Amount'),
    (9310209, '税额', 'Tax'), (9310210, '计费单位', 'Unit'), (9310211, '付款方式', 'Payment'), (9310212, '业务类别', 'Class'), (9310213, '备注', 'Note')
ON CONFLICT DO NOTHING;
