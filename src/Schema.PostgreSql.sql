-- The configuration database on PostgreSQL: one table a persistent class of ContextManagerModel.rlinq.

CREATE TABLE "Application" (
  "PK_Application" BIGSERIAL PRIMARY KEY,
  "Name" TEXT,
  "Description" TEXT,
  "Active" BOOLEAN
);

CREATE TABLE "ApplicationVersion" (
  "PK_ApplicationVersion" BIGSERIAL PRIMARY KEY,
  "FK_Application" BIGINT,
  "Version" TEXT,
  "IsCurrent" BOOLEAN,
  "PublishDate" TIMESTAMP,
  "Active" BOOLEAN
);

CREATE TABLE "ApplicationVersionFile" (
  "PK_ApplicationVersionFile" BIGSERIAL PRIMARY KEY,
  "FK_ApplicationVersion" BIGINT,
  "FileName" TEXT,
  "FileContent" BYTEA,
  "IsZipped" BOOLEAN,
  "Active" BOOLEAN
);

CREATE TABLE "ApplicationVersionReleaseNote" (
  "PK_ApplicationVersionReleaseNote" BIGSERIAL PRIMARY KEY,
  "WorkItemID" BIGINT,
  "URL" TEXT,
  "Name" TEXT,
  "Description" TEXT,
  "Type" TEXT,
  "CreatedDate" TIMESTAMP,
  "LastModifiedDate" TIMESTAMP,
  "CompletedDate" TIMESTAMP,
  "ReleaseNote" TEXT,
  "AssignedTo" TEXT,
  "Severity" TEXT,
  "ReportedBy" TEXT,
  "QAAssigned" TEXT,
  "Version" TEXT
);

CREATE TABLE "AutomatedTaskCatalog" (
  "PK_AutomatedTaskCatalog" BIGSERIAL PRIMARY KEY,
  "TaskName" TEXT,
  "ClassName" TEXT,
  "AssemblyName" TEXT,
  "SettingClassName" TEXT,
  "SettingAssemblyName" TEXT,
  "CreatedDate" TIMESTAMP,
  "Active" BOOLEAN
);

CREATE TABLE "AutomatedTaskExecutionLog" (
  "PK_AutomatedTaskExecutionLog" BIGSERIAL PRIMARY KEY,
  "FK_AutomatedTaskPerCompany" BIGINT,
  "EntryDate" TIMESTAMP,
  "TaskName" TEXT,
  "CompanyName" TEXT,
  "EntryType" TEXT,
  "Title" TEXT,
  "Message" TEXT,
  "WinServiceName" TEXT,
  "ComputerName" TEXT
);

CREATE TABLE "AutomatedTaskMaintenanceWindow" (
  "PK_AutomatedTaskMaintenanceWindow" BIGSERIAL PRIMARY KEY,
  "CreatedDate" TIMESTAMP,
  "Reason" TEXT,
  "CreatedBy" TEXT,
  "StartingDateTime" TIMESTAMP,
  "EndingDateTime" TIMESTAMP
);

CREATE TABLE "AutomatedTaskPerCompany" (
  "PK_AutomatedTaskPerCompany" BIGSERIAL PRIMARY KEY,
  "FK_AutomatedTaskCatalog" BIGINT,
  "FK_Company" BIGINT,
  "FK_AutomatedTaskScheduleType" BIGINT,
  "CreatedDate" TIMESTAMP,
  "LastRunDate" TIMESTAMP,
  "IsRunning" BOOLEAN,
  "NextRunDate" TIMESTAMP,
  "StartInmediately" BOOLEAN,
  "SettingsXml" TEXT,
  "ScheduleDefinitionXml" TEXT,
  "ScheduleDescription" TEXT,
  "LastExecutionResult" TEXT,
  "LastExecutionMessage" TEXT,
  "NotificationSettingsXml" TEXT,
  "Active" BOOLEAN,
  "LastExecutionWinServiceName" TEXT,
  "LastExecutionComputerName" TEXT,
  "TimeZoneDefinitionXml" TEXT,
  "NextRunTimeZoneOffsets" TEXT,
  "LastExecutionTimeZoneOffsets" TEXT
);

CREATE TABLE "AutomatedTaskScheduleType" (
  "PK_AutomatedTaskScheduleType" BIGSERIAL PRIMARY KEY,
  "ScheduleTypeName" TEXT,
  "ClassName" TEXT,
  "AssemblyName" TEXT
);

CREATE TABLE "BackDoor" (
  "PK_BackDoor" BIGSERIAL PRIMARY KEY
);

CREATE TABLE "Company" (
  "PK_Company" BIGSERIAL PRIMARY KEY,
  "FK_ApplicationVersion" BIGINT,
  "Name" TEXT,
  "BillingIdentifier" TEXT,
  "Active" BOOLEAN,
  "AesHash" TEXT,
  "MasterKey" TEXT
);

CREATE TABLE "CompanyPIIData" (
  "PK_CompanyPIIData" BIGSERIAL PRIMARY KEY,
  "FK_Company" BIGINT,
  "PIITable" TEXT,
  "PIIColumn" TEXT
);

CREATE TABLE "CompanySetting" (
  "PK_CompanySetting" BIGSERIAL PRIMARY KEY,
  "FK_Company" BIGINT,
  "EnforceVersion" BOOLEAN
);

CREATE TABLE "ConfigurationService" (
  "PK_ConfigurationService" BIGSERIAL PRIMARY KEY
);

CREATE TABLE "DataBaseProvider" (
  "PK_DataBaseProvider" BIGSERIAL PRIMARY KEY,
  "Name" TEXT,
  "Description" TEXT
);

CREATE TABLE "DataServer" (
  "PK_DataServer" BIGSERIAL PRIMARY KEY,
  "FK_Company" BIGINT,
  "ConnectionInfo" TEXT,
  "Active" BOOLEAN,
  "FK_DataBaseProvider" BIGINT,
  "ReportingConnectionInfo" TEXT,
  "ConnectionPoolReserved" INTEGER,
  "ConnectionPoolMinIdle" INTEGER,
  "ConnectionPoolMaxIdle" INTEGER,
  "ConnectionPoolMaxConnectionAge" INTEGER,
  "ConnectionPoolActiveConnectionTimeout" INTEGER
);

CREATE TABLE "FrameworkSystem" (
  "PK_FrameworkSystem" BIGSERIAL PRIMARY KEY,
  "DBVersion" TEXT
);

CREATE TABLE "ImageServer" (
  "PK_ImageServer" BIGSERIAL PRIMARY KEY,
  "FK_Company" BIGINT,
  "ConnectionInfo" TEXT,
  "Active" BOOLEAN,
  "_Default" BOOLEAN,
  "FK_DataBaseProvider" BIGINT,
  "ReportingConnectionInfo" TEXT,
  "ConnectionPoolReserved" INTEGER,
  "ConnectionPoolMinIdle" INTEGER,
  "ConnectionPoolMaxIdle" INTEGER,
  "ConnectionPoolMaxConnectionAge" INTEGER,
  "ConnectionPoolActiveConnectionTimeout" INTEGER
);

CREATE TABLE "InternetServer" (
  "PK_InternetServer" BIGSERIAL PRIMARY KEY,
  "FK_Company" BIGINT,
  "ConnectionInfo" TEXT,
  "Active" BOOLEAN,
  "FK_DataBaseProvider" BIGINT,
  "ConnectionPoolReserved" INTEGER,
  "ConnectionPoolMinIdle" INTEGER,
  "ConnectionPoolMaxIdle" INTEGER,
  "ConnectionPoolMaxConnectionAge" INTEGER,
  "ConnectionPoolActiveConnectionTimeout" INTEGER
);
