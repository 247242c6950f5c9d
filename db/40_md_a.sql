-- Master data, part A: business objects and their contacts, departments, sections,
-- profit centres, associated users, DSV employees.

CREATE TABLE IF NOT EXISTS MTObject (ObjectNo varchar(50) PRIMARY KEY);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS FatherNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS RemberCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ObjectNameC varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ObjectNameE varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ObjTypeIdx integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS MTAppType integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ObjInnerType integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ObjAreaNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ProfitCenterNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS DepartmentNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS SectionNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS SalesNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS AgentNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS DistributeNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS AffiliatedNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS DefLocationNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS Address text;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ZipCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS City varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS CoutryNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS WebSite varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS LinkMan1 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS Tel1 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS Fax1 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS EMail1 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS LinkMan2 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS Tel2 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS Fax2 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS EMail2 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS LinkMan3 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS Tel3 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS Fax3 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS EMail3 varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS CustomCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS TaxCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ObjectNote text;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS CompanyNote text;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS USDBankName varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS USDBankCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS RMBBankName varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS RMBBankCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS SubtractName varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS StandarCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS FinCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS FreeStockDays numeric;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS DebitCount numeric;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ClassType integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS FeeSeperate varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS AccPayType integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS AccPayMonType integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS AccCutDay integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS AccPayDay integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS PayObjType integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS OutPutType integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS BLIssueType integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS BLOriCount integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS BLCopyCount integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS GiftType integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS SalesRate numeric;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS Sales1Rate numeric;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS LicenseCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS OrgCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS CheckCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ContractCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ContractDate timestamp;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ContractBeginDate timestamp;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS MTMKPersonNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS MTMKDate timestamp;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS MTLastPersonNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS MTLastDate timestamp;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS MakingPersonNo varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS MakingDate timestamp;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS VATNote integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS WHType integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ObjPort integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS MonitorType integer;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS CustomsTen varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS QuarantineTen varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS TradeNations varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS AEOCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS LSCustomerCode varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS LSCustomerName varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS CustomerToken varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS ReservoirArea varchar(200);
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS MaxStock numeric;
ALTER TABLE MTObject ADD COLUMN IF NOT EXISTS MaxStockStatus integer;

-- Contacts of a business object (MTObjectRec / MTObjectRecWH make the first one from LinkMan1)
CREATE TABLE IF NOT EXISTS MTContact (ContactNo varchar(50) PRIMARY KEY);
ALTER TABLE MTContact ADD COLUMN IF NOT EXISTS ContactNameC varchar(200);
ALTER TABLE MTContact ADD COLUMN IF NOT EXISTS WorkTel1 varchar(200);
ALTER TABLE MTContact ADD COLUMN IF NOT EXISTS FaxCode1 varchar(200);
ALTER TABLE MTContact ADD COLUMN IF NOT EXISTS EMail varchar(200);
ALTER TABLE MTContact ADD COLUMN IF NOT EXISTS ObjectNo varchar(50);
ALTER TABLE MTContact ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTContact ADD COLUMN IF NOT EXISTS DeleteFlag integer;

-- Warehouse temperature and humidity (MTObjectRecWH)
CREATE TABLE IF NOT EXISTS ObjHumidity (ObjHumidityID integer GENERATED BY DEFAULT AS IDENTITY PRIMARY KEY);
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS ObjectNo varchar(50);
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS CollectionDate timestamp;
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS InTemperature numeric;
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS OutTemperature numeric;
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS InHumidity numeric;
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS OutHumidity numeric;
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS TianQi varchar(200);
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS WenduYJ numeric;
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS ShiduYJ numeric;
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS QWenduYJ numeric;
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS QShiduYJ numeric;
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS MeanTemperat numeric;
ALTER TABLE ObjHumidity ADD COLUMN IF NOT EXISTS MeanTemperatYJ numeric;

-- Other parties' codes of a business object (MTObjectMappingRec)
CREATE TABLE IF NOT EXISTS MTObjectMapping (ObjectMappingID integer GENERATED BY DEFAULT AS IDENTITY PRIMARY KEY);
ALTER TABLE MTObjectMapping ADD COLUMN IF NOT EXISTS ObjectNo varchar(50);
ALTER TABLE MTObjectMapping ADD COLUMN IF NOT EXISTS ObjectMappingCode varchar(200);
ALTER TABLE MTObjectMapping ADD COLUMN IF NOT EXISTS ObjectMappingFlag integer;
ALTER TABLE MTObjectMapping ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTObjectMapping ADD COLUMN IF NOT EXISTS MakingPersonNo varchar(50);
ALTER TABLE MTObjectMapping ADD COLUMN IF NOT EXISTS MakingDate timestamp;

-- Departments (MTDepartment)
CREATE TABLE IF NOT EXISTS MTDepartment (DepartmentNo varchar(50) PRIMARY KEY);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS DepartmentNameC varchar(200);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS DepartmentNameE varchar(200);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS RemberCode varchar(100);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS StandarCode varchar(100);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS FatherNo varchar(50);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS SubLevel integer;
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS CompanyNo varchar(50);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS LocatePortNo varchar(50);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS BaseCurrType integer;
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS USDBankName varchar(200);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS USDBankCode varchar(200);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS RMBBankName varchar(200);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS RMBBankCode varchar(200);
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE MTDepartment ADD COLUMN IF NOT EXISTS ValidFlag integer;
-- The administrator's department; pages compare a login's department as a number (FMSFeeRecCopy)
INSERT INTO MTDepartment (DepartmentNo, DepartmentNameC, DepartmentNameE, SubLevel, BaseCurrType, ValidFlag)
VALUES ('101', '总部', 'Head office', 1, 0, 1) ON CONFLICT DO NOTHING;

-- Sections (MTSection)
CREATE TABLE IF NOT EXISTS MTSection (SectionNo varchar(50) PRIMARY KEY);
ALTER TABLE MTSection ADD COLUMN IF NOT EXISTS SectionNameC varchar(200);
ALTER TABLE MTSection ADD COLUMN IF NOT EXISTS SectionNameE varchar(200);
ALTER TABLE MTSection ADD COLUMN IF NOT EXISTS RemberCode varchar(100);
ALTER TABLE MTSection ADD COLUMN IF NOT EXISTS StandarCode varchar(100);
ALTER TABLE MTSection ADD COLUMN IF NOT EXISTS FatherNo varchar(50);
ALTER TABLE MTSection ADD COLUMN IF NOT EXISTS DepartmentNo varchar(50);
ALTER TABLE MTSection ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE MTSection ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTSection ADD COLUMN IF NOT EXISTS DeleteFlag integer;
ALTER TABLE MTSection ADD COLUMN IF NOT EXISTS MakingPersonNo varchar(50);
ALTER TABLE MTSection ADD COLUMN IF NOT EXISTS MakingDate timestamp;

-- Profit centres (MTProfitCenter, page file MTPortRec.aspx.vb)
CREATE TABLE IF NOT EXISTS MTProfitCenter (ProfitCenterNo varchar(50) PRIMARY KEY);
ALTER TABLE MTProfitCenter ADD COLUMN IF NOT EXISTS ProfitCenterNameC varchar(200);
ALTER TABLE MTProfitCenter ADD COLUMN IF NOT EXISTS ProfitCenterNameE varchar(200);
ALTER TABLE MTProfitCenter ADD COLUMN IF NOT EXISTS RemberCode varchar(100);
ALTER TABLE MTProfitCenter ADD COLUMN IF NOT EXISTS StandarCode varchar(100);
ALTER TABLE MTProfitCenter ADD COLUMN IF NOT EXISTS DepartmentNo varchar(50);
ALTER TABLE MTProfitCenter ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE MTProfitCenter ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTProfitCenter ADD COLUMN IF NOT EXISTS MakingPersonNo varchar(50);
ALTER TABLE MTProfitCenter ADD COLUMN IF NOT EXISTS MakingDate timestamp;

-- Employees linked to a business object's WeChat accounts (MTAssociateUserRec)
CREATE TABLE IF NOT EXISTS MTAssociateUser (AssociateUserID integer GENERATED BY DEFAULT AS IDENTITY PRIMARY KEY);
ALTER TABLE MTAssociateUser ADD COLUMN IF NOT EXISTS ObectNo varchar(50);
ALTER TABLE MTAssociateUser ADD COLUMN IF NOT EXISTS EmployeeNo varchar(50);
ALTER TABLE MTAssociateUser ADD COLUMN IF NOT EXISTS WXPublicOpenID varchar(200);
ALTER TABLE MTAssociateUser ADD COLUMN IF NOT EXISTS WXProgramOpenID varchar(200);
ALTER TABLE MTAssociateUser ADD COLUMN IF NOT EXISTS MakingPersonNo varchar(50);
ALTER TABLE MTAssociateUser ADD COLUMN IF NOT EXISTS MakingDate timestamp;
ALTER TABLE MTAssociateUser ADD COLUMN IF NOT EXISTS LastPersonNo varchar(50);
ALTER TABLE MTAssociateUser ADD COLUMN IF NOT EXISTS LastDate timestamp;

-- DSV employees (MTDSVEmployeeRec)
CREATE TABLE IF NOT EXISTS MTDSVEmployee (DSVEmployeeID integer GENERATED BY DEFAULT AS IDENTITY PRIMARY KEY);
ALTER TABLE MTDSVEmployee ADD COLUMN IF NOT EXISTS RemberCode varchar(100);
ALTER TABLE MTDSVEmployee ADD COLUMN IF NOT EXISTS EmployeeNameC varchar(200);
ALTER TABLE MTDSVEmployee ADD COLUMN IF NOT EXISTS EmployeeNameE varchar(200);
ALTER TABLE MTDSVEmployee ADD COLUMN IF NOT EXISTS Team varchar(200);
ALTER TABLE MTDSVEmployee ADD COLUMN IF NOT EXISTS Departmentno varchar(50);
ALTER TABLE MTDSVEmployee ADD COLUMN IF NOT EXISTS SectionNo varchar(50);
ALTER TABLE MTDSVEmployee ADD COLUMN IF NOT EXISTS TEL varchar(100);
ALTER TABLE MTDSVEmployee ADD COLUMN IF NOT EXISTS Email varchar(200);
ALTER TABLE MTDSVEmployee ADD COLUMN IF NOT EXISTS ValidFlag integer;
ALTER TABLE MTDSVEmployee ADD COLUMN IF NOT EXISTS MakingPersonNo varchar(50);
ALTER TABLE MTDSVEmployee ADD COLUMN IF NOT EXISTS MakingDate timestamp;

-- Maintain types of these pages (MaintainTypeConstants.MTSectionNo, .MTProfitCenter; 400 the departments)
INSERT INTO SysMaintainType (MaintainType, MaintainName, TableName, KeyField, NameField, ChildKeyLength) VALUES
    (400, '部门', 'MTDepartment', 'DepartmentNo', 'DepartmentNameC', 3),
    (401, '小组', 'MTSection', 'SectionNo', 'SectionNameC', 3),
    (402, '利润中心', 'MTProfitCenter', 'ProfitCenterNo', 'ProfitCenterNameC', 3)
ON CONFLICT DO NOTHING;

-- Messages the pages name by number
INSERT INTO SysCaption (CaptionIndex, Caption0, Caption1) VALUES
    (51300400, '该中文名称的业务对象已存在！', 'A business object with this Chinese name already exists!'),
    (50261100, '请选择所属部门！', 'Please choose the department!')
ON CONFLICT DO NOTHING;

-- Input checks the pages name (m_lInputChkIdx): the fields that must be filled
INSERT INTO SysInputChk (InputChkIdx, CtlName, ChkType, ChkNote, OrderIdx)
SELECT v.* FROM (VALUES
    (50007, 'txtObjectNameC', 1, '中文名称不能为空', 1),
    (50003, 'txtDepartmentNo', 1, '部门编号不能为空', 1),
    (50003, 'txtDepartmentNameC', 1, '部门名称不能为空', 2),
    (50019, 'txtSectionNo', 1, '编号不能为空', 1),
    (50019, 'txtSectionNameC', 1, '中文名称不能为空', 2),
    (11, 'txtEmployeeNo', 1, '职工编号不能为空', 1),
    (11, 'txtEmployeeNameC', 1, '职工姓名不能为空', 2)
) AS v(InputChkIdx, CtlName, ChkType, ChkNote, OrderIdx)
WHERE NOT EXISTS (SELECT 1 FROM SysInputChk c WHERE c.InputChkIdx = v.InputChkIdx AND c.CtlName = v.CtlName);

-- Account log (MTObjectRecWHMaxStock writes a row when a warehouse's highest stock changes)
CREATE TABLE IF NOT EXISTS SysAccLog (AccLogID integer GENERATED BY DEFAULT AS IDENTITY PRIMARY KEY);
ALTER TABLE SysAccLog ADD COLUMN IF NOT EXISTS AccLogType integer;
ALTER TABLE SysAccLog ADD COLUMN IF NOT EXISTS AccountID integer;
ALTER TABLE SysAccLog ADD COLUMN IF NOT EXISTS OperateDate timestamp;
ALTER TABLE SysAccLog ADD COLUMN IF NOT EXISTS OperatePersonNo varchar(50);
ALTER TABLE SysAccLog ADD COLUMN IF NOT EXISTS OverFeeAmount numeric;
ALTER TABLE SysAccLog ADD COLUMN IF NOT EXISTS OperateNote text;
ALTER TABLE SysAccLog ADD COLUMN IF NOT EXISTS ObjectNo varchar(50);
ALTER TABLE SysAccLog ADD COLUMN IF NOT EXISTS ObjectType integer;
