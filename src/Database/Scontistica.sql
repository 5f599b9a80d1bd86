-- Scontistica database schema (T-SQL). Run it once on a new database; the SQL Server stand-in in
-- stubs/SqlServer runs it by itself on each new catalog.
CREATE TABLE [dbo].[Insieme] (
    [ID] int NOT NULL,
    [DataCreazione] datetime NULL,
    [ChiaveCript] nvarchar(50) NULL,
    [Note] nvarchar(50) NULL,
    [Stato] int NULL,
    [UserIns] nvarchar(50) NOT NULL,
    [DataIns] datetime NOT NULL,
    [UserMod] nvarchar(50) NULL,
    [DataMod] nvarchar(50) NULL,
    CONSTRAINT [PK_Insieme] PRIMARY KEY ([ID])
)
GO
CREATE TABLE [dbo].[Sconto] (
    [ID] int NOT NULL,
    [IdInsieme] int NOT NULL,
    [Valore] decimal(18, 4) NOT NULL,
    [Stato] int NOT NULL,
    [DataScadenza] datetime NOT NULL,
    [DataUtilizzo] datetime NULL,
    [IDNegozioUtilizzo] nvarchar(50) NULL,
    [Barcode] nvarchar(50) NULL,
    [Note] nvarchar(50) NULL,
    [UserIns] nvarchar(50) NOT NULL,
    [DataIns] datetime NOT NULL,
    [UserMod] nvarchar(50) NULL,
    [DataMod] nvarchar(50) NULL,
    CONSTRAINT [PK_Sconto] PRIMARY KEY ([ID]),
    CONSTRAINT [FK_Sconto_Insieme] FOREIGN KEY ([IdInsieme]) REFERENCES [Insieme] ([ID])
)
GO
CREATE TABLE [dbo].[Contatore] (
    [IDContatore] nvarchar(50) NOT NULL,
    [Prefisso] nvarchar(10) NULL,
    [Valore] int NOT NULL,
    [Suffisso] nvarchar(10) NULL,
    [Incremento] int NOT NULL,
    CONSTRAINT [PK_Contatore] PRIMARY KEY ([IDContatore])
)
GO
INSERT INTO [dbo].[Contatore] ([IDContatore], [Prefisso], [Valore], [Suffisso], [Incremento]) VALUES ('Insieme', '', 0, '', 1)
GO
INSERT INTO [dbo].[Contatore] ([IDContatore], [Prefisso], [Valore], [Suffisso], [Incremento]) VALUES ('Sconto', '', 0, '', 1)
GO
CREATE TABLE [dbo].[Negozio] (
    [IDNegozio] nvarchar(10) NOT NULL,
    [IDCliente] int NOT NULL,
    [Descrizione] nvarchar(100) NOT NULL DEFAULT '',
    [Indirizzo] nvarchar(100) NOT NULL DEFAULT '',
    [CAP] nvarchar(10) NOT NULL DEFAULT '',
    [Citta] nvarchar(50) NOT NULL DEFAULT '',
    [Provincia] nvarchar(10) NOT NULL DEFAULT '',
    [Paese] nvarchar(50) NOT NULL DEFAULT '',
    [Selezionato] int NOT NULL DEFAULT 0,
    [UserIns] nvarchar(50) NULL,
    [DataIns] datetime NULL,
    [UserMod] nvarchar(50) NULL,
    [DataMod] datetime NULL,
    CONSTRAINT [PK_Negozio] PRIMARY KEY ([IDNegozio])
)
GO
CREATE TABLE [dbo].[Stagione] (
    [IDStagione] int NOT NULL,
    [IDNegozio] nvarchar(10) NOT NULL,
    [DataInizio] datetime NOT NULL,
    [DataFine] datetime NULL,
    [Anno] nvarchar(4) NOT NULL,
    [Stagione] nvarchar(2) NOT NULL,
    [Nota1] nvarchar(100) NULL,
    [Nota2] nvarchar(100) NULL,
    [Nota3] nvarchar(100) NULL,
    [UserIns] nvarchar(50) NULL,
    [DataIns] datetime NULL,
    [UserMod] nvarchar(50) NULL,
    [DataMod] datetime NULL,
    CONSTRAINT [PK_Stagione] PRIMARY KEY ([IDStagione])
)
GO
CREATE TABLE [dbo].[Desvar] (
    [ID] int NOT NULL,
    [Chiave] nvarchar(20) NOT NULL,
    [Codice] nvarchar(20) NOT NULL,
    [Descrizione] nvarchar(100) NULL,
    [Sequenza] int NULL,
    [Lingue] nvarchar(100) NULL,
    [Note] nvarchar(100) NULL,
    [UserIns] nvarchar(50) NULL,
    [DataIns] datetime NULL,
    [UserMod] nvarchar(50) NULL,
    [DataMod] datetime NULL,
    CONSTRAINT [PK_Desvar] PRIMARY KEY ([ID])
)
GO
