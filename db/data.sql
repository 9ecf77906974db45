-- The configuration rows the program needs to start and work; no demo data.
insert into applikation values (1, true, '/tmp/quavovik', 'EXT');
insert into mitarbeiter values (1, 'Administrator', 'QUAVOVIK', 'admin');
-- Message 2: no Mitarbeiter has the Windows user name (frmMain without login dialog)
insert into meldungstexte values (2, 'de', 'Für Ihren Windows-Benutzer ist kein Mitarbeiter erfasst.');

-- Objekt rows in Struktur_Selectiontype order; DBOBject is the 001 class CreateNew makes. The
-- detail pane finds a row by its type text (Get_SelectionTypeText) in Bezeichnung or Beschreibung.
insert into objekt (objektnr, bezeichnung, beschreibung, erstellt_am, mutiert_am, mutierer, dbobject, stored_proc_beziehungen) values
  (0, 'Berechtigung', 'Selektion Berechtigung', now(), now(), 1, '_DataClass.DB.Berechtigung', 'sp_get_beziehungen'),
  (1, 'Organisation', 'Funktionstelle', now(), now(), 1, '_DataClass.DB.Funktionstelle', 'sp_get_beziehungen'),
  (2, 'Personal', 'Selektion Personal', now(), now(), 1, '_DataClass.DB.Personal', 'sp_get_beziehungen'),
  (3, 'Plattform', 'Selektion Plattform', now(), now(), 1, '_DataClass.DB.Plattform', 'sp_get_beziehungen'),
  (4, 'Server', 'Selektion Server', now(), now(), 1, '_DataClass.DB.Server', 'sp_get_beziehungen'),
  (5, 'Verwaltung durch', 'VerwaltungDurch', now(), now(), 1, '_DataClass.DB.VerwaltungDurch', 'sp_get_beziehungen'),
  (6, 'Verwaltung mit', 'VerwaltungMit', now(), now(), 1, '_DataClass.DB.VerwaltungMit', 'sp_get_beziehungen');

-- A node of type Objekt1 dropped on a record of type Objekt2 makes an Objektname relation;
-- Key_Umdrehen where the relation class names the two types the other way round.
insert into objektbeziehung (objekt_beziehungnr, objekt1, objekt2, erstellt_am, mutiert_am, mutierer, objektname, key_umdrehen)
select nextval('dbkey_seq'), o1, o2, now(), now(), 1, n, u from (values
  (0, 3, 'Berechtigung_Plattform', false), (3, 0, 'Plattform_Berechtigung', false),
  (0, 4, 'Berechtigung_Server', false), (4, 0, 'Berechtigung_Server', true),
  (3, 4, 'Plattform_Server', false), (4, 3, 'Plattform_Server', true),
  (2, 0, 'Personal_Berechtigung', false), (0, 2, 'Personal_Berechtigung', true),
  (2, 1, 'Personal_FunktionStelle', false), (1, 2, 'Personal_FunktionStelle', true),
  (2, 3, 'Personal_Plattform', false), (3, 2, 'Personal_Plattform', true),
  (2, 4, 'Personal_Server', false), (4, 2, 'Personal_Server', true),
  (1, 0, 'FunktionStelle_Berechtigung', false), (0, 1, 'FunktionStelle_Berechtigung', true),
  (1, 3, 'FunktionStelle_Plattform', false), (3, 1, 'FunktionStelle_Plattform', true),
  (1, 4, 'FunktionStelle_Server', false), (4, 1, 'FunktionStelle_Server', true),
  (5, 0, 'Verwaltung_Durch_Berechtigung', false), (0, 5, 'Verwaltung_Durch_Berechtigung', true),
  (5, 3, 'Verwaltung_Durch_Plattform', false), (3, 5, 'Verwaltung_Durch_Plattform', true),
  (5, 4, 'Verwaltung_Durch_Server', false), (4, 5, 'Verwaltung_Durch_Server', true),
  (6, 0, 'Verwaltung_Mit_Berechtigung', false), (0, 6, 'Verwaltung_Mit_Berechtigung', true),
  (6, 1, 'Verwaltung_Mit_FunktionStelle', false), (1, 6, 'Verwaltung_Mit_FunktionStelle', true),
  (6, 3, 'Verwaltung_Mit_Plattform', false), (3, 6, 'Verwaltung_Mit_Plattform', true),
  (6, 4, 'Verwaltung_Mit_Server', false), (4, 6, 'Verwaltung_Mit_Server', true)) r(o1, o2, n, u);

-- Column titles of the temporary-permissions grid
insert into tabellenspalte values ('TempBerechtigung', 'NrTempBerechtigung', 'Nr.'), ('TempBerechtigung', 'Personalnr', 'Personal-Nr.'),
  ('TempBerechtigung', 'Funktionstellenr', 'Objekt-Nr.'), ('TempBerechtigung', 'Datatype', 'Typ'), ('TempBerechtigung', 'Termin', 'Termin'),
  ('TempBerechtigung', 'Beschreibung', 'Beschreibung'), ('TempBerechtigung', 'Unterlagen', 'Unterlagen'), ('TempBerechtigung', 'Bearbeiter', 'Bearbeiter'),
  ('TempBerechtigung', 'Kontakt', 'Kontakt'), ('TempBerechtigung', 'Bezeichnung', 'Bezeichnung');

-- The root folder of the report catalogue
insert into auswertungordner values (0, null, 'Auswertungen', '');
