-- The configuration database on MySQL and MariaDB: one table a persistent class of ContextManagerModel.rlinq.

CREATE TABLE `Application` (
  `PK_Application` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `Name` TEXT,
  `Description` TEXT,
  `Active` BOOLEAN
);

CREATE TABLE `ApplicationVersion` (
  `PK_ApplicationVersion` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `FK_Application` BIGINT,
  `Version` TEXT,
  `IsCurrent` BOOLEAN,
  `PublishDate` DATETIME,
  `Active` BOOLEAN
);

CREATE TABLE `ApplicationVersionFile` (
  `PK_ApplicationVersionFile` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `FK_ApplicationVersion` BIGINT,
  `FileName` TEXT,
  `FileContent` LONGBLOB,
  `IsZipped` BOOLEAN,
  `Active` BOOLEAN
);

CREATE TABLE `ApplicationVersionReleaseNote` (
  `PK_ApplicationVersionReleaseNote` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `WorkItemID` BIGINT,
  `URL` TEXT,
  `Name` TEXT,
  `Description` TEXT,
  `Type` TEXT,
  `CreatedDate` DATETIME,
  `LastModifiedDate` DATETIME,
  `CompletedDate` DATETIME,
  `ReleaseNote` TEXT,
  `AssignedTo` TEXT,
  `Severity` TEXT,
  `ReportedBy` TEXT,
  `QAAssigned` TEXT,
  `Version` TEXT
);

CREATE TABLE `AutomatedTaskCatalog` (
  `PK_AutomatedTaskCatalog` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `TaskName` TEXT,
  `ClassName` TEXT,
  `AssemblyName` TEXT,
  `SettingClassName` TEXT,
  `SettingAssemblyName` TEXT,
  `CreatedDate` DATETIME,
  `Active` BOOLEAN
);

CREATE TABLE `AutomatedTaskExecutionLog` (
  `PK_AutomatedTaskExecutionLog` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `FK_AutomatedTaskPerCompany` BIGINT,
  `EntryDate` DATETIME,
  `TaskName` TEXT,
  `CompanyName` TEXT,
  `EntryType` TEXT,
  `Title` TEXT,
  `Message` TEXT,
  `WinServiceName` TEXT,
  `ComputerName` TEXT
);

CREATE TABLE `AutomatedTaskMaintenanceWindow` (
  `PK_AutomatedTaskMaintenanceWindow` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `CreatedDate` DATETIME,
  `Reason` TEXT,
  `CreatedBy` TEXT,
  `StartingDateTime` DATETIME,
  `EndingDateTime` DATETIME
);

CREATE TABLE `AutomatedTaskPerCompany` (
  `PK_AutomatedTaskPerCompany` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `FK_AutomatedTaskCatalog` BIGINT,
  `FK_Company` BIGINT,
  `FK_AutomatedTaskScheduleType` BIGINT,
  `CreatedDate` DATETIME,
  `LastRunDate` DATETIME,
  `IsRunning` BOOLEAN,
  `NextRunDate` DATETIME,
  `StartInmediately` BOOLEAN,
  `SettingsXml` TEXT,
  `ScheduleDefinitionXml` TEXT,
  `ScheduleDescription` TEXT,
  `LastExecutionResult` TEXT,
  `LastExecutionMessage` TEXT,
  `NotificationSettingsXml` TEXT,
  `Active` BOOLEAN,
  `LastExecutionWinServiceName` TEXT,
  `LastExecutionComputerName` TEXT,
  `TimeZoneDefinitionXml` TEXT,
  `NextRunTimeZoneOffsets` TEXT,
  `LastExecutionTimeZoneOffsets` TEXT
);

CREATE TABLE `AutomatedTaskScheduleType` (
  `PK_AutomatedTaskScheduleType` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `ScheduleTypeName` TEXT,
  `ClassName` TEXT,
  `AssemblyName` TEXT
);

CREATE TABLE `BackDoor` (
  `PK_BackDoor` BIGINT AUTO_INCREMENT PRIMARY KEY
);

CREATE TABLE `Company` (
  `PK_Company` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `FK_ApplicationVersion` BIGINT,
  `Name` TEXT,
  `BillingIdentifier` TEXT,
  `Active` BOOLEAN,
  `AesHash` TEXT,
  `MasterKey` TEXT
);

CREATE TABLE `CompanyPIIData` (
  `PK_CompanyPIIData` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `FK_Company` BIGINT,
  `PIITable` TEXT,
  `PIIColumn` TEXT
);

CREATE TABLE `CompanySetting` (
  `PK_CompanySetting` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `FK_Company` BIGINT,
  `EnforceVersion` BOOLEAN
);

CREATE TABLE `ConfigurationService` (
  `PK_ConfigurationService` BIGINT AUTO_INCREMENT PRIMARY KEY
);

CREATE TABLE `DataBaseProvider` (
  `PK_DataBaseProvider` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `Name` TEXT,
  `Description` TEXT
);

CREATE TABLE `DataServer` (
  `PK_DataServer` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `FK_Company` BIGINT,
  `ConnectionInfo` TEXT,
  `Active` BOOLEAN,
  `FK_DataBaseProvider` BIGINT,
  `ReportingConnectionInfo` TEXT,
  `ConnectionPoolReserved` INT,
  `ConnectionPoolMinIdle` INT,
  `ConnectionPoolMaxIdle` INT,
  `ConnectionPoolMaxConnectionAge` INT,
  `ConnectionPoolActiveConnectionTimeout` INT
);

CREATE TABLE `FrameworkSystem` (
  `PK_FrameworkSystem` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `DBVersion` TEXT
);

CREATE TABLE `ImageServer` (
  `PK_ImageServer` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `FK_Company` BIGINT,
  `ConnectionInfo` TEXT,
  `Active` BOOLEAN,
  `_Default` BOOLEAN,
  `FK_DataBaseProvider` BIGINT,
  `ReportingConnectionInfo` TEXT,
  `ConnectionPoolReserved` INT,
  `ConnectionPoolMinIdle` INT,
  `ConnectionPoolMaxIdle` INT,
  `ConnectionPoolMaxConnectionAge` INT,
  `ConnectionPoolActiveConnectionTimeout` INT
);

CREATE TABLE `InternetServer` (
  `PK_InternetServer` BIGINT AUTO_INCREMENT PRIMARY KEY,
  `FK_Company` BIGINT,
  `ConnectionInfo` TEXT,
  `Active` BOOLEAN,
  `FK_DataBaseProvider` BIGINT,
  `ConnectionPoolReserved` INT,
  `ConnectionPoolMinIdle` INT,
  `ConnectionPoolMaxIdle` INT,
  `ConnectionPoolMaxConnectionAge` INT,
  `ConnectionPoolActiveConnectionTimeout` INT
);
