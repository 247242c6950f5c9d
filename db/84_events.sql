-- The events of pages that opened but did nothing: what their jobs read and write.

-- SvcTruckBillRec: the trucking order's form
ALTER TABLE SvcTruckBill ADD COLUMN IF NOT EXISTS TruckCompanyNo varchar(200), ADD COLUMN IF NOT EXISTS DepartmentNo varchar(200), ADD COLUMN IF NOT EXISTS OverPersonNo varchar(200),
    ADD COLUMN IF NOT EXISTS GettingAddress varchar(200), ADD COLUMN IF NOT EXISTS LoadingAddress varchar(200), ADD COLUMN IF NOT EXISTS SendingAddress varchar(200),
    ADD COLUMN IF NOT EXISTS TruckNote varchar(200), ADD COLUMN IF NOT EXISTS ClassNo varchar(200), ADD COLUMN IF NOT EXISTS GetContactor varchar(200),
    ADD COLUMN IF NOT EXISTS GetTel varchar(200), ADD COLUMN IF NOT EXISTS GetFax varchar(200), ADD COLUMN IF NOT EXISTS TkContainerChar varchar(200),
    ADD COLUMN IF NOT EXISTS TkContainerCode varchar(200), ADD COLUMN IF NOT EXISTS TkSealCode varchar(200), ADD COLUMN IF NOT EXISTS TruckFeeNote varchar(200),
    ADD COLUMN IF NOT EXISTS ProcessNote varchar(200), ADD COLUMN IF NOT EXISTS ArrangeTime varchar(200), ADD COLUMN IF NOT EXISTS ProcessFrmTime varchar(200),
    ADD COLUMN IF NOT EXISTS ProcessToTime varchar(200), ADD COLUMN IF NOT EXISTS OverTime varchar(200), ADD COLUMN IF NOT EXISTS GetCompanyNo varchar(200),
    ADD COLUMN IF NOT EXISTS LoadCompanyNo varchar(200), ADD COLUMN IF NOT EXISTS SendCompanyNo varchar(200), ADD COLUMN IF NOT EXISTS RetCompanyNo varchar(200),
    ADD COLUMN IF NOT EXISTS ReturnAddress varchar(200), ADD COLUMN IF NOT EXISTS LoadContactor varchar(200), ADD COLUMN IF NOT EXISTS LoadTel varchar(200),
    ADD COLUMN IF NOT EXISTS LoadFax varchar(200), ADD COLUMN IF NOT EXISTS SendContactor varchar(200), ADD COLUMN IF NOT EXISTS SendTel varchar(200),
    ADD COLUMN IF NOT EXISTS SendFax varchar(200), ADD COLUMN IF NOT EXISTS RetContactor varchar(200), ADD COLUMN IF NOT EXISTS RetTel varchar(200),
    ADD COLUMN IF NOT EXISTS RetFax varchar(200), ADD COLUMN IF NOT EXISTS GetBegDate timestamp, ADD COLUMN IF NOT EXISTS LoadBegDate timestamp,
    ADD COLUMN IF NOT EXISTS SendBegDate timestamp, ADD COLUMN IF NOT EXISTS RetBegDate timestamp, ADD COLUMN IF NOT EXISTS TruckCode varchar(200),
    ADD COLUMN IF NOT EXISTS FullEmptyFlag integer, ADD COLUMN IF NOT EXISTS TruckCarType integer, ADD COLUMN IF NOT EXISTS DistantCount numeric(18,4),
    ADD COLUMN IF NOT EXISTS OilCount numeric(18,4), ADD COLUMN IF NOT EXISTS TruckLoadNo varchar(200), ADD COLUMN IF NOT EXISTS TruckDestNo varchar(200),
    ADD COLUMN IF NOT EXISTS SendAddressNo varchar(200), ADD COLUMN IF NOT EXISTS LoadingProvinceNo varchar(200), ADD COLUMN IF NOT EXISTS LoadingCityNo varchar(200),
    ADD COLUMN IF NOT EXISTS LoadingAreaNo varchar(200), ADD COLUMN IF NOT EXISTS LoadingDestination varchar(200), ADD COLUMN IF NOT EXISTS DeliveryProvinceNo varchar(200),
    ADD COLUMN IF NOT EXISTS DeliveryCityNo varchar(200), ADD COLUMN IF NOT EXISTS DeliveryAreaNo varchar(200), ADD COLUMN IF NOT EXISTS DeliveryDestination varchar(200),
    ADD COLUMN IF NOT EXISTS TruckBillType integer, ADD COLUMN IF NOT EXISTS TransferResult integer, ADD COLUMN IF NOT EXISTS TrkResultPerSon varchar(200),
    ADD COLUMN IF NOT EXISTS TrkResultDate timestamp, ADD COLUMN IF NOT EXISTS FeeWeightCount numeric(18,4), ADD COLUMN IF NOT EXISTS TrkResultNote varchar(200);
