-- Demo data for the host example (branch 1): four users (three plannable), five work orders, four
-- activities and a week of appointments around today, one of them recurring on weekdays.
-- Load it after AutoFin.sql into a fresh database (the appointment IDs below are 1 to 8).

INSERT INTO dbo.Gebruikers (gebr_UserId, gebr_Naam, gebr_VolledigeNaam, gebr_Kleur, gebr_Monteur, gebr_Planbaar) VALUES (1, 'Jan', 'Jan de Vries', '255,255,200,120', 1, 1)
INSERT INTO dbo.Gebruikers (gebr_UserId, gebr_Naam, gebr_VolledigeNaam, gebr_Kleur, gebr_Monteur, gebr_Planbaar) VALUES (2, 'Piet', 'Piet Jansen', '255,150,220,150', 1, 1)
INSERT INTO dbo.Gebruikers (gebr_UserId, gebr_Naam, gebr_VolledigeNaam, gebr_Kleur, gebr_Monteur, gebr_Planbaar) VALUES (3, 'Klaas', 'Klaas Bakker', '255,150,190,240', 1, 1)
INSERT INTO dbo.Gebruikers (gebr_UserId, gebr_Naam, gebr_VolledigeNaam, gebr_Kleur, gebr_Monteur, gebr_Planbaar) VALUES (4, 'Anna', 'Anna Smit (balie)', '255,230,160,220', 0, 0)
GO

INSERT INTO dbo.WerkOrderHeader (woh_Filiaalnr, woh_Ordernr, woh_Kenteken, woh_Automerk, woh_Autotype, woh_Klantnr, woh_Klantnaam) VALUES (1, 1001, '87GZNP', 'Volkswagen', 'Golf', 501, 'Bakkerij de Korenschoof')
INSERT INTO dbo.WerkOrderHeader (woh_Filiaalnr, woh_Ordernr, woh_Kenteken, woh_Automerk, woh_Autotype, woh_Klantnr, woh_Klantnaam) VALUES (1, 1002, 'JX412K', 'Opel', 'Astra', 502, 'M. Visser')
INSERT INTO dbo.WerkOrderHeader (woh_Filiaalnr, woh_Ordernr, woh_Kenteken, woh_Automerk, woh_Autotype, woh_Klantnr, woh_Klantnaam) VALUES (1, 1003, '52RTLB', 'Toyota', 'Yaris', 503, 'Taxi Centrale Noord')
INSERT INTO dbo.WerkOrderHeader (woh_Filiaalnr, woh_Ordernr, woh_Kenteken, woh_Automerk, woh_Autotype, woh_Klantnr, woh_Klantnaam) VALUES (1, 1004, 'VD773S', 'Peugeot', '208', 504, 'S. de Boer')
INSERT INTO dbo.WerkOrderHeader (woh_Filiaalnr, woh_Ordernr, woh_Kenteken, woh_Automerk, woh_Autotype, woh_Klantnr, woh_Klantnaam) VALUES (1, 1005, 'GH108N', 'Ford', 'Focus', 505, 'Hoveniersbedrijf Groen')
GO

INSERT INTO dbo.PlanningActiviteit (pact_Naam, pact_Omschrijving, pact_Absentie) VALUES ('APK keuring', 'Periodieke keuring', 0)
INSERT INTO dbo.PlanningActiviteit (pact_Naam, pact_Omschrijving, pact_Absentie) VALUES ('Bandenwissel', 'Zomer-/winterbanden', 0)
INSERT INTO dbo.PlanningActiviteit (pact_Naam, pact_Omschrijving, pact_Absentie) VALUES ('Vakantie', 'Vrije dag', 1)
INSERT INTO dbo.PlanningActiviteit (pact_Naam, pact_Omschrijving, pact_Absentie) VALUES ('Overleg', 'Werkplaatsoverleg', 0)
GO

-- Weekly on Monday to Friday, from two weeks ago until two months ahead.
INSERT INTO dbo.PlanningHerhaling (her_PerPeriode, her_Periode, her_OpMaandag, her_OpDinsdag, her_OpWoensdag, her_OpDonderdag, her_OpVrijdag, her_OpZaterdag, her_OpZondag, her_IedereZoveelste, her_EindDatum)
VALUES (2, 1, 1, 1, 1, 1, 1, 0, 0, 0, DATEADD(day, 60, CONVERT(datetime, CONVERT(date, GETDATE()))))
GO

INSERT INTO dbo.PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_Activiteitnr, pa_StartTijd, pa_TijdsDuur, pa_HerhalingID, pa_Opmerking) VALUES (1, 1001, -1, DATEADD(minute, 540, CONVERT(datetime, CONVERT(date, GETDATE()))), 60, 0, 'Grote beurt')
INSERT INTO dbo.PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_Activiteitnr, pa_StartTijd, pa_TijdsDuur, pa_HerhalingID, pa_Opmerking) VALUES (1, 1002, -1, DATEADD(minute, 630, CONVERT(datetime, CONVERT(date, GETDATE()))), 90, 0, 'Remmen voor vervangen')
INSERT INTO dbo.PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_Activiteitnr, pa_StartTijd, pa_TijdsDuur, pa_HerhalingID, pa_Opmerking) VALUES (1, 0, 1, DATEADD(minute, 780, CONVERT(datetime, CONVERT(date, GETDATE()))), 120, 0, 'Drie APK''s')
INSERT INTO dbo.PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_Activiteitnr, pa_StartTijd, pa_TijdsDuur, pa_HerhalingID, pa_Opmerking) VALUES (1, 0, 3, DATEADD(minute, 1920, CONVERT(datetime, CONVERT(date, GETDATE()))), 480, 0, '')
INSERT INTO dbo.PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_Activiteitnr, pa_StartTijd, pa_TijdsDuur, pa_HerhalingID, pa_Opmerking) VALUES (1, 1003, -1, DATEADD(minute, 2100, CONVERT(datetime, CONVERT(date, GETDATE()))), 60, 0, 'Airco controleren')
INSERT INTO dbo.PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_Activiteitnr, pa_StartTijd, pa_TijdsDuur, pa_HerhalingID, pa_Opmerking) VALUES (1, 1004, -1, DATEADD(minute, 3420, CONVERT(datetime, CONVERT(date, GETDATE()))), 45, 0, 'Nog geen monteur')
INSERT INTO dbo.PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_Activiteitnr, pa_StartTijd, pa_TijdsDuur, pa_HerhalingID, pa_Opmerking) VALUES (1, 1005, -1, DATEADD(minute, 3780, CONVERT(datetime, CONVERT(date, GETDATE()))), 120, 0, 'Distributieriem')
INSERT INTO dbo.PlanningAfspraak (pa_Filiaal, pa_Werkordernr, pa_Activiteitnr, pa_StartTijd, pa_TijdsDuur, pa_HerhalingID, pa_Opmerking) VALUES (1, 0, 4, DATEADD(minute, 480 - 20160, CONVERT(datetime, CONVERT(date, GETDATE()))), 15, 1, 'Dagstart')
GO

INSERT INTO dbo.PlanningGebruiker (pg_AfspraakID, pg_UserID, pg_Opmerking) VALUES (1, 1, 'Olie staat klaar')
INSERT INTO dbo.PlanningGebruiker (pg_AfspraakID, pg_UserID, pg_Opmerking) VALUES (2, 2, '')
INSERT INTO dbo.PlanningGebruiker (pg_AfspraakID, pg_UserID, pg_Opmerking) VALUES (3, 3, '')
INSERT INTO dbo.PlanningGebruiker (pg_AfspraakID, pg_UserID, pg_Opmerking) VALUES (4, 2, '')
INSERT INTO dbo.PlanningGebruiker (pg_AfspraakID, pg_UserID, pg_Opmerking) VALUES (5, 1, '')
INSERT INTO dbo.PlanningGebruiker (pg_AfspraakID, pg_UserID, pg_Opmerking) VALUES (7, 3, '')
INSERT INTO dbo.PlanningGebruiker (pg_AfspraakID, pg_UserID, pg_Opmerking) VALUES (8, 3, '')
GO
