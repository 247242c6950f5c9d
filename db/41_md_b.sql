-- Master data, part B: vehicles, drivers, accident kinds, repair items, pallets,
-- warehouses and their locations, worker groups and their workers, vessel voyages, ports.

-- Vehicles (MTVehicle)
CREATE TABLE IF NOT EXISTS MTVehicle (VehicleNo varchar(50) PRIMARY KEY);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS VehicleNameC varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS VehicleNameE varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS RemberCode varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS DepartmentNo varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS LicenseCode varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS BuyDate timestamp;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS StatusVehicle integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS ModelName varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS MakeCompany varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS VehicleBarCode varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS VehicleSubType integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS VehicleBrand varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS VehicleCode varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS EngineType varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS EnginePower numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS RedirectorType integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS TractionWt numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS Qualification varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS WheelBase numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS AxlesCount integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS TurnRadius numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS FrontGauge numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS LiftHeight numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS RearTrck numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS LiftWeight numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS VehiWidth numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS VehiHeight numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS UseSectionNo varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS ProductDate timestamp;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS IssueDate timestamp;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS ExaminedDate timestamp;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS ExaminedNextDate timestamp;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS VehicleType integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS UnderCode varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS EngineCode varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS DriveName varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS FuelType integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS RedirectorPos varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS TotalPrice numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS ColorType integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS TotalKgs numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS MaxLoadWt numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS EmptyWt numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS VehiLength numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS FrontTyreCount integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS FrontTyreSpec varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS MiddleTyreCount integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS MiddleTyreSpec varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS BackTyreCount integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS BackTyreSpec varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS OilPerKM numeric(18,4);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS SecMTDate timestamp;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS SecMTOverDate timestamp;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS InSureCorpNo varchar(200);
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS InSureCode integer;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS InSureDate timestamp;
ALTER TABLE MTVehicle ADD COLUMN IF NOT EXISTS SubLevel integer;

-- Drivers (MTDriver)
CREATE TABLE IF NOT EXISTS MTDriver (DriverNo varchar(50) PRIMARY KEY);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS RemberCode varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS DeleteFlag integer;
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS ObjectNo varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS DriverNameC varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS DriverNameE varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS DepartmentNo varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS MakingPersonNo varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS MakingDate timestamp;
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS StandarCode varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS EmployeeNo varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS SectionNo varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS IDCode varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS Mobile varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS Address varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS EMail varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS IDAddress varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS WorkDate timestamp;
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS BirthDate timestamp;
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS MarrigeType integer;
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS Profession varchar(200);
ALTER TABLE MTDriver ADD COLUMN IF NOT EXISTS Tel varchar(200);

-- Accident kinds (MTAccident), a tree: a child's number is its father's and two digits
CREATE TABLE IF NOT EXISTS MTAccident (AccidentNo varchar(50) PRIMARY KEY);
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS AcdNameC varchar(200);
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS AcdNameE varchar(200);
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS RemberCode varchar(200);
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS DeleteFlag integer;
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS FatherNo varchar(200);
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS SubLevel integer;
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS AccidentType integer;
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS DepartmentNo varchar(200);
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS MakingPersonNo varchar(200);
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS Makingdate timestamp;
ALTER TABLE MTAccident ADD COLUMN IF NOT EXISTS AcdSysPoint numeric(18,4);

-- Repair items (MTRepairItem)
CREATE TABLE IF NOT EXISTS MTRepairItem (RepairItemNo varchar(50) PRIMARY KEY);
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS RemberCode varchar(200);
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS StandarCode varchar(200);
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS RepairItemNameC varchar(200);
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS RepairItemNameE varchar(200);
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS MakingPersonNo varchar(200);
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS MakingDate timestamp;
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS DepartmentNo varchar(200);
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS RepairHour numeric(18,4);
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS TruckType integer;
ALTER TABLE MTRepairItem ADD COLUMN IF NOT EXISTS UnitPrice numeric(18,4);

-- Pallets (MTPallet)
CREATE TABLE IF NOT EXISTS MTPallet (PalletNo varchar(50) PRIMARY KEY);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS PalletNameC varchar(200);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS PalletNameE varchar(200);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS RemberCode varchar(200);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS DeleteFlag integer;
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS StandarCode varchar(200);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS PltStatus integer;
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS PltType integer;
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS PltLength numeric(18,4);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS PltWidth numeric(18,4);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS PltWeight numeric(18,4);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS RF1Code varchar(200);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS RF2Code varchar(200);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS RF3Code varchar(200);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS RF4Code varchar(200);
ALTER TABLE MTPallet ADD COLUMN IF NOT EXISTS ContainerTypeNo varchar(200);

-- Warehouses (MTWareHouse)
CREATE TABLE IF NOT EXISTS MTWareHouse (WareHouseNo varchar(50) PRIMARY KEY);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS WareHouseNameC varchar(200);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS WareHouseNameE varchar(200);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS RemberCode varchar(200);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS DeleteFlag integer;
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS FatherNo varchar(200);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS StandarCode varchar(200);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS MakingPersonNo varchar(200);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS MakingDate timestamp;
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS DepartmentNo varchar(200);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS SectionNo varchar(200);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS WSObjectNo varchar(200);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS StandardQty numeric(18,4);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS StandardArea numeric(18,4);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS StandardVol numeric(18,4);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS StandardWT numeric(18,4);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS StandardPalletQty numeric(18,4);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS StandardHei numeric(18,4);
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS StandardRow integer;
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS StandardCol integer;
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS StandardFloor integer;
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS WareHouseType integer;
ALTER TABLE MTWareHouse ADD COLUMN IF NOT EXISTS TotalArea numeric(18,4);

-- Worker groups (MTWorkerGroup)
CREATE TABLE IF NOT EXISTS MTWorkerGroup (WorkerGroupNo varchar(50) PRIMARY KEY);
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS WorkerGroupNameC varchar(200);
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS WorkerGroupNameE varchar(200);
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS RemberCode varchar(200);
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS DeleteFlag integer;
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS SubLevel integer;
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS FatherNo varchar(200);
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS StandarCode varchar(200);
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS DepartmentNo varchar(200);
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS SectionNo varchar(200);
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS MakingDate timestamp;
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS MakingPersonNo varchar(200);
ALTER TABLE MTWorkerGroup ADD COLUMN IF NOT EXISTS ClassNo varchar(200);

-- Workers of a worker group (TsUseWorker; the page numbers UseWorkerID itself)
CREATE TABLE IF NOT EXISTS TsUseWorker (UseWorkerID integer PRIMARY KEY);
ALTER TABLE TsUseWorker ADD COLUMN IF NOT EXISTS WorkerGroupNo varchar(200);
ALTER TABLE TsUseWorker ADD COLUMN IF NOT EXISTS TsWorkType integer;
ALTER TABLE TsUseWorker ADD COLUMN IF NOT EXISTS UnitPrice numeric(18,4);
ALTER TABLE TsUseWorker ADD COLUMN IF NOT EXISTS TsPrice numeric(18,4);
ALTER TABLE TsUseWorker ADD COLUMN IF NOT EXISTS BasePrice numeric(18,4);
ALTER TABLE TsUseWorker ADD COLUMN IF NOT EXISTS WorkPersonNo varchar(200);
ALTER TABLE TsUseWorker ADD COLUMN IF NOT EXISTS TsWorkNote text;
ALTER TABLE TsUseWorker ADD COLUMN IF NOT EXISTS RoleType integer;

-- Voyages of vessels at the port (VslvoyagePort)
CREATE TABLE IF NOT EXISTS VslvoyagePort (VslvoyagePortID integer GENERATED BY DEFAULT AS IDENTITY PRIMARY KEY);
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS IMOCode varchar(200);
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS VessleCode varchar(200);
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS VessleNameE varchar(200);
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS Voyage varchar(200);
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS CarrierCode varchar(200);
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS CarrierNo varchar(200);
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS PortReginNo varchar(200);
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS PortReginName varchar(200);
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS PortOpenDate timestamp;
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS PortCutDate timestamp;
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS AnchorDate timestamp;
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS ETDDate timestamp;
ALTER TABLE VslvoyagePort ADD COLUMN IF NOT EXISTS ATDDate timestamp;

-- Ports (MTPort)
CREATE TABLE IF NOT EXISTS MTPort (PortNo varchar(50) PRIMARY KEY);
ALTER TABLE MTPort ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTPort ADD COLUMN IF NOT EXISTS StandarCode varchar(200);
ALTER TABLE MTPort ADD COLUMN IF NOT EXISTS PortNameE varchar(200);
ALTER TABLE MTPort ADD COLUMN IF NOT EXISTS PortNameC varchar(200);
ALTER TABLE MTPort ADD COLUMN IF NOT EXISTS PortNameCFS varchar(200);
ALTER TABLE MTPort ADD COLUMN IF NOT EXISTS PortNameCY varchar(200);
ALTER TABLE MTPort ADD COLUMN IF NOT EXISTS LinerNo varchar(200);
ALTER TABLE MTPort ADD COLUMN IF NOT EXISTS CountryNo varchar(200);
ALTER TABLE MTPort ADD COLUMN IF NOT EXISTS RemberCode varchar(200);
ALTER TABLE MTPort ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE MTPort ADD COLUMN IF NOT EXISTS PortType integer;

-- Locations of a warehouse (MTLocation; FatherNo = the warehouse): the list on MTWareHouse
CREATE TABLE IF NOT EXISTS MTLocation (LocationNo varchar(50) PRIMARY KEY);
ALTER TABLE MTLocation ADD COLUMN IF NOT EXISTS LocationNameC varchar(200);
ALTER TABLE MTLocation ADD COLUMN IF NOT EXISTS FatherNo varchar(50);

-- Constant types of these pages' drop-downs (CtlConst ConstType)
INSERT INTO SysConstType (ConstTypeID, ConstTypeName, ConstNote) VALUES
    (9000501, '删除标识', 'Whether a record is deleted (DeleteFlag; 1 = not deleted)'),
    (9000502, '车辆类型', 'Kind of vehicle (MTVehicle.VehicleType, MTRepairItem.TruckType)'),
    (9000503, '车辆子类型', 'Body of a vehicle (MTVehicle.VehicleSubType)'),
    (9000504, '车辆颜色', 'Colour of a vehicle (MTVehicle.ColorType)'),
    (9000505, '燃料类型', 'Fuel of a vehicle (MTVehicle.FuelType)'),
    (9000506, '转向方式', 'Steering of a vehicle (MTVehicle.RedirectorType)'),
    (9000507, '车辆状态', 'State of a vehicle (MTVehicle.StatusVehicle)'),
    (9000508, '保险类型', 'Insurance of a vehicle (MTVehicle.InSureCode)'),
    (9000509, '婚姻状况', 'Marital status of a driver (MTDriver.MarrigeType)'),
    (9000510, '事故类型', 'Kind of accident (MTAccident.AccidentType)'),
    (9000511, '层级', 'Level in a tree (SubLevel)'),
    (9000513, '托盘状态', 'State of a pallet (MTPallet.PltStatus)'),
    (9000514, '托盘类型', 'Kind of pallet (MTPallet.PltType)'),
    (9000515, '仓库类型', 'Kind of warehouse (MTWareHouse.WareHouseType)'),
    (9000516, '作业类型', 'Kind of work of a worker (TsUseWorker.TsWorkType)'),
    (9000517, '人员角色', 'Role of a worker in the group (TsUseWorker.RoleType)'),
    (9000518, '港口类型', 'Kinds of a port, a bit each (MTPort.PortType)')
ON CONFLICT DO NOTHING;
INSERT INTO SysConst (ConstTypeID, ConstValue, Language0, Language1, OrderIdx) VALUES
    (9000501, 1, '正常', 'Not deleted', 0), (9000501, 0, '已删除', 'Deleted', 1),
    (9000502, 0, '牵引车', 'Tractor', 0), (9000502, 1, '挂车', 'Trailer', 1), (9000502, 2, '厢式货车', 'Van', 2), (9000502, 3, '叉车', 'Forklift', 3),
    (9000503, 0, '普通', 'Standard', 0), (9000503, 1, '冷藏', 'Refrigerated', 1), (9000503, 2, '危险品', 'Dangerous goods', 2),
    (9000504, 0, '白色', 'White', 0), (9000504, 1, '黑色', 'Black', 1), (9000504, 2, '红色', 'Red', 2), (9000504, 3, '蓝色', 'Blue', 3), (9000504, 4, '黄色', 'Yellow', 4),
    (9000505, 0, '柴油', 'Diesel', 0), (9000505, 1, '汽油', 'Petrol', 1), (9000505, 2, '天然气', 'Natural gas', 2), (9000505, 3, '电', 'Electric', 3),
    (9000506, 0, '机械转向', 'Manual', 0), (9000506, 1, '动力转向', 'Power', 1),
    (9000507, 0, '空闲', 'Idle', 0), (9000507, 1, '在途', 'On the road', 1), (9000507, 2, '维修', 'In repair', 2), (9000507, 3, '报废', 'Scrapped', 3),
    (9000508, 0, '交强险', 'Compulsory', 0), (9000508, 1, '商业险', 'Commercial', 1),
    (9000509, 0, '未婚', 'Single', 0), (9000509, 1, '已婚', 'Married', 1),
    (9000510, 0, '交通事故', 'Traffic accident', 0), (9000510, 1, '货损', 'Cargo damage', 1), (9000510, 2, '其他', 'Other', 2),
    (9000511, 1, '一级', 'Level 1', 0), (9000511, 2, '二级', 'Level 2', 1), (9000511, 3, '三级', 'Level 3', 2), (9000511, 4, '四级', 'Level 4', 3),
    (9000513, 0, '空闲', 'Free', 0), (9000513, 1, '使用中', 'In use', 1), (9000513, 2, '损坏', 'Damaged', 2),
    (9000514, 0, '木托盘', 'Wooden', 0), (9000514, 1, '塑料托盘', 'Plastic', 1), (9000514, 2, '铁托盘', 'Steel', 2),
    (9000515, 0, '普通仓', 'General', 0), (9000515, 1, '冷库', 'Cold store', 1), (9000515, 2, '危险品仓', 'Dangerous goods', 2), (9000515, 3, '保税仓', 'Bonded', 3),
    (9000516, 0, '装卸', 'Loading', 0), (9000516, 1, '搬运', 'Moving', 1), (9000516, 2, '理货', 'Tallying', 2),
    (9000517, 0, '组长', 'Leader', 0), (9000517, 1, '组员', 'Member', 1),
    (9000518, 0, '海港', 'Seaport', 0), (9000518, 1, '河港', 'River port', 1), (9000518, 2, '空港', 'Airport', 2), (9000518, 3, '内陆港', 'Dry port', 3)
ON CONFLICT DO NOTHING;

-- Maintain types (CtlMT MTType): 500 the repair items (MaintainTypeConstants.MT_REPAIRITEM),
-- 501..503 the fathers of accident kinds, worker groups and warehouses
INSERT INTO SysMaintainType (MaintainType, MaintainName, TableName, KeyField, NameField, ChildKeyLength) VALUES
    (500, '维修项目', 'MTRepairItem', 'RepairItemNo', 'RepairItemNameC', 4),
    (501, '事故类型', 'MTAccident', 'AccidentNo', 'AcdNameC', 2),
    (502, '工种分组', 'MTWorkerGroup', 'WorkerGroupNo', 'WorkerGroupNameC', 4),
    (503, '仓库', 'MTWareHouse', 'WareHouseNo', 'WareHouseNameC', 3)
ON CONFLICT DO NOTHING;

-- Lists: 9501 the locations of a warehouse (MTWareHouse), 9502 the workers of the groups
-- (TsUseWorkerRec, list and query)
INSERT INTO SysFormList (FormListIndex, FormListName, ListSQL, KeyField, RecURL, OrderSQL) VALUES
    (9501, '库位', 'Select LocationNo, LocationNameC, FatherNo From MTLocation Where 1=1', 'LocationNo', '', 'LocationNo'),
    (9502, '工种人员', 'Select UseWorkerID, WorkerGroupNo, WorkPersonNo, TsWorkType, UnitPrice, TsPrice, BasePrice, TsWorkNote From TsUseWorker Where 1=1',
     'UseWorkerID', 'TsUseWorkerRec.aspx', 'WorkerGroupNo, UseWorkerID')
ON CONFLICT DO NOTHING;
INSERT INTO SysDBField (DBFieldIndex, TableName, FieldName, DataType, ConstTypeID) VALUES
    (950101, 'MTLocation', 'LocationNo', 2, 0),
    (950102, 'MTLocation', 'LocationNameC', 2, 0),
    (950103, 'MTLocation', 'FatherNo', 2, 0),
    (950201, 'TsUseWorker', 'UseWorkerID', 5, 0),
    (950202, 'TsUseWorker', 'WorkerGroupNo', 2, 0),
    (950203, 'TsUseWorker', 'WorkPersonNo', 2, 0),
    (950204, 'TsUseWorker', 'TsWorkType', 0, 9000516),
    (950205, 'TsUseWorker', 'UnitPrice', 3, 0),
    (950206, 'TsUseWorker', 'TsPrice', 3, 0),
    (950207, 'TsUseWorker', 'BasePrice', 3, 0),
    (950208, 'TsUseWorker', 'TsWorkNote', 2, 0)
ON CONFLICT DO NOTHING;
INSERT INTO SysListDetail (FormListIndex, DBFieldIndex, OrderIndex, Width, SQLOperator, DefaultSet) VALUES
    (9501, 950101, 1, 1500, 0, ''), (9501, 950102, 2, 3000, 0, ''), (9501, 950103, 3, 1500, 0, ''),
    (9502, 950201, 1, 900, 0, ''), (9502, 950202, 2, 1500, 0, ''), (9502, 950203, 3, 1500, 0, ''), (9502, 950204, 4, 1200, 0, ''),
    (9502, 950205, 5, 1200, 0, ''), (9502, 950206, 6, 1200, 0, ''), (9502, 950207, 7, 1200, 0, ''), (9502, 950208, 8, 3000, 0, '')
ON CONFLICT DO NOTHING;
INSERT INTO SysCaption (CaptionIndex, Caption0, Caption1) VALUES
    (950101, '库位编号', 'Location'), (950102, '库位名称', 'Name'), (950103, '仓库', 'Warehouse'),
    (950201, '序号', 'No.'), (950202, '工种分组', 'Worker group'), (950203, '作业人员', 'Worker'), (950204, '作业类型', 'Kind of work'),
    (950205, '单价', 'Unit price'), (950206, '计件单价', 'Piece price'), (950207, '基本工资', 'Base pay'), (950208, '备注', 'Note'),
    (7004018, '保存船期', 'Save the voyage')
ON CONFLICT DO NOTHING;

-- Tabs: the workers of a worker group (SysFormIndexConstants.MT_WORKER_GROUP; {0} = the group),
-- the drivers of a vehicle (8000002, MTVehicle; {0} = its licence plate)
INSERT INTO SysFormPage (FormPageItemID, FormPageIndex, OrderIdx, Caption, TabURL) VALUES
    (95001, 95001, 1, '工种人员', 'TsUseWorkerRec.aspx?WorkerGroupNo={0}'),
    (95002, 8000002, 1, '驾驶员', 'MTEmployeeDriverRec.aspx?LicenseCode={0}')
ON CONFLICT DO NOTHING;

-- Input checks the pages name (m_lInputChkIdx; 253 MTDriveRec's CK_GetFormInputChk; 9510
-- SysChkPointConst.LG_MT_WORKERGROUP_INSERT): the fields that must be filled
INSERT INTO SysInputChk (InputChkIdx, CtlName, ChkType, ChkNote, OrderIdx)
SELECT v.* FROM (VALUES
    (50104, 'txtVehicleNo', 1, '车辆编号不能为空', 1),
    (50104, 'txtLicenseCode', 1, '车牌号不能为空', 2),
    (253, 'txtDriverNameC', 1, '司机姓名不能为空', 1),
    (50610, 'txtAcdNameC', 1, '事故类型名称不能为空', 1),
    (50068, 'txtRepairItemNo', 1, '维修项目编号不能为空', 1),
    (50068, 'txtRepairItemNameC', 1, '维修项目名称不能为空', 2),
    (50018, 'txtPalletNo', 1, '托盘编号不能为空', 1),
    (50103, 'txtWareHouseNameC', 1, '仓库名称不能为空', 1),
    (9510, 'txtWorkerGroupNo', 1, '工种分组编号不能为空', 1),
    (9510, 'txtWorkerGroupNameC', 1, '工种分组名称不能为空', 2)
) AS v(InputChkIdx, CtlName, ChkType, ChkNote, OrderIdx)
WHERE NOT EXISTS (SELECT 1 FROM SysInputChk c WHERE c.InputChkIdx = v.InputChkIdx AND c.CtlName = v.CtlName);
