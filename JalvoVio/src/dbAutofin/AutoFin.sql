-- AutoFin database: the tables and the view that the LINQ to SQL entities of JalvoVio map
-- (dbAutofin.Data), with the columns, types, keys and identities their Column attributes state.
-- Plain T-SQL; batches are separated by GO. NOT NULL columns that are no key carry a default.

CREATE TABLE dbo.WerkOrderHeader (
    woh_Filiaalnr int NOT NULL,
    woh_Ordernr int NOT NULL,
    woh_Kenteken varchar(8) NOT NULL DEFAULT (''),
    woh_Automerk varchar(25) NOT NULL DEFAULT (''),
    woh_Autotype varchar(25) NOT NULL DEFAULT (''),
    woh_KMStand int NOT NULL DEFAULT (0),
    woh_Chassisnummer varchar(60) NOT NULL DEFAULT (''),
    woh_Klantnr int NOT NULL DEFAULT (0),
    woh_Klantnaam varchar(50) NOT NULL DEFAULT (''),
    woh_Straat varchar(50) NOT NULL DEFAULT (''),
    woh_PC_Woonpl varchar(50) NOT NULL DEFAULT (''),
    woh_Telnr varchar(32) NOT NULL DEFAULT (''),
    woh_ReferentieKlant varchar(60) NOT NULL DEFAULT (''),
    woh_Krediettermijn int NOT NULL DEFAULT (0),
    woh_Faktuurkorting decimal(18,2) NOT NULL DEFAULT (0),
    woh_Orderdatum datetime NULL,
    woh_LaatsteMutatiedatum datetime NULL,
    woh_TotaalbedragExclBtw decimal(18,2) NOT NULL DEFAULT (0),
    woh_Status int NOT NULL DEFAULT (0),
    woh_Verrichting1 varchar(60) NOT NULL DEFAULT (''),
    woh_Verrichting2 varchar(60) NOT NULL DEFAULT (''),
    woh_Verrichting3 varchar(60) NOT NULL DEFAULT (''),
    woh_Monteurnr int NOT NULL DEFAULT (0),
    woh_BTW_ber bit NOT NULL DEFAULT (0),
    woh_Passant bit NOT NULL DEFAULT (0),
    woh_FaktInSerie bit NOT NULL DEFAULT (0),
    woh_HBaseMerk varchar(10) NOT NULL DEFAULT (''),
    woh_HBaseType int NOT NULL DEFAULT (0),
    woh_PlanDatumTijd datetime NOT NULL DEFAULT ('1900-01-01 00:00:00.000'),
    woh_GarantieIntern bit NOT NULL DEFAULT (0),
    woh_GeplandeTijd smallint NOT NULL DEFAULT (0),
    woh_BestedeTijd smallint NOT NULL DEFAULT (0),
    woh_Soort smallint NOT NULL DEFAULT (0),
    woh_ROBWerkopdrachtnummer int NOT NULL DEFAULT (0),
    TmsUpdate datetime NULL,
    TmsCreate datetime NULL,
    Uid smallint NULL,
    CONSTRAINT PK_WerkOrderHeader PRIMARY KEY (woh_Filiaalnr, woh_Ordernr)
)
GO

CREATE TABLE dbo.Gebruikers (
    gebr_UserId smallint NOT NULL,
    gebr_Naam varchar(25) NOT NULL DEFAULT (''),
    gebr_VolledigeNaam varchar(50) NOT NULL DEFAULT (''),
    gebr_Straat varchar(50) NOT NULL DEFAULT (''),
    gebr_Huisnummer varchar(10) NOT NULL DEFAULT (''),
    gebr_Postcode varchar(10) NOT NULL DEFAULT (''),
    gebr_Plaats varchar(50) NOT NULL DEFAULT (''),
    gebr_TelVast varchar(32) NOT NULL DEFAULT (''),
    gebr_TelMobiel varchar(32) NOT NULL DEFAULT (''),
    gebr_TelIntern varchar(32) NOT NULL DEFAULT (''),
    gebr_EMail varchar(100) NOT NULL DEFAULT (''),
    gebr_SofieNr varchar(32) NOT NULL DEFAULT (''),
    gebr_GeboorteDatum datetime NOT NULL DEFAULT ('1900-01-01 00:00:00.000'),
    gebr_Monteur bit NOT NULL DEFAULT (0),
    gebr_Verkoper bit NOT NULL DEFAULT (0),
    gebr_Administratie bit NOT NULL DEFAULT (0),
    gebr_Keurmeester bit NOT NULL DEFAULT (0),
    gebr_MagInloggen bit NOT NULL DEFAULT (0),
    gebr_TonenInLijst bit NOT NULL DEFAULT (0),
    gebr_Uurtarief decimal(18,2) NOT NULL DEFAULT (0),
    gebr_Kostprijs decimal(18,2) NOT NULL DEFAULT (0),
    gebr_Pasnummer decimal(6,0) NOT NULL DEFAULT (0),
    gebr_Pinkode decimal(6,0) NOT NULL DEFAULT (0),
    gebr_Password varchar(15) NOT NULL DEFAULT (''),
    gebr_Keurmeesternaam varchar(50) NOT NULL DEFAULT (''),
    gebr_Kleur varchar(15) NOT NULL DEFAULT (''),
    gebr_Planbaar bit NOT NULL DEFAULT (0),
    Uid smallint NULL,
    TmsUpdate datetime NULL,
    TmsCreate datetime NULL,
    CONSTRAINT PK_Gebruikers PRIMARY KEY (gebr_UserId)
)
GO

CREATE TABLE dbo.PlanningAfspraak (
    pa_AfspraakID int IDENTITY(1,1) NOT NULL,
    pa_Filiaal int NOT NULL,
    pa_Afgehandeld tinyint NOT NULL DEFAULT (0),
    pa_Werkordernr int NOT NULL DEFAULT (0),
    pa_Activiteitnr int NOT NULL DEFAULT (0),
    pa_StartTijd datetime NOT NULL DEFAULT ('1900-01-01 00:00:00.000'),
    pa_TijdsDuur int NOT NULL DEFAULT (0),
    pa_HerhalingID int NOT NULL DEFAULT (0),
    pa_Opmerking nvarchar(500) NOT NULL DEFAULT (''),
    pa_Lock datetime NULL,
    CONSTRAINT PK_PlanningAfspraak PRIMARY KEY (pa_AfspraakID, pa_Filiaal)
)
GO

CREATE TABLE dbo.PlanningActiviteit (
    pact_ActiviteitID int IDENTITY(1,1) NOT NULL,
    pact_Naam varchar(25) NOT NULL DEFAULT (''),
    pact_Omschrijving varchar(50) NOT NULL DEFAULT (''),
    pact_Absentie bit NOT NULL DEFAULT (0),
    CONSTRAINT PK_PlanningActiviteit PRIMARY KEY (pact_ActiviteitID)
)
GO

CREATE TABLE dbo.PlanningHerhaling (
    her_HerhaalID int IDENTITY(1,1) NOT NULL,
    her_PerPeriode tinyint NOT NULL DEFAULT (0),
    her_Periode smallint NOT NULL DEFAULT (0),
    her_OpMaandag bit NOT NULL DEFAULT (0),
    her_OpDinsdag bit NOT NULL DEFAULT (0),
    her_OpWoensdag bit NOT NULL DEFAULT (0),
    her_OpDonderdag bit NOT NULL DEFAULT (0),
    her_OpVrijdag bit NOT NULL DEFAULT (0),
    her_OpZaterdag bit NOT NULL DEFAULT (0),
    her_OpZondag bit NOT NULL DEFAULT (0),
    her_IedereZoveelste tinyint NOT NULL DEFAULT (0),
    her_EindDatum datetime NOT NULL DEFAULT ('1900-01-01 00:00:00.000'),
    CONSTRAINT PK_PlanningHerhaling PRIMARY KEY (her_HerhaalID)
)
GO

CREATE TABLE dbo.AVastGeg (
    cfg_ID int IDENTITY(1,1) NOT NULL,
    cfg_FaktuurregelsNaarAutohistorie smallint NOT NULL DEFAULT (0),
    cfg_FaktuurAnnulerenToegestaan bit NOT NULL DEFAULT (0),
    cfg_Betaalwijzes bit NOT NULL DEFAULT (0),
    cfg_BetaalwijzeDirectNaFaktuur bit NOT NULL DEFAULT (0),
    cfg_VoorraadHistorieBijhouden bit NOT NULL DEFAULT (0),
    cfg_FaktuurStatistiekBijhouden bit NOT NULL DEFAULT (0),
    cfg_DagstatistiekBijhouden bit NOT NULL DEFAULT (0),
    cfg_ArbeidStatistiekBijhouden bit NOT NULL DEFAULT (0),
    cfg_FinVoorraadadministratie bit NOT NULL DEFAULT (0),
    cfg_ArtGroepArbeid int NOT NULL DEFAULT (0),
    cfg_ArtArbeidGesplitst int NOT NULL DEFAULT (0),
    cfg_KlantKrediettermijn smallint NOT NULL DEFAULT (0),
    cfg_KlantKredietBepPerc decimal(9,2) NOT NULL DEFAULT (0),
    cfg_KlantKredietBepDagen smallint NOT NULL DEFAULT (0),
    cfg_KlantBetalingsKortPerc decimal(9,2) NOT NULL DEFAULT (0),
    cfg_KlantBetalingsKortDagen smallint NOT NULL DEFAULT (0),
    cfg_KlantDefaultFaktuurLayout int NOT NULL DEFAULT (0),
    cfg_DefaultLayoutVerkMarge int NOT NULL DEFAULT (0),
    cfg_DefaultLayoutInkMarge int NOT NULL DEFAULT (0),
    cfg_DefaultLayoutVerkBtw int NOT NULL DEFAULT (0),
    cfg_DefaultLayoutInkBtw int NOT NULL DEFAULT (0),
    cfg_KlantnrEigenVoorraad int NOT NULL DEFAULT (0),
    cfg_HbasePathConfigIni varchar(150) NOT NULL DEFAULT (''),
    cfg_GoeOnt_Dagboek smallint NOT NULL DEFAULT (0),
    cfg_GoeOnt_TeOntvInkoopFakturen int NOT NULL DEFAULT (0),
    cfg_GoeOnt_Herwaardering int NOT NULL DEFAULT (0),
    cfg_VooKor_Dagboek smallint NOT NULL DEFAULT (0),
    cfg_VooKor_Verschillenrekening int NOT NULL DEFAULT (0),
    cfg_DefaultLayoutAutoOrder int NOT NULL DEFAULT (0),
    cfg_DefaultLayoutAutoFaktuur int NOT NULL DEFAULT (0),
    cfg_AfmeldenVia smallint NOT NULL DEFAULT (0),
    cfg_BackupPath varchar(100) NOT NULL DEFAULT (''),
    cfg_BackupTemp varchar(100) NOT NULL DEFAULT (''),
    cfg_BackupComprimeren bit NOT NULL DEFAULT (0),
    cfg_StandaardPathDoc varchar(100) NOT NULL DEFAULT (''),
    cfg_ExactMod bit NOT NULL DEFAULT (0),
    TmsUpdate datetime NULL,
    TmsCreate datetime NULL,
    Uid smallint NULL,
    cfg_BackupMelding bit NOT NULL DEFAULT (0),
    cfg_ExportBest bit NOT NULL DEFAULT (0),
    cfg_ExportPath varchar(100) NOT NULL DEFAULT (''),
    cfg_BTWPeriode smallint NOT NULL DEFAULT (0),
    cfg_KlantnrInterneFakturatie int NOT NULL DEFAULT (0),
    cfg_TijdInWoVerplicht bit NOT NULL DEFAULT (0),
    cfg_SluitbPerMutDatum bit NOT NULL DEFAULT (0),
    cfg_ResumeBoekingsverslag bit NOT NULL DEFAULT (0),
    cfg_ClieopPath varchar(100) NOT NULL DEFAULT (''),
    cfg_ClieopTestmodus bit NOT NULL DEFAULT (0),
    cfg_BetaalBestandSelectieKnopPerLev bit NOT NULL DEFAULT (0),
    cfg_BetaalBestandVervallenSelecteren bit NOT NULL DEFAULT (0),
    cfg_InkoopMargeSysteemVerplicht bit NOT NULL DEFAULT (0),
    cfg_PlanningPeriode int NOT NULL DEFAULT (0),
    cfg_PlanningStartTijd datetime NOT NULL DEFAULT ('1900-01-01 00:00:00.000'),
    cfg_PlanningEindTijd datetime NOT NULL DEFAULT ('1900-01-01 00:00:00.000'),
    cfg_PlanningDuur int NOT NULL DEFAULT (0),
    cfg_PlanningOverboekControle bit NOT NULL DEFAULT (0),
    CONSTRAINT PK_AVastGeg PRIMARY KEY (cfg_ID)
)
GO

-- cs_DatabaseNaam is wider than the entity's VarChar(10): ALDETOR_Constanten.VulTabelConstanten
-- stores "ATLEp_Development" there.
CREATE TABLE dbo.CConstanten (
    cs_DatabaseNaam varchar(20) NOT NULL,
    cs_TabelNaam varchar(40) NOT NULL,
    cs_VeldNaam varchar(40) NOT NULL,
    cs_ConstanteType smallint NOT NULL DEFAULT (0),
    cs_Alignment smallint NOT NULL DEFAULT (0),
    cs_Categorie varchar(25) NOT NULL DEFAULT (''),
    cs_VeldNummer varchar(3) NOT NULL DEFAULT (''),
    cs_VeldSoort varchar(1) NOT NULL DEFAULT (''),
    cs_Omschrijving varchar(50) NOT NULL DEFAULT (''),
    cs_LinkTabel varchar(50) NOT NULL DEFAULT (''),
    cs_LinkKeyField varchar(50) NOT NULL DEFAULT (''),
    cs_LinkField varchar(50) NOT NULL DEFAULT (''),
    cs_FormatString varchar(50) NOT NULL DEFAULT (''),
    cs_CustomFilterString varchar(255) NOT NULL DEFAULT (''),
    cs_DataType int NULL,
    cs_A_TextStyle smallint NOT NULL DEFAULT (0),
    cs_AllowNegative bit NOT NULL DEFAULT (0),
    cs_DefaultValue varchar(60) NULL,
    cs_UseMinMaxValues bit NOT NULL DEFAULT (0),
    cs_MaxValue decimal(15,5) NOT NULL DEFAULT (0),
    cs_MinValue decimal(15,5) NOT NULL DEFAULT (0),
    cs_MaxLength int NOT NULL DEFAULT (0),
    cs_NrOfDecimals int NOT NULL DEFAULT (0),
    cs_NulLatenZien bit NOT NULL DEFAULT (0),
    cs_A_TextPrefixZeroos bit NOT NULL DEFAULT (0),
    cs_AllowSpace bit NOT NULL DEFAULT (0),
    cs_CanBeEmpty bit NOT NULL DEFAULT (0),
    cs_A_TextSelectTextOnFocus bit NOT NULL DEFAULT (0),
    cs_PrioVoorTruncate smallint NOT NULL DEFAULT (0),
    cs_Opmerkingen text NOT NULL DEFAULT (''),
    cs_ToolTip text NOT NULL DEFAULT (''),
    TmsUpdate datetime NULL,
    Uid smallint NULL,
    cs_MagTotaliseren bit NOT NULL DEFAULT (0),
    cs_AlsVeldnaam varchar(40) NOT NULL DEFAULT (''),
    cs_LinkTable varchar(50) NOT NULL DEFAULT (''),
    cs_LinkUseForValidate bit NOT NULL DEFAULT (0),
    cs_LinkNotFoundText varchar(100) NOT NULL DEFAULT (''),
    cs_AtlSearchWindow varchar(50) NOT NULL DEFAULT (''),
    CONSTRAINT PK_CConstanten PRIMARY KEY (cs_DatabaseNaam, cs_TabelNaam, cs_VeldNaam)
)
GO

-- One row per mechanic assigned to an appointment, with the mechanic's own note.
CREATE TABLE dbo.PlanningGebruiker (
    pg_AfspraakID int NOT NULL,
    pg_UserID int NOT NULL,
    pg_Opmerking nvarchar(500) NOT NULL DEFAULT (''),
    CONSTRAINT PK_PlanningGebruiker PRIMARY KEY (pg_AfspraakID, pg_UserID)
)
GO

-- Deleting an activity deletes the appointments planned on it, with their users.
CREATE TRIGGER dbo.trg_PlanningActiviteit_Delete ON dbo.PlanningActiviteit AFTER DELETE AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM dbo.PlanningGebruiker WHERE pg_AfspraakID IN (SELECT pa_AfspraakID FROM dbo.PlanningAfspraak WHERE pa_Activiteitnr IN (SELECT pact_ActiviteitID FROM deleted))
    DELETE FROM dbo.PlanningAfspraak WHERE pa_Activiteitnr IN (SELECT pact_ActiviteitID FROM deleted)
END
GO

-- One row per appointment and assigned user; user 0 ("Algemeen") when nobody is assigned.
CREATE VIEW dbo.View_PlanningAfspraak AS
SELECT pa.pa_AfspraakID AS vpa_AfspraakID,
       pa.pa_Afgehandeld AS vpa_Afgehandeld,
       pa.pa_Werkordernr AS vpa_Werkordernr,
       pa.pa_StartTijd AS vpa_StartTijd,
       pa.pa_TijdsDuur AS vpa_Tijdsduur,
       DATEADD(minute, pa.pa_TijdsDuur, pa.pa_StartTijd) AS vpa_EindTijd,
       pa.pa_Opmerking AS vpa_OpmerkingAlgemeen,
       CAST(ISNULL(pg.pg_Opmerking, '') AS varchar(500)) AS vpa_OpmerkingMonteur,
       pa.pa_Filiaal AS vpa_Filiaalnr,
       CAST(ISNULL(pg.pg_UserID, 0) AS int) AS vpa_MonteurID,
       CAST(ISNULL(g.gebr_Naam, '') AS varchar(25)) AS vpa_MonteurNaam,
       CAST(ISNULL(g.gebr_Kleur, '') AS varchar(15)) AS vpa_MonteurKleurCode,
       CAST(ISNULL(g.gebr_Monteur, 0) AS bit) AS vpa_IsMonteur,
       CAST(ISNULL(w.woh_Kenteken, '') AS varchar(8)) AS vpa_Kenteken,
       CAST(ISNULL(w.woh_Automerk, '') AS varchar(16)) AS vpa_Automerk,
       CAST(ISNULL(w.woh_Autotype, '') AS varchar(50)) AS vpa_Autotype,
       CAST('' AS varchar(16)) AS vpa_AutoKleur,
       CAST(ISNULL(w.woh_Klantnaam, '') AS varchar(50)) AS vpa_Klantnaam,
       pa.pa_Lock AS vpa_Lock,
       pa.pa_HerhalingID AS vpa_HerhalingID,
       act.pact_ActiviteitID AS vpa_ActiviteitID,
       CAST(ISNULL(act.pact_Naam, '') AS varchar(25)) AS vpa_ActiviteitNaam,
       CAST(ISNULL(act.pact_Omschrijving, '') AS varchar(50)) AS vpa_ActiviteitOmschrijving,
       act.pact_Absentie AS vpa_ActiviteitAbsentie
FROM dbo.PlanningAfspraak AS pa
LEFT JOIN dbo.PlanningGebruiker AS pg ON pg.pg_AfspraakID = pa.pa_AfspraakID
LEFT JOIN dbo.Gebruikers AS g ON g.gebr_UserId = pg.pg_UserID
LEFT JOIN dbo.WerkOrderHeader AS w ON w.woh_Filiaalnr = pa.pa_Filiaal AND w.woh_Ordernr = pa.pa_Werkordernr
LEFT JOIN dbo.PlanningActiviteit AS act ON act.pact_ActiviteitID = pa.pa_Activiteitnr
GO

-- The planning settings the program reads at start: 08:00 to 17:00, 60 minutes, period 10,
-- overbooking check on; everything else empty or zero.
INSERT INTO dbo.AVastGeg (cfg_PlanningStartTijd, cfg_PlanningEindTijd, cfg_PlanningDuur, cfg_PlanningPeriode, cfg_PlanningOverboekControle)
VALUES ('1900-01-01 08:00:00.000', '1900-01-01 17:00:00.000', 60, 10, 1)
GO
