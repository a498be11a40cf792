-- Tables of the DocEasy state alignment read and written by ClsFE_Doceasy (050), beside
-- FE_Allineamento_Documenti of the main schema.
CREATE TABLE [dbo].[FE_Allineamento_Elab_Log] (
  [IdElaborazione] INT NOT NULL,
  [DataLog] DATETIME NULL,
  [Messaggio] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [dbo].[FE_Allineamento_Log] (
  [IdBusinessFile] INT NULL,
  [IdDocEasy] INT NULL,
  [NumeroDocumento] NVARCHAR(50) NULL,
  [DataDocumento] DATETIME NULL,
  [CodiceCategoria] INT NULL,
  [ChiaveRecordCategoria] INT NULL,
  [Piattaforma] NVARCHAR(2) NULL,
  [Log] NVARCHAR(MAX) NULL
)
GO
