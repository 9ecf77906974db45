-- QUAVOVIK database on PostgreSQL. The program calls its procedures through the SQL Server
-- stand-in (stubs/SqlServer): dbo.[pr_X_Op] runs the function pr_x_op, its parameters by name
-- without "@" in lower case, OUT columns are the output parameters, an OUT refcursor a result set.

-- Keys drawn by sp_get_dbkey come from one sequence, so they are unique across all tables: the
-- trees find a node by its key alone. key_tabelle keeps the last key drawn for each table name.
create sequence dbkey_seq;
create table key_tabelle (tablename varchar(255) primary key, dbkey int);

create function sp_get_dbkey(tablename varchar, out dbkey int, out ierrorcode int) language sql as $$
  insert into key_tabelle as k (tablename, dbkey) values (lower($1), nextval('dbkey_seq'))
  on conflict (tablename) do update set dbkey = excluded.dbkey
  returning k.dbkey, 0
$$;

-- Objects (their key comes from sp_get_dbkey)
create table berechtigung (berechtigungnr int primary key, parentid int, bezeichnung varchar(255), beschreibung varchar(255), sequenz int, aktiv boolean not null default true, erstellt_am timestamp, mutiert_am timestamp, mutierer int not null, cid int);
create table plattform (plattformnr int primary key, parentid int, bezeichnung varchar(255), beschreibung varchar(255), sequenz int, aktiv boolean not null default true, erstellt_am timestamp, mutiert_am timestamp, mutierer int not null, cid int);
create table server (servernr int primary key, parentid int, bezeichnung varchar(255), beschreibung varchar(255), sequenz int, aktiv boolean not null default true, erstellt_am timestamp, mutiert_am timestamp, mutierer int not null, cid int);
create table personal (personalnr int primary key, parentid int, bezeichnung varchar(255), beschreibung varchar(255), tgnummer varchar(255), name varchar(255), sequenz int, aktiv boolean not null default true, erstellt_am timestamp, mutiert_am timestamp, mutierer int not null);
create table funktionstelle (funktionstellenr int primary key, parentid int, bezeichnung varchar(255), beschreibung varchar(255), funktionsstelle varchar(255), sequenz int, aktiv boolean not null default true, erstellt_am timestamp, mutiert_am timestamp, mutierer int not null);
create table verwaltung_durch (verwaltung_durchnr int primary key, parentid int, bezeichnung varchar(255), beschreibung varchar(255), sequenz int, aktiv boolean not null default true, erstellt_am timestamp, mutiert_am timestamp, mutierer int not null);
create table verwaltung_mit (verwaltung_mitnr int primary key, parentid int, bezeichnung varchar(255), beschreibung varchar(255), sequenz int, aktiv boolean not null default true, erstellt_am timestamp, mutiert_am timestamp, mutierer int not null);

-- Relations between two objects (their key comes from the insert routine)
create function make_relation(t text, a text, b text) returns void language plpgsql as $$
begin
  execute format('create table %I (%I int primary key, %I int, %I int, beschreibung varchar(255), sequenz int, aktiv boolean not null default true, erstellt_am timestamp, mutiert_am timestamp, mutierer int not null, beziehungstypnr int)', t, t || 'nr', a, b);
end $$;
select make_relation(t, a, b) from (values
  ('berechtigung_plattform', 'berechtigungnr', 'plattformnr'), ('plattform_berechtigung', 'plattformnr', 'berechtigungnr'),
  ('berechtigung_server', 'berechtigungnr', 'servernr'), ('plattform_server', 'plattformnr', 'servernr'),
  ('personal_berechtigung', 'personalnr', 'berechtigungnr'), ('personal_funktionstelle', 'personalnr', 'funktionstellenr'),
  ('personal_plattform', 'personalnr', 'plattformnr'), ('personal_server', 'personalnr', 'servernr'),
  ('funktionstelle_berechtigung', 'funktionstellenr', 'berechtigungnr'), ('funktionstelle_plattform', 'funktionstellenr', 'plattformnr'),
  ('funktionstelle_server', 'funktionstellenr', 'servernr'), ('verwaltung_durch_berechtigung', 'verwaltung_durchnr', 'berechtigungnr'),
  ('verwaltung_durch_plattform', 'verwaltung_durchnr', 'plattformnr'), ('verwaltung_durch_server', 'verwaltung_durchnr', 'servernr'),
  ('verwaltung_mit_berechtigung', 'verwaltung_mitnr', 'berechtigungnr'), ('verwaltung_mit_funktionstelle', 'verwaltung_mitnr', 'funktionstellenr'),
  ('verwaltung_mit_plattform', 'verwaltung_mitnr', 'plattformnr'), ('verwaltung_mit_server', 'verwaltung_mitnr', 'servernr')) r(t, a, b);
drop function make_relation;

-- Configuration
create table objekt (objektnr int primary key, bezeichnung varchar(255) not null, beschreibung varchar(255) not null, aktiv boolean not null default true, erstellt_am timestamp, mutiert_am timestamp, mutierer int not null, dbobject varchar(255), stored_proc_beziehungen varchar(255));
create table objektbeziehung (objekt_beziehungnr int primary key, objekt1 int references objekt, objekt2 int references objekt, aktiv boolean not null default true, erstellt_am timestamp, mutiert_am timestamp, mutierer int not null, objektname varchar(255), keyfield1 varchar(255), keyfield2 varchar(255), key_umdrehen boolean not null default false);
create table mitarbeiter (mitarbeiternr int primary key, name varchar(255), vorname varchar(255), tgnummer varchar(255));
create table applikation (applikationsnr int primary key, showlogin boolean not null, tmp_filepath varchar(255) not null, tag_externe_ma varchar(255));
create table meldungstexte (meldungstextnr int primary key, sprache varchar(10), text varchar(1024));
-- Security objects: the controls registered per form (Objekt-Lister); a row in
-- securityrestriction takes one of them from one Mitarbeiter.
create table securityobject (securityobjectnr int primary key, securityform varchar(255), securityobjecttype varchar(255), securityobject varchar(255), securityobjectitem varchar(255), securityobjectdescriotion varchar(255), level int, aktiv boolean not null default true, erstellt_am timestamp, mutiert_am timestamp, mutierer int, mandantnr int);
-- Reports: the catalogue of folders (ordnernr 0 is the root folder, top-level folders have parent
-- 0), the report definitions (sqltype SQL or VIEW: the text, a WHERE is appended; SP: a function
-- that takes sqlwhere), the per-employee parameter sets and the FastReport template per report
create table auswertungordner (ordnernr int primary key, parentid int, bezeichnung varchar(255), beschreibung varchar(1024));
create table auswertung (auswertungnr int primary key, ordnernr int not null default 0, bezeichnung varchar(255), beschreibung varchar(1024), sql text not null default '', sqltype varchar(10) not null default 'SQL', report boolean not null default false, excel_report boolean not null default true);
create table mitarbeiter_auswertungsparameter (mitarbeiter_auswertungsparameternr int primary key, auswertungnr int, mitarbeiternr int, beschreibung varchar(255), parameterdaten text, titelzeile1 varchar(255), titelzeile2 varchar(255), sqlwhere text, paramprint boolean not null default false);
create table mailtexte (id int primary key, beschreibung varchar(255), inhalt varchar(2048), erstellt_am timestamp, mutiert_am timestamp, mutierer int, aktiv boolean);

-- pr_<table>_insert, _update, _delete, _selectone and _selectall for every table, as the record
-- classes call them: one parameter per column, named by its type prefix (i, s, b, da) and the
-- column name; the first column is the key. Parameters other than the key may be left out.
-- Insert takes the key in and out: a row without one gets the next dbkey.
create function make_crud(t text) returns void language plpgsql as $$
declare
  cols text[]; prms text[]; types text[];
  others text := ''; sets text := ''; vals text := '';
begin
  select array_agg(column_name::text order by ordinal_position),
         array_agg(case when data_type in ('integer', 'bigint', 'smallint') then 'i' when data_type = 'boolean' then 'b'
                        when data_type like 'timestamp%' then 'da' else 's' end || column_name order by ordinal_position),
         array_agg(data_type::text order by ordinal_position)
    into cols, prms, types from information_schema.columns where table_schema = 'public' and table_name = t;
  for i in 2 .. array_length(cols, 1) loop
    others := others || format(', %I %s default null', prms[i], types[i]);
    sets := sets || format('%s%I = %I', case when i > 2 then ', ' end, cols[i], prms[i]);
    vals := vals || format(', %I', prms[i]);
  end loop;
  execute format('create function %I(inout %I int default null%s, out ierrorcode int) language plpgsql as $f$ begin
    insert into %I values (coalesce(%I, nextval(''dbkey_seq'')::int)%s) returning %I into %I; ierrorcode := 0; end $f$',
    'pr_' || t || '_insert', prms[1], others, t, prms[1], vals, cols[1], prms[1]);
  execute format('create function %I(%I int%s, out ierrorcode int) language plpgsql as $f$ begin
    update %I set %s where %I = %I; ierrorcode := 0; end $f$', 'pr_' || t || '_update', prms[1], others, t, sets, cols[1], prms[1]);
  execute format('create function %I(%I int, out ierrorcode int) language plpgsql as $f$ begin
    delete from %I where %I = %I; ierrorcode := 0; end $f$', 'pr_' || t || '_delete', prms[1], t, cols[1], prms[1]);
  execute format('create function %I(%I int, out ierrorcode int, out rs refcursor) language plpgsql as $f$ begin
    open rs for select * from %I where %I = %I; ierrorcode := 0; end $f$', 'pr_' || t || '_selectone', prms[1], t, cols[1], prms[1]);
  execute format('create function %I(out ierrorcode int, out rs refcursor) language plpgsql as $f$ begin
    open rs for select * from %I order by 1; ierrorcode := 0; end $f$', 'pr_' || t || '_selectall', t);
end $$;
select make_crud(table_name) from information_schema.tables where table_schema = 'public' and table_name <> 'key_tabelle';
drop function make_crud;

-- Mitarbeiter for the login list and for the Windows user name (compared without case)
create function my_mitarbeiter_selectall(out ierrorcode int, out rs refcursor) language plpgsql as $$
begin
  open rs for select m.*, concat_ws(' ', name, vorname) as fullname from mitarbeiter m order by fullname;
  ierrorcode := 0;
end $$;
create function my_mitarbeiter_selectwithtgnummer(stgnummer varchar, out ierrorcode int, out rs refcursor) language plpgsql as $$
begin
  open rs for select * from mitarbeiter where lower(tgnummer) = lower(stgnummer);
  ierrorcode := 0;
end $$;

-- The security objects of a form, each with gesperrt for the Mitarbeiter (forms compared without case)
create table securityrestriction (mitarbeiternr int references mitarbeiter, securityobjectnr int references securityobject, primary key (mitarbeiternr, securityobjectnr));
create function my_security_get_objects(form varchar, imitarbeiternr int, out rs refcursor) language plpgsql as $$
begin
  open rs for select o.*, exists (select from securityrestriction r where r.securityobjectnr = o.securityobjectnr and r.mitarbeiternr = imitarbeiternr) as gesperrt
    from securityobject o where lower(o.securityform) = lower(form) and o.aktiv;
end $$;

-- All records with their type text (Get_SelectionTypeText) and the text the tree shows
create view objekte as
  select berechtigungnr as id, 'Berechtigung' as typ, bezeichnung, beschreibung, aktiv, parentid from berechtigung
  union all select funktionstellenr, 'Funktionstelle', bezeichnung, beschreibung, aktiv, parentid from funktionstelle
  union all select personalnr, 'Personal', concat_ws(' ', tgnummer, name), beschreibung, aktiv, parentid from personal
  union all select plattformnr, 'Plattform', bezeichnung, beschreibung, aktiv, parentid from plattform
  union all select servernr, 'Server', bezeichnung, beschreibung, aktiv, parentid from server
  union all select verwaltung_durchnr, 'VerwaltungDurch', bezeichnung, beschreibung, aktiv, parentid from verwaltung_durch
  union all select verwaltung_mitnr, 'VerwaltungMit', bezeichnung, beschreibung, aktiv, parentid from verwaltung_mit;

-- The tree of one Objekt type (@Root its Bezeichnung): a row 0 that the relation id -> Parentid
-- needs, the root node -(Objektnr + 1) with Parentid 0, then the active records under their
-- parent, or under the root where the parent is missing; ImageIndex per type, + 1 with children.
create function sp_get_struktur(root varchar, out rs refcursor) language plpgsql as $$
declare nr int; bild int;
begin
  select objektnr into nr from objekt where bezeichnung = root;
  bild := (array[4, 0, 2, 6, 8, 10, 12])[nr + 1];
  open rs for
    with d as (select o.id, o.parentid, o.bezeichnung, concat_ws(' ', o.beschreibung, p.tgnummer, p.name, f.funktionsstelle) as suche
               from objekte o left join personal p on p.personalnr = o.id left join funktionstelle f on f.funktionstellenr = o.id
               where o.aktiv and o.typ = (array['Berechtigung', 'Funktionstelle', 'Personal', 'Plattform', 'Server', 'VerwaltungDurch', 'VerwaltungMit'])[nr + 1]),
         b as (select d.id, case when d.parentid in (select id from d) then d.parentid else -(nr + 1) end as parentid, d.bezeichnung, d.suche from d)
    select 0 as "id", null::int as "Parentid", '' as "Bezeichnung", 0 as "ImageIndex", '' as "ErweiterteSuche"
    union all select -(nr + 1), 0, root, bild + 1, ''
    union all select b.id, b.parentid, b.bezeichnung, bild + case when exists (select from b c where c.parentid = b.id) then 1 else 0 end, b.suche from b;
end $$;

-- Window size per Mitarbeiter and window number: fnkt 1 reads, fnkt 2 saves
create table windowsize (windowsnr varchar(255), mitarbeiternr int, width int, height int, primary key (windowsnr, mitarbeiternr));
create function sp_getset_windowsize(windowsnr varchar, mitarbeiternr int, fnkt int, width int, height int, out rs refcursor) language plpgsql as $$
begin
  if fnkt = 2 then
    insert into windowsize as w values ($1, $2, $4, $5) on conflict on constraint windowsize_pkey do update set width = excluded.width, height = excluded.height;
  end if;
  open rs for select w.width as "Width", w.height as "Height" from windowsize w where w.windowsnr = $1 and w.mitarbeiternr = $2;
end $$;

-- All relations (tables with beziehungstypnr): key1 and key2 are the keys of the two records
do $$ declare v text; begin
  select string_agg(format('select %L::text as tabelle, %I as nr, %I as key1, %I as key2, sequenz, beschreibung, aktiv, beziehungstypnr from %I', t, c[1], c[2], c[3], t), ' union all ')
    into v from (select table_name::text as t, array_agg(column_name::text order by ordinal_position) as c from information_schema.columns
                 where table_schema = 'public' and table_name in (select table_name from information_schema.columns where table_schema = 'public' and column_name = 'beziehungstypnr')
                 group by table_name) x;
  execute 'create view beziehung as ' || v;
end $$;

-- The relations of one record (keys are unique, so the key alone finds them), for every Objekt
-- row: the other record, the relation's key and class (Objektname), the record's side (Seite)
create function sp_get_beziehungen(keyvalue int, typ int, out rs refcursor) language plpgsql as $$
begin
  open rs for
    select o.id as "ID", o.bezeichnung as "Bezeichnung", o.beschreibung as "Beschreibung", b.sequenz as "Sequenz", o.typ as "Typ",
           case b.beziehungstypnr when 1 then 'Dateneigentümer' end as "Zusatz", b.nr as "Beziehungnr",
           (select ob.objektname from objektbeziehung ob where lower(ob.objektname) = b.tabelle limit 1) as "Objektname", s.seite as "Seite"
    from beziehung b
    cross join lateral (select 1 as seite, b.key2 as anderer where b.key1 = keyvalue union all select 2, b.key1 where b.key2 = keyvalue) s
    join objekte o on o.id = s.anderer and o.aktiv
    where b.aktiv order by o.typ, o.bezeichnung;
end $$;

-- Verwaltung mit / Verwaltung durch / Dateneigentümer (a Personal relation with beziehungstypnr 1)
-- of a record: fnkt 1 gives the related key, fnkt 2 replaces the relation to objektnr3 by one to
-- objektnr2 (none where it is not above 0)
create function getset_beziehung(tabelle text, spalte text, objekt varchar, objektnr int, objektnr2 int, objektnr3 int, fnkt int, mitarbeiternr int, typnr int) returns refcursor language plpgsql as $$
declare rs refcursor; o text := lower(objekt) || 'nr';
begin
  if fnkt = 2 then
    execute format('update %I set aktiv = false, mutiert_am = now(), mutierer = $1 where %I = $2 and %I = $3 and beziehungstypnr is not distinct from $4', tabelle, o, spalte)
      using mitarbeiternr, objektnr, objektnr3, typnr;
    execute format('insert into %I (%I, %I, %I, sequenz, aktiv, erstellt_am, mutiert_am, mutierer, beziehungstypnr) select nextval(''dbkey_seq''), $2, $3, 1, true, now(), now(), $1, $4
                    where $3 > 0 and not exists (select from %I where %I = $2 and %I = $3 and aktiv and beziehungstypnr is not distinct from $4)', tabelle, tabelle || 'nr', o, spalte, tabelle, o, spalte)
      using mitarbeiternr, objektnr, objektnr2, typnr;
  end if;
  open rs for execute format('select %I from %I where %I = $1 and aktiv and beziehungstypnr is not distinct from $2 order by 1 limit 1', spalte, tabelle, o) using objektnr, typnr;
  return rs;
end $$;
create function sp_getset_verwaltung_mit(objekt varchar, objektnr int, objektnr2 int, objektnr3 int, fnkt int, mitarbeiternr int, out rs refcursor) language sql as $$
  select getset_beziehung('verwaltung_mit_' || lower(objekt), 'verwaltung_mitnr', objekt, objektnr, objektnr2, objektnr3, fnkt, mitarbeiternr, null) $$;
create function sp_getset_verwaltung_durch(objekt varchar, objektnr int, objektnr2 int, objektnr3 int, fnkt int, mitarbeiternr int, out rs refcursor) language sql as $$
  select getset_beziehung('verwaltung_durch_' || lower(objekt), 'verwaltung_durchnr', objekt, objektnr, objektnr2, objektnr3, fnkt, mitarbeiternr, null) $$;
create function sp_getset_dateneigentuemer(objekt varchar, objektnr int, objektnr2 int, objektnr3 int, fnkt int, mitarbeiternr int, out rs refcursor) language sql as $$
  select getset_beziehung('personal_' || lower(objekt), 'personalnr', objekt, objektnr, objektnr2, objektnr3, fnkt, mitarbeiternr, 1) $$;

-- The parent record of a record of type objekt
create function sp_get_parentvalues(objekt varchar, parentid int, out rs refcursor) language plpgsql as $$
begin
  open rs for execute format('select * from %I where %I = $1', lower(objekt), lower(objekt) || 'nr') using parentid;
end $$;

-- Temporary permission of a record (keyvalue): one active row per record, until it is inactivated
create table tempberechtigung (nrtempberechtigung int primary key default nextval('dbkey_seq'), keyvalue int not null, beschreibung varchar(1024), unterlagen varchar(1024),
  bearbeiter varchar(1024), kontakt varchar(1024), termin timestamp, aktiv boolean not null default true, mutierer int, mutiert_am timestamp);
create function sp_set_temporaerberechtigung(beschreibung varchar, unterlagen varchar, bearbeiter varchar, kontkat varchar, termin timestamp, keyvalue int, mitarbeiternr int, out ierrorcode int) language plpgsql as $$
begin
  update tempberechtigung t set beschreibung = $1, unterlagen = $2, bearbeiter = $3, kontakt = $4, termin = $5, mutierer = $7, mutiert_am = now() where t.keyvalue = $6 and t.aktiv;
  if not found then
    insert into tempberechtigung (keyvalue, beschreibung, unterlagen, bearbeiter, kontakt, termin, mutierer, mutiert_am) values ($6, $1, $2, $3, $4, $5, $7, now());
  end if;
  ierrorcode := 0;
end $$;
create function sp_get_temporaerberechtigung(keyvalue int, out rs refcursor) language plpgsql as $$
begin
  open rs for select t.beschreibung as "Beschreibung", t.unterlagen as "Unterlagen", t.bearbeiter as "Bearbeiter", t.kontakt as "Kontakt", t.termin as "Termin"
    from tempberechtigung t where t.keyvalue = $1 and t.aktiv;
end $$;
-- The active temporary permissions: a Personal record gives Personalnr, any other its key as
-- Funktionstellenr, with its type as Datatype
create function sp_get_tempberechtigung(out rs refcursor) language plpgsql as $$
begin
  open rs for select t.nrtempberechtigung as "NrTempBerechtigung", case when o.typ = 'Personal' then o.id end as "Personalnr",
      case when o.typ <> 'Personal' then o.id end as "Funktionstellenr", o.typ as "Datatype", o.bezeichnung as "Bezeichnung", t.termin as "Termin",
      t.beschreibung as "Beschreibung", t.unterlagen as "Unterlagen", t.bearbeiter as "Bearbeiter", t.kontakt as "Kontakt"
    from tempberechtigung t join objekte o on o.id = t.keyvalue where t.aktiv order by t.termin;
end $$;
create function sp_delete_tempberechtigung(keyvalue int, mitarbeiternr int, out ierrorcode int) language plpgsql as $$
begin
  update tempberechtigung set aktiv = false, mutierer = $2, mutiert_am = now() where nrtempberechtigung = $1;
  ierrorcode := 0;
end $$;

-- objexists > 0 where the form already has this security object
create function my_security_check_entry(form varchar, objecttype varchar, object varchar, objectitem varchar, out objexists int) language sql as $$
  select count(*)::int from securityobject s where lower(s.securityform) = lower(form) and s.securityobjecttype = objecttype
    and s.securityobject = object and coalesce(s.securityobjectitem, '') = coalesce(objectitem, '')
$$;

-- Column titles of the grids per table
create table tabellenspalte (tabellenname varchar(255), spaltenname varchar(255), spaltentitel varchar(255), primary key (tabellenname, spaltenname));
create function sp_get_tabellenspalten(tabellenname varchar, out rs refcursor) language plpgsql as $$
begin
  open rs for select t.spaltenname as "Spaltenname", t.spaltentitel as "Spaltentitel" from tabellenspalte t where lower(t.tabellenname) = lower($1);
end $$;

-- Criteria a report offers: operator list, value list (fixed "a;b" or a SP_ procedure), type and
-- field (";"-lists as FrmReportSelect reads them)
create table auswertungparameter (auswertungparameternr int primary key default nextval('dbkey_seq'), auswertungnr int not null, sequenz int not null default 1,
  bezeichnung varchar(255) not null, operator varchar(255) not null default '=', feldbezug varchar(1024), paramtype varchar(255) not null default 'VARCHAR', dbfeldname varchar(255) not null);
-- The template file of a report, columns read by position; the bytes of the file as they are
create table auswertungrptdatei (auswertungdateinr int primary key, quelle varchar(1024), dateiname varchar(255), datei bytea, erstellt_am timestamp, mutiert_am timestamp, mitarbeiternr int);
-- A report with rows here is shown only to these Mitarbeiter; one without rows to everyone
create table auswertung_mitarbeiter (auswertungnr int, mitarbeiternr int, primary key (auswertungnr, mitarbeiternr));

create function sp_auswertung_get_auswertungen(mitarbeiternr int, out rs refcursor) language plpgsql as $$
begin
  open rs for
    select o.ordnernr as "id", o.parentid as "Parentid", o.bezeichnung as "Bezeichnung", 0 as "auswertungnr", o.beschreibung as "Beschreibung" from auswertungordner o
    union all
    select a.auswertungnr, a.ordnernr, a.bezeichnung, a.auswertungnr, a.beschreibung from auswertung a
    where not exists (select from auswertung_mitarbeiter m where m.auswertungnr = a.auswertungnr)
       or exists (select from auswertung_mitarbeiter m where m.auswertungnr = a.auswertungnr and m.mitarbeiternr = $1)
    order by 3;
end $$;
create function sp_rpt_get_auswertungparameter(auswertungnr varchar, out rs refcursor) language plpgsql as $$
begin
  open rs for select p.bezeichnung as "Bezeichnung", p.operator as "Operator", p.feldbezug as "Feldbezug", p.paramtype as "Paramtype", p.dbfeldname as "dbfeldname"
    from auswertungparameter p where p.auswertungnr = $1::int order by p.sequenz;
end $$;
create function sp_mitarbeiter_auswertungparamter_selectall(mitarbeiternr int, auswertungnr int, out rs refcursor) language plpgsql as $$
begin
  open rs for select p.mitarbeiter_auswertungsparameternr as "Mitarbeiter_AuswertungsparameterNr", p.beschreibung as "Beschreibung", p.parameterdaten as "Parameterdaten",
      p.titelzeile1 as "Titelzeile1", p.titelzeile2 as "Titelzeile2", p.paramprint as "ParamPrint", p.sqlwhere as "SQLWhere"
    from mitarbeiter_auswertungsparameter p where p.mitarbeiternr = $1 and p.auswertungnr = $2 order by p.beschreibung;
end $$;

-- Start (1) or end (0) of the last or the current week, month, quarter or year
create function get_dateperiode(periode varchar, anfang int) returns timestamp language sql as $$
  select case when anfang = 1 then s else s + ('1 ' || e)::interval - interval '1 microsecond' end
  from (select date_trunc(e, now()::timestamp) - case when periode like 'Last%' then ('1 ' || e)::interval else interval '0' end as s, e
        from (select lower(substr(periode, case when periode like 'Last%' then 5 else 4 end)) as e) x) y
$$;
-- T-SQL bit columns are compared with 1 and 0
create function bool_eq_int(boolean, integer) returns boolean language sql immutable as 'select $1 = ($2 <> 0)';
create function bool_ne_int(boolean, integer) returns boolean language sql immutable as 'select $1 <> ($2 <> 0)';
create operator = (leftarg = boolean, rightarg = integer, function = bool_eq_int, negator = <>);
create operator <> (leftarg = boolean, rightarg = integer, function = bool_ne_int, negator = =);
-- A WHERE text as FrmReportSelect builds it, for the report functions (sqltype SP) that run it
create function tsql_where(sqlwhere text) returns text language sql immutable as $$
  select regexp_replace(regexp_replace(coalesce(sqlwhere, ''), '\mdbo\.', '', 'gi'),
    'convert\(\s*datetime\s*,\s*(''[^'']*'')\s*,\s*104\s*\)', 'to_timestamp(\1, ''DD.MM.YYYY HH24:MI:SS'')::timestamp', 'gi')
$$;

-- Value lists for report criteria (Feldbezug SP_<type>): the active records of one type. The key
-- is text, as the report form hands it on (frmDataSelect, the text-to-key list), since Mono's
-- ComboBox finds a SelectedValue only among values of its own type.
do $$ declare t text; begin
  foreach t in array array['Berechtigung', 'Funktionstelle', 'Personal', 'Plattform', 'Server', 'VerwaltungDurch', 'VerwaltungMit'] loop
    execute format('create function %I(out rs refcursor) language plpgsql as $f$ begin
      open rs for select id::varchar as "KeyValue", bezeichnung as "Bezeichnung", concat_ws(%L, bezeichnung, beschreibung) as "Searchvalue1" from objekte where typ = %L and aktiv order by 2;
    end $f$', 'sp_' || lower(t), ' ', t);
  end loop;
end $$;

-- Lookups of the Excel import: the key as text in resultat (empty where none)
create function sp_get_personal_by_tgnummer(tgnummer varchar, out resultat varchar) language sql as $$
  select coalesce((select personalnr::text from personal p where lower(p.tgnummer) = lower($1) order by p.aktiv desc limit 1), '') $$;
create function sp_get_funktionstelle_by_funktionstelle(funktionstelle varchar, out resultat varchar) language sql as $$
  select coalesce((select funktionstellenr::text from funktionstelle f where lower(f.funktionsstelle) = lower($1) and f.aktiv limit 1), '') $$;
-- The active function posts of a person: relation key, post key, Funktionsstelle, Bezeichnung
create function sp_get_personal_funktionstelle(personalnr varchar, out rs refcursor) language plpgsql as $$
begin
  open rs for select b.personal_funktionstellenr as "Personal_FunktionStelleNr", f.funktionstellenr as "FunktionStelleNr", f.funktionsstelle as "Funktionsstelle", f.bezeichnung as "Bezeichnung"
    from personal_funktionstelle b join funktionstelle f on f.funktionstellenr = b.funktionstellenr where b.personalnr = $1::int and b.aktiv order by 3;
end $$;

-- One row of the Personal-Excel: mutart E (Eintritt) or M (Mutation) creates or updates the person
-- and assigns the function post; a person with another post gets "Multiple::" (the user chooses);
-- A (Austritt) sets the person and its assignments inactive. "OK..." or "NOK..." (an error).
create function update_personal_from_excel(tgnummer varchar, funktionstelle varchar, mutart varchar, name varchar, mutierer int, out resultat varchar) language plpgsql as $$
declare p int; f int;
begin
  select personalnr into p from personal x where lower(x.tgnummer) = lower($1) order by x.aktiv desc limit 1;
  if upper(mutart) = 'A' then
    if p is null then resultat := 'NOK: ' || $1 || ': Person unbekannt'; return; end if;
    update personal set aktiv = false, mutiert_am = now(), mutierer = $5 where personalnr = p;
    update personal_funktionstelle set aktiv = false, mutiert_am = now(), mutierer = $5 where personalnr = p and aktiv;
    resultat := 'OK: ' || $1 || ': Austritt'; return;
  end if;
  if upper(coalesce(mutart, '')) not in ('E', 'M') then resultat := 'NOK: ' || $1 || ': Mutationsart ' || coalesce(mutart, '') || ' unbekannt'; return; end if;
  select funktionstellenr into f from funktionstelle x where lower(x.funktionsstelle) = lower($2) and x.aktiv limit 1;
  if f is null then resultat := 'NOK: ' || $1 || ': Funktionsstelle ' || coalesce($2, '') || ' unbekannt'; return; end if;
  if p is null then
    insert into personal (personalnr, bezeichnung, beschreibung, tgnummer, name, sequenz, aktiv, erstellt_am, mutiert_am, mutierer)
      values (nextval('dbkey_seq'), $4, '', $1, $4, 1, true, now(), now(), $5) returning personalnr into p;
  else
    update personal set name = $4, bezeichnung = $4, aktiv = true, mutiert_am = now(), mutierer = $5 where personalnr = p;
  end if;
  if exists (select from personal_funktionstelle where personalnr = p and funktionstellenr = f and aktiv) then
    resultat := 'OK: ' || $1 || ': unverändert';
  elsif exists (select from personal_funktionstelle where personalnr = p and aktiv) then
    resultat := 'Multiple::' || $1 || ': ';
  else
    insert into personal_funktionstelle (personal_funktionstellenr, personalnr, funktionstellenr, beschreibung, sequenz, aktiv, erstellt_am, mutiert_am, mutierer)
      values (nextval('dbkey_seq'), p, f, '', 1, true, now(), now(), $5);
    resultat := 'OK: ' || $1 || ': Funktionsstelle ' || $2 || ' zugeordnet';
  end if;
end $$;

-- One row of the Massen-Mutationen: cmd BEZEICHNUNG (f1 key, f2 new text), INAKTIV (f1 key) or
-- BEZIEHUNG (f1 relation class as in ObjektBeziehung, f2 and f3 the keys of the two records)
create function update_massendaten(cmd varchar, f1 varchar, f2 varchar, f3 varchar, f4 varchar, f5 varchar, f6 varchar, f7 varchar, f8 varchar, f9 varchar, f10 varchar,
  f11 varchar, f12 varchar, f13 varchar, f14 varchar, f15 varchar, f16 varchar, f17 varchar, f18 varchar, f19 varchar, f20 varchar, mutierer int, out resultat varchar) language plpgsql as $$
declare t text; k text; c text[];
begin
  if upper(cmd) in ('BEZEICHNUNG', 'INAKTIV') then
    select lower(regexp_replace(o.typ, '([a-z])([A-Z])', '\1_\2')) into t from objekte o where o.id::text = trim(f1);
    if t is null then resultat := 'NOK: ' || cmd || ': Datensatz ' || coalesce(f1, '') || ' unbekannt'; return; end if;
    k := t || 'nr';
    if upper(cmd) = 'BEZEICHNUNG' then
      execute format('update %I set bezeichnung = $1, mutiert_am = now(), mutierer = $2 where %I = $3', t, k) using f2, mutierer, trim(f1)::int;
    else
      execute format('update %I set aktiv = false, mutiert_am = now(), mutierer = $1 where %I = $2', t, k) using mutierer, trim(f1)::int;
    end if;
    resultat := 'OK: ' || cmd || ' ' || f1; return;
  elsif upper(cmd) = 'BEZIEHUNG' then
    select lower(ob.objektname) into t from objektbeziehung ob where lower(ob.objektname) = lower(trim(f1)) limit 1;
    if t is null then resultat := 'NOK: ' || cmd || ': Beziehung ' || coalesce(f1, '') || ' unbekannt'; return; end if;
    select array_agg(column_name::text order by ordinal_position) into c from information_schema.columns where table_schema = 'public' and table_name = t;
    execute format('insert into %I (%I, %I, %I, beschreibung, sequenz, aktiv, erstellt_am, mutiert_am, mutierer) values (nextval(''dbkey_seq''), $1, $2, '''', 1, true, now(), now(), $3)', t, c[1], c[2], c[3])
      using trim(f2)::int, trim(f3)::int, mutierer;
    resultat := 'OK: ' || cmd || ' ' || f1 || ' ' || f2 || ' ' || f3; return;
  end if;
  resultat := 'NOK: Befehl ' || coalesce(cmd, '') || ' unbekannt';
end $$;
