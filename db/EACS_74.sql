-- EACS_74, the AC-074 database, in SQLite. Personnels holds every column that Form1's insert names,
-- with 1 persid, 2 name, 3 surname, 4 department, 90 IdentityNo and 104 PersPhoto, and the key in 0.
-- PersVoice, the other image column, comes last: Mono's DataGridView makes no column for a byte[]
-- field, and one before 90 would move the grid's column 90 off IdentityNo.
CREATE TABLE Personnels (
    id integer primary key,
    persid nvarchar(50),
    name nvarchar(50),
    surname nvarchar(50),
    department nvarchar(50),
    zaman1control int, zaman1start datetime, zaman1finish datetime, zaman2control int, zaman2start datetime, zaman2finish datetime,
    zaman3control int, zaman3start datetime, zaman3finish datetime, pazartesi bit, sali bit, carsamba bit,
    persembe bit, cuma bit, cumartesi bit, pazar bit, KartAta int, PersonelDelete int,
    IzinDurumu bit, IzinTarihi datetime, kartupdate int, YetkiUpdate int, kartrecord int, BirthDate datetime,
    BloodGroup nvarchar(50), sifre1 nvarchar(50), mobil nvarchar(50), phone nvarchar(50), SSK nvarchar(50), address nvarchar(50),
    apb nvarchar(50), voice nvarchar(50), sesdosyaismi nvarchar(50), IdentitySeri nvarchar(50), BirthPlace nvarchar(50), Identity_Seri_No nvarchar(50),
    MotherName nvarchar(50), MaritarStatus nvarchar(50), FatherName nvarchar(50), School nvarchar(50), E_Mail nvarchar(50), PlakaNo nvarchar(50),
    ZiyaretEdilen nvarchar(50), gate0 bit, gate1 bit, gate2 bit, gate3 bit, gate4 bit,
    gate5 bit, gate6 bit, gate7 bit, gate8 bit, gate9 bit, gate10 bit,
    gate11 bit, gate12 bit, gate13 bit, gate14 bit, gate15 bit, gate16 bit,
    gate17 bit, gate18 bit, gate19 bit, gate20 bit, gate21 bit, gate22 bit,
    gate23 bit, gate24 bit, gate25 bit, gate26 bit, gate27 bit, gate28 bit,
    gate29 bit, gate30 bit, gate31 bit, gate32 bit, gate33 bit, gate34 bit,
    gate35 bit, gate36 bit, gate37 bit, gate38 bit, gate39 bit, gate40 bit,
    gate41 bit,
    IdentityNo nvarchar(11),
    gate42 bit, gate43 bit, gate44 bit, gate45 bit, gate46 bit, gate47 bit,
    gate48 bit, gate49 bit, gate50 bit, gate51 bit, gate52 bit, gate53 bit,
    gate54 bit,
    PersPhoto image,
    gate55 bit, gate56 bit, gate57 bit, gate58 bit, gate59 bit, gate60 bit,
    gate61 bit, gate62 bit, gate63 bit, gate64 bit, gate65 bit, gate66 bit,
    gate67 bit, gate68 bit, gate69 bit, gate70 bit, gate71 bit, gate72 bit,
    gate73 bit, gate74 bit, gate75 bit, PersVoice image
);
CREATE TABLE Departments (department nvarchar(50), password nvarchar(50));
