-- Stand-in for the GT SQL Server database, for PostgreSQL 15, run by psql as the
-- superuser (it drops and creates the database). It holds: the login role; the objects that let
-- the T-SQL that the program sends run here (string +, ISNULL, GETDATE, object_id,
-- object_definition, sysobjects, sys.databases, sys.extended_properties, int to bit assignment);
-- the catalogue of procedures kept as text by the SQL stand-in (stubs/SerwerSQL); GT's tables that
-- the program and the stand-ins read, with rows; and GT's original procedures that the program's
-- versioned scripts alter. gt_IdUzytkownika() stands for the GT user of the session (GT sets it).
\set ON_ERROR_STOP on
SET client_min_messages = warning;
SELECT 'CREATE ROLE gtadmin LOGIN CREATEDB PASSWORD ''gtadmin''' WHERE NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'gtadmin') \gexec
ALTER ROLE gtadmin CREATEDB;
ALTER ROLE gtadmin SET search_path = dbo, public;
DROP DATABASE IF EXISTS gtfirma WITH (FORCE);
CREATE DATABASE gtfirma OWNER gtadmin;

\connect postgres
SET client_min_messages = warning;
CREATE SCHEMA IF NOT EXISTS sys;
CREATE OR REPLACE VIEW sys.databases AS
    SELECT datname::varchar AS name, oid::int AS database_id FROM pg_database WHERE NOT datistemplate AND datname <> 'postgres';
GRANT USAGE ON SCHEMA sys TO PUBLIC;
GRANT SELECT ON sys.databases TO PUBLIC;

\connect gtfirma
SET client_min_messages = warning;
-- T-SQL assigns 0 and 1 to bit (here boolean) columns.
UPDATE pg_cast SET castcontext = 'a' WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype;
SET ROLE gtadmin;
CREATE SCHEMA dbo;
CREATE SCHEMA sys;
SET search_path = dbo, public;

CREATE TABLE sys.procedury_zastepcze (
    id serial PRIMARY KEY,
    nazwa varchar(256) NOT NULL UNIQUE,
    definicja text NOT NULL);
ALTER SEQUENCE sys.procedury_zastepcze_id_seq RESTART WITH 1000000000;

CREATE FUNCTION public.tsql_plus(text, text) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS 'SELECT $1 || $2';
CREATE OPERATOR public.+ (LEFTARG = text, RIGHTARG = text, FUNCTION = public.tsql_plus);
CREATE FUNCTION public.isnull(anycompatible, anycompatible) RETURNS anycompatible LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
CREATE FUNCTION public.getdate() RETURNS timestamp LANGUAGE sql STABLE AS 'SELECT localtimestamp(3)';
CREATE FUNCTION public.object_id(text) RETURNS int LANGUAGE sql STABLE AS $$
    WITH n AS (SELECT lower(replace(replace($1, '[', ''), ']', '')) AS pelna),
         c AS (SELECT CASE WHEN position('.' IN pelna) > 0 THEN split_part(pelna, '.', 1) ELSE 'dbo' END AS schemat,
                      CASE WHEN position('.' IN pelna) > 0 THEN split_part(pelna, '.', 2) ELSE pelna END AS nazwa FROM n)
    SELECT coalesce((SELECT k.oid::int FROM pg_class k JOIN pg_namespace s ON s.oid = k.relnamespace, c WHERE s.nspname = c.schemat AND k.relname = c.nazwa),
                    (SELECT p.id FROM sys.procedury_zastepcze p, c WHERE c.schemat = 'dbo' AND p.nazwa = c.nazwa))
$$;
CREATE FUNCTION public.object_definition(int) RETURNS text LANGUAGE sql STABLE AS 'SELECT definicja FROM sys.procedury_zastepcze WHERE id = $1';
CREATE VIEW public.sysobjects AS
    SELECT k.oid::int AS id, k.relname::varchar AS name, (CASE k.relkind WHEN 'r' THEN 'U' ELSE 'V' END)::varchar(2) AS xtype
    FROM pg_class k JOIN pg_namespace s ON s.oid = k.relnamespace WHERE s.nspname = 'dbo' AND k.relkind IN ('r', 'v')
    UNION ALL SELECT id, nazwa, 'P' FROM sys.procedury_zastepcze;
CREATE VIEW sys.databases AS
    SELECT datname::varchar AS name, oid::int AS database_id FROM pg_database WHERE NOT datistemplate AND datname <> 'postgres';
CREATE TABLE sys.extended_properties (class int, class_desc varchar(60), major_id int, minor_id int, name varchar(128), value varchar(7500));
INSERT INTO sys.extended_properties VALUES (0, 'DATABASE', 0, 0, 'wer', '1.79.1');
CREATE FUNCTION dbo.gt_IdUzytkownika() RETURNS int LANGUAGE sql STABLE AS $$ SELECT coalesce(nullif(current_setting('gt.uz_id', true), ''), '0')::int $$;

CREATE TABLE dbo.pd_Firma (pd_Nazwa varchar(250) NOT NULL, pd_NIP varchar(20) NOT NULL);
INSERT INTO dbo.pd_Firma VALUES ('Hurtownia Przykładowa Sp. z o.o.', '525-000-12-34');

CREATE TABLE dbo.pd_Uzytkownik (uz_Id int PRIMARY KEY, uz_Login varchar(50) NOT NULL, uz_Imie varchar(50) NOT NULL, uz_Nazwisko varchar(50) NOT NULL,
    uz_Haslo varchar(50) NOT NULL, uz_Status int NOT NULL, uz_IdMagazynu int, uz_IdKasy int);
INSERT INTO dbo.pd_Uzytkownik VALUES
    (1, 'szef', 'Jan', 'Szef', 'szef', 1, 1, 1),
    (2, 'anowak', 'Anna', 'Nowak', 'anna', 1, 1, NULL),
    (3, 'pwisniewski', 'Piotr', 'Wiśniewski', 'piotr', 1, 1, NULL),
    (4, 'ezielinska', 'Ewa', 'Zielińska', 'ewa', 1, 1, 2),
    (5, 'mlewandowski', 'Marek', 'Lewandowski', 'marek', 0, 1, NULL);

CREATE TABLE dbo.sl_CechaKh (ckh_Id int PRIMARY KEY, ckh_Nazwa varchar(50) NOT NULL);
INSERT INTO dbo.sl_CechaKh VALUES (1, 'Hurt'), (2, 'Detal'), (3, 'Eksport');
CREATE TABLE dbo.kh__Kontrahent (kh_Id int PRIMARY KEY, kh_Symbol varchar(20) NOT NULL, kh_Nazwa varchar(250) NOT NULL, kh_IdOpiekun int);
INSERT INTO dbo.kh__Kontrahent VALUES (1, 'ALFA', 'Alfa S.A.', 2), (2, 'BETA', 'Beta Sp. j.', 3), (3, 'GAMMA', 'Gamma', NULL), (4, 'DELTA', 'Delta s.c.', 2);
CREATE TABLE dbo.kh_CechaKh (ck_IdKhnt int NOT NULL, ck_IdCecha int NOT NULL, PRIMARY KEY (ck_IdKhnt, ck_IdCecha));
INSERT INTO dbo.kh_CechaKh VALUES (1, 1), (2, 2), (4, 3);

CREATE TABLE dbo.sl_GrupaTw (grt_Id int PRIMARY KEY, grt_Nazwa varchar(50) NOT NULL);
INSERT INTO dbo.sl_GrupaTw VALUES (1, 'Napoje'), (2, 'Słodycze'), (3, 'Chemia');
CREATE TABLE dbo.sl_CechaTw (ctw_Id int PRIMARY KEY, ctw_Nazwa varchar(50) NOT NULL);
INSERT INTO dbo.sl_CechaTw VALUES (1, 'Promocja'), (2, 'Wycofany');

CREATE TABLE dbo.pd_RozszerzeniaUzytkownika (ru_Id uuid PRIMARY KEY, ru_Nazwa varchar(100), ru_Opis varchar(255), ru_WersjaZainstalowania varchar(20),
    ru_WersjaRozszerzenia varchar(20), ru_SkryptPrzedKonwersja bytea, ru_SkryptPoKonwersji bytea);
CREATE TABLE dbo.gt_Definicja (gtd_ObiektId int PRIMARY KEY, gtd_Definicja bytea);
INSERT INTO dbo.gt_Definicja VALUES (1, convert_to('GT F9 definition, as GT installed it', 'UTF8'));
CREATE TABLE dbo.gt_Transformacja (gtt_ObiektId int PRIMARY KEY, gtt_Transformacja bytea);
INSERT INTO dbo.gt_Transformacja VALUES (1, convert_to('GT F9 transformation, as GT installed it', 'UTF8'));
-- GT's list filters: one for the list and a copy for each GT user.
CREATE TABLE dbo.gt_FiltrListy (fl_Id serial PRIMARY KEY, fl_Nazwa varchar(100) NOT NULL, fl_IdUzytkownika int, fl_Warunek text NOT NULL);

-- GT's original procedures, as the program's versioned scripts alter them.
INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES ('spdok_listazamowien', $p$CREATE PROCEDURE spDok_ListaZamowien
    @DataOd datetime,
    @DataDo datetime
AS
SELECT d.dok_Id, d.dok_NrPelny, d.dok_DataWyst, d.dok_PlatnikId, d.dok_WystawilId
FROM dbo.dok__Dokument d
WHERE d.dok_Typ IN (15, 16) AND d.dok_DataWyst BETWEEN @DataOd AND @DataDo$p$);
INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES ('spdok_listafaktur', $p$CREATE PROCEDURE spDok_ListaFaktur
    @DataOd datetime,
    @DataDo datetime
AS
SELECT d.dok_Id, d.dok_NrPelny, d.dok_DataWyst, d.dok_PlatnikId, d.dok_WystawilId, d.dok_WartBrutto
FROM dbo.dok__Dokument d
WHERE d.dok_Typ IN (1, 2, 6, 7) AND d.dok_DataWyst BETWEEN @DataOd AND @DataDo$p$);
INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES ('spzest_sprzedaz', $p$CREATE PROCEDURE spZest_Sprzedaz
    @DataOd datetime,
    @DataDo datetime
AS
SELECT d.dok_Id, d.dok_NrPelny, d.dok_DataWyst, d.dok_PlatnikId, d.dok_WystawilId, d.dok_WartNetto
FROM dbo.dok__Dokument d
WHERE d.dok_Typ IN (2, 6) AND d.dok_DataWyst BETWEEN @DataOd AND @DataDo$p$);
INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES ('sprozr_naleznosci', $p$CREATE PROCEDURE spRozr_Naleznosci
    @DataOd datetime,
    @DataDo datetime
AS
SELECT d.dok_Id, d.dok_NrPelny, d.dok_DataWyst, d.dok_PlatnikId, d.dok_WystawilId, d.dok_DoZaplaty
FROM dbo.dok__Dokument d
WHERE d.dok_Typ IN (2, 6) AND d.dok_DataWyst BETWEEN @DataOd AND @DataDo$p$);
INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES ('spsub_inftwruch', $p$CREATE PROCEDURE spSub_InfTwRuch
    @TowarId int
AS
SELECT d.dok_Id, d.dok_NrPelny, d.dok_DataWyst, d.dok_Typ, p.ob_Ilosc, ISNULL(h.adrh_nazwa,'') AS adrh_nazwa
FROM dbo.dok_Pozycja p JOIN dbo.dok__Dokument d ON d.dok_Id = p.ob_DokHanId
LEFT JOIN dbo.adr_Historia h ON h.adrh_Id = d.dok_PlatnikAdreshId
WHERE p.ob_TowId = @TowarId$p$);
INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES ('spsub_inftwruchokres', $p$CREATE PROCEDURE spSub_InfTwRuchOkres
    @TowarId int,
    @DataOd datetime,
    @DataDo datetime
AS
SELECT d.dok_Id, d.dok_NrPelny, d.dok_DataWyst, d.dok_Typ, p.ob_Ilosc, ISNULL(h.adrh_nazwa,'') AS adrh_nazwa
FROM dbo.dok_Pozycja p JOIN dbo.dok__Dokument d ON d.dok_Id = p.ob_DokHanId
LEFT JOIN dbo.adr_Historia h ON h.adrh_Id = d.dok_PlatnikAdreshId
WHERE p.ob_TowId = @TowarId AND d.dok_DataWyst BETWEEN @DataOd AND @DataDo$p$);
INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES ('spsub_infkhdokumenty', $p$CREATE PROCEDURE spSub_InfKhDokumenty
    @DataOd datetime,
    @DataDo datetime
AS
SELECT d.dok_Id, d.dok_NrPelny, d.dok_DataWyst, d.dok_PlatnikId, d.dok_WystawilId
FROM dbo.dok__Dokument d
WHERE d.dok_Typ IN (1, 2, 6, 7, 10, 11, 15, 16) AND d.dok_DataWyst BETWEEN @DataOd AND @DataDo$p$);
INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES ('spdok_listamagazynowych', $p$CREATE PROCEDURE spDok_ListaMagazynowych
    @DataOd datetime,
    @DataDo datetime
AS
SELECT d.dok_Id, d.dok_NrPelny, d.dok_DataWyst, d.dok_PlatnikId, d.dok_WystawilId
FROM dbo.dok__Dokument d
WHERE d.dok_Typ IN (10, 11, 12, 13, 35, 36) AND d.dok_DataWyst BETWEEN @DataOd AND @DataDo$p$);
INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES ('spkh_listakontrahentow', $p$CREATE PROCEDURE spKh_ListaKontrahentow
AS
SELECT k.kh_Id, k.kh_Symbol, k.kh_Nazwa, k.kh_IdOpiekun
FROM dbo.kh__Kontrahent k$p$);
INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES ('sptw_listatowarow', $p$CREATE PROCEDURE spTw_ListaTowarow
    @GrupaId int = NULL
AS
SELECT t.tw_Id, t.tw_Symbol, t.tw_Nazwa, t.tw_IdGrupa
FROM dbo.tw__Towar t
WHERE (@GrupaId IS NULL OR t.tw_IdGrupa = @GrupaId)$p$);
INSERT INTO sys.procedury_zastepcze (nazwa, definicja) VALUES ('sptw_instynkt', $p$CREATE PROCEDURE spTw_Instynkt
    @GrupaId int = NULL
AS
SELECT t.tw_Id, t.tw_Symbol, t.tw_Nazwa, t.tw_IdGrupa, t.tw_Cena
FROM dbo.tw__Towar t
WHERE (@GrupaId IS NULL OR t.tw_IdGrupa = @GrupaId)$p$);
