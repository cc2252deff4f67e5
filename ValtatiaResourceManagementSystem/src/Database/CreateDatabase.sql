-- The program's database: every table the program's code reads and writes.
-- tbDBVersion is created by the upgrade module (mdlUpgrade / modDbUpgrade) at start.
-- The stand-in SQL Server (stubs/SqlServer) runs this file when it creates a new database: T-SQL
-- CREATE TABLE with SQL Server types and column constraints; each statement ends with ; or a GO line.

-- Users and roles
CREATE TABLE [tbUsers] (
    [UserID] uniqueidentifier NOT NULL PRIMARY KEY,
    [RoleID] int NULL,
    [Username] nvarchar(50) NULL,
    [Password] nvarchar(100) NULL,
    [FirstName] nvarchar(50) NULL,
    [LastName] nvarchar(50) NULL,
    [PositionDescription] nvarchar(100) NULL,
    [IsActive] bit NULL,
    [CreatedDate] datetime NULL,
    [ModifiedDate] datetime NULL
);

CREATE TABLE [tbRoles] (
    [RoleID] int NOT NULL PRIMARY KEY,
    [RoleName] nvarchar(50) NULL,
    [RoleDescription] nvarchar(200) NULL
);

-- The start finds the user's role by its name.
INSERT INTO [tbRoles] ([RoleID], [RoleName], [RoleDescription]) VALUES (1, 'Admin', 'Reads and changes everything');
INSERT INTO [tbRoles] ([RoleID], [RoleName], [RoleDescription]) VALUES (2, 'User', 'Reads and changes jobs');
INSERT INTO [tbRoles] ([RoleID], [RoleName], [RoleDescription]) VALUES (3, 'View Only', 'Reads only');

-- Jobs, job stages, job statuses, product types
-- tbJobs as it stood before upgrade 1.0.0.1: modDbUpgrade adds Northing and Easting.
CREATE TABLE [tbJobs] (
    [JobID] uniqueidentifier NOT NULL PRIMARY KEY,
    [JobCode] nvarchar(50) NULL,
    [JobName] nvarchar(200) NULL,
    [TenderNumber] nvarchar(50) NULL,
    [RegionName] nvarchar(50) NULL,
    [StateName] nvarchar(50) NULL,
    [Address1] nvarchar(200) NULL,
    [Address2] nvarchar(200) NULL,
    [SalesManager] nvarchar(100) NULL,
    [ProjectManager] nvarchar(100) NULL,
    [ClientName] nvarchar(200) NULL,
    [ProductType] nvarchar(500) NULL,
    [JobStatus] nvarchar(50) NULL,
    [IsLock] bit NOT NULL DEFAULT 0,
    [IsActive] bit NULL,
    [CreatedBy] uniqueidentifier NULL,
    [CreatedDate] datetime NULL,
    [ModifiedBy] uniqueidentifier NULL,
    [ModifiedDate] datetime NULL
);

CREATE TABLE [tbJobStages] (
    [JobStageID] uniqueidentifier NOT NULL PRIMARY KEY,
    [JobID] uniqueidentifier NULL,
    [StageNo] int NULL,
    [RigID] uniqueidentifier NULL,
    [RigName] nvarchar(50) NULL,
    [Manpower] int NULL,
    [Probability] int NULL,
    [StartDate] datetime NULL,
    [FinishDate] datetime NULL,
    [JobStatus] nvarchar(50) NULL,
    [BudgetSale] decimal(18, 2) NULL,
    [BudgetMargin] decimal(18, 2) NULL,
    [BudgetPercent] decimal(18, 2) NULL,
    [FCSale] decimal(18, 2) NULL,
    [FCMargin] decimal(18, 2) NULL,
    [FCPercent] decimal(18, 2) NULL,
    [IsActive] bit NULL,
    [CreatedBy] uniqueidentifier NULL,
    [ModifiedBy] uniqueidentifier NULL,
    [CreatedDate] datetime NULL,
    [ModifiedDate] datetime NULL
);

CREATE TABLE [tbJobStatus] (
    [JobStatusID] uniqueidentifier NOT NULL PRIMARY KEY,
    [JobStatusName] nvarchar(50) NULL,
    [IsActive] bit NULL
);

CREATE TABLE [tbProductTypes] (
    [ProductTypeID] uniqueidentifier NOT NULL PRIMARY KEY,
    [ProductTypeName] nvarchar(100) NULL,
    [IsActive] bit NULL
);

-- Rigs, yards, locations, states, regions
CREATE TABLE [tbRigs] (
    [RigID] uniqueidentifier NOT NULL PRIMARY KEY,
    [RigName] nvarchar(50) NULL,
    [ResourceID] nvarchar(50) NULL,
    [ResourceType] nvarchar(50) NULL,
    [ResourceSubType] nvarchar(50) NULL,
    [Manufacturer] nvarchar(100) NULL,
    [RigModel] nvarchar(100) NULL,
    [Torque] decimal(18, 1) NULL,
    [Yard] bit NULL,
    [LocationID] uniqueidentifier NULL,
    [OperatingWeight] smallint NULL,
    [YearManufacture] smallint NULL,
    [DateInService] datetime NULL,
    [DateOutService] datetime NULL,
    [ResourceRate] money NULL,
    [FuelRate] money NULL,
    [RigIndex] nvarchar(50) NULL,
    [StandardDepth] decimal(18, 1) NULL,
    [MaxDepth] decimal(18, 1) NULL,
    [IsActive] bit NOT NULL,
    [CreatedDate] datetime NULL,
    [ModifiedDate] datetime NULL
);

-- The first four columns are in the order modDbUpgrade's INSERT without a column list names them.
CREATE TABLE [tbYards] (
    [YardID] uniqueidentifier NOT NULL PRIMARY KEY,
    [BranchName] nvarchar(100) NULL,
    [BranchNo] smallint NULL,
    [IsActive] bit NOT NULL,
    [CompanyName] nvarchar(100) NULL,
    [BranchType] nvarchar(50) NULL,
    [RegionName] nvarchar(50) NULL,
    [StateName] nvarchar(50) NULL,
    [PhoneNo] nvarchar(50) NULL,
    [FaxNo] nvarchar(50) NULL,
    [LotUnitNo] nvarchar(50) NULL,
    [Address1] nvarchar(200) NULL,
    [Address2] nvarchar(200) NULL,
    [LockedBag] nvarchar(50) NULL,
    [PostalAddress1] nvarchar(200) NULL,
    [PostalAddress2] nvarchar(200) NULL,
    [EmailAddress] nvarchar(100) NULL
);

CREATE TABLE [tbLocations] (
    [LocationID] uniqueidentifier NOT NULL PRIMARY KEY,
    [LocationName] nvarchar(100) NULL,
    [StreetAddress2] nvarchar(200) NULL,
    [Suburb] nvarchar(100) NULL,
    [State] nvarchar(50) NULL,
    [PostCode] int NULL,
    [Latitude] decimal(9, 6) NULL,
    [Longitude] decimal(9, 6) NULL,
    [IsActive] bit NOT NULL
);

CREATE TABLE [tbStates] (
    [StateID] uniqueidentifier NOT NULL PRIMARY KEY,
    [StateName] nvarchar(50) NULL,
    [IsActive] bit NULL
);

CREATE TABLE [tbRegions] (
    [RegionID] uniqueidentifier NOT NULL PRIMARY KEY,
    [RegionName] nvarchar(50) NULL,
    [IsActive] bit NULL
);

-- Documents, projects, tasks, schedules
CREATE TABLE [tbDocs] (
    [DocID] uniqueidentifier NOT NULL PRIMARY KEY,
    [DocName] nvarchar(255) NOT NULL,
    [DocData] varbinary(max) NOT NULL,
    [IsActive] bit NOT NULL
);

CREATE TABLE [tbProjects] (
    [ProjectID] uniqueidentifier NOT NULL PRIMARY KEY,
    [ProjectKey] nvarchar(100) NOT NULL,
    [ProjectName] nvarchar(100) NULL,
    [ProjectStartTime] datetime NULL
);

-- TaskPercentComplele is the column's name as the code spells it.
CREATE TABLE [tbTasks] (
    [TaskID] uniqueidentifier NOT NULL PRIMARY KEY,
    [ProjectKey] nvarchar(100) NULL,
    [TaskName] nvarchar(100) NULL,
    [TaskStartTime] datetime NULL,
    [TaskDuration] nvarchar(50) NULL,
    [ParentTaskID] uniqueidentifier NULL,
    [TaskPercentComplele] int NULL,
    [AllProperties] varbinary(max) NULL,
    [RigName] nvarchar(100) NULL
);

CREATE TABLE [tbSchedules] (
    [ScheduleID] uniqueidentifier NOT NULL PRIMARY KEY,
    [JobStageID] uniqueidentifier NULL,
    [RigID] uniqueidentifier NOT NULL,
    [RigName] nvarchar(50) NULL,
    [IsActive] bit NULL,
    [CreatedBy] uniqueidentifier NULL,
    [ModifiedBy] uniqueidentifier NULL,
    [CreatedDate] datetime NULL,
    [ModifiedDate] datetime NULL
);
