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
