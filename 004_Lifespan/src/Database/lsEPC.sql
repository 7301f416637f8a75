-- lsEPC catalog ([ixbevex.com_lsEPC_9_82]): assessor accounts read by the RdSAP 2009 certificate
CREATE TABLE [dbo].[SAP User accounts] (
  [UserId] int NOT NULL IDENTITY(1,1) PRIMARY KEY,
  [CertificateNumber] nvarchar(50) NULL,
  [CertificateNumberScotland] nvarchar(50) NULL,
  [FirstName] nvarchar(100) NULL,
  [LastName] nvarchar(100) NULL,
  [Address_1] nvarchar(100) NULL,
  [Address_2] nvarchar(100) NULL,
  [Address_3] nvarchar(100) NULL,
  [Town/City] nvarchar(100) NULL,
  [PostalCode] nvarchar(20) NULL,
  [Website] nvarchar(255) NULL,
  [EmailAddress] nvarchar(255) NULL,
  [Fax] nvarchar(50) NULL,
  [Telephone] nvarchar(50) NULL,
  [Qualifications] nvarchar(255) NULL,
  [Specialisms] nvarchar(255) NULL,
  [CompanyName] nvarchar(255) NULL,
  [InspectorType] int NULL
)
GO

CREATE TABLE [dbo].[User Accounts PI Insurance] (
  [ID] int NOT NULL IDENTITY(1,1) PRIMARY KEY,
  [UserID_FK] int NOT NULL,
  [Insurer] nvarchar(255) NULL,
  [PolicyNumber] nvarchar(100) NULL,
  [EffectiveDate] datetime NULL,
  [ExpiryDate] datetime NULL,
  [Limit] nvarchar(100) NULL
)
GO
