-- Truck fees, car bills, their invoices and vouchers (TMSCarBillRec, TMSFeeRec, TMSCarFeeRec,
-- TMS_HBLFeeQuickGroup, TMSFinvoucherRec, TMSInvoiceRec ...): the columns their classes and SQL read.

-- A car bill's transport bills: the weight each order has on the car, less what came damaged
-- (TMSCarFeeRec shares a car's fee by it).
ALTER TABLE TrkTransBill ADD COLUMN IF NOT EXISTS TransBillWT numeric(18,4);
ALTER TABLE TrkTransBill ADD COLUMN IF NOT EXISTS TansBillBadWT numeric(18,4);
