-- Sample host data for the start program (not for the tests): one Liegenschaft with one Objekt, one drawing (ground
-- floor) with 3 rooms, 4 doors, 1 window and 1 lockable cupboard, 4 persons (one external, one left, one absent),
-- 2 companies. The key management data (t_schlm_*) is entered in the program.

insert into t_liegenschaft (liegid, wirtschaftskoerper, objekttyp, plz, ort, strasse, hausnr)
values ('100001', 'Verwaltung Nord', 'Bürogebäude', '80331', 'München', 'Musterstraße', '12');

insert into t_objekt (liegid, objid, bez, nutz) values ('100001', '0001', 'Hauptgebäude', 'Verwaltung');

insert into fmsproject (rkv_key, name) values ('1000010001EG00', 'Erdgeschoss');

-- RKV id: 100001 (Liegenschaft) 0001 (Objekt) EG00 (floor) + element.
insert into t_items_area (rkv_id, gewerk_id, name, attributes, dwg_pfad) values
('1000010001EG00R001', 49, 'Raum 0.01 Büro', 'RAUMBUCHNUMMER:0.01\nTUERSNR:E.001\nNUTZUNG:Büro\n', 'plaene/100001-0001-EG.xml'),
('1000010001EG00R002', 49, 'Raum 0.02 Flur', 'RAUMBUCHNUMMER:0.02\nTUERSNR:E.002\nNUTZUNG:Flur\n', 'plaene/100001-0001-EG.xml'),
('1000010001EG00R003', 49, 'Raum 0.03 Lager', 'RAUMBUCHNUMMER:0.03\nTUERSNR:E.003\nNUTZUNG:Lager\n', 'plaene/100001-0001-EG.xml'),
('1000010001EG00T001', 47, 'Tür 0.01', 'TUERNUMMER:0.01\nZU_RAUM_INNEN:1000010001EG00R001\nZU_RAUM_AUSSEN:1000010001EG00R002\n', 'plaene/100001-0001-EG.xml'),
('1000010001EG00T002', 47, 'Tür 0.02', 'TUERNUMMER:0.02\nZU_RAUM_INNEN:1000010001EG00R002\nZU_RAUM_AUSSEN:\n', 'plaene/100001-0001-EG.xml'),
('1000010001EG00T003', 47, 'Tür 0.03', 'TUERNUMMER:0.03\nZU_RAUM_INNEN:1000010001EG00R003\nZU_RAUM_AUSSEN:1000010001EG00R002\n', 'plaene/100001-0001-EG.xml'),
('1000010001EG00T004', 47, 'Tür 0.04', 'TUERNUMMER:0.04\nZU_RAUM_INNEN:1000010001EG00R003\nZU_RAUM_AUSSEN:1000010001EG00R001\n', 'plaene/100001-0001-EG.xml'),
('1000010001EG00F001', 46, 'Fenster 0.01', 'ZU_RAUM_INNEN:1000010001EG00R001\nZU_RAUM_AUSSEN:\n', 'plaene/100001-0001-EG.xml');

insert into rkv.t_items_point (rkv_id, gewerk_id, name, attributes, dwg_pfad)
values ('1000010001EG00M001', 63, 'Aktenschrank 0.01', 'ZU_RAUM_ID:1000010001EG00R001\n', 'plaene/100001-0001-EG.xml');

insert into t_fms_person (pnr, ident, vnam, fnam, dstnrzk, dstnrk, orgbez, email, eindat, ausdat, pensdt, abwvon, abwbis, dvernr) values
('0001001', 'Berger, Anna', 'Anna', 'Berger', 'FM', 'Facility Management', 'Gebäudeservice', 'anna.berger@example.org', '01.04.2015', null, null, null, null, 0),
('0001002', 'Huber, Thomas', 'Thomas', 'Huber', 'IT', 'Informationstechnik', 'IT-Betrieb', 'thomas.huber@example.org', '15.09.2018', null, null, '01.01.2024', '31.12.2099', 0),
('0001003', 'Keller, Jonas', 'Jonas', 'Keller', 'VW', 'Verwaltung', 'Personal', 'jonas.keller@example.org', '01.02.2010', '31.12.2022', null, null, null, 0),
('9000004', 'Schmid, Lena', 'Lena', 'Schmid', 'EXT', 'Reinigung (extern)', 'Fremdfirma', null, '01.06.2023', null, null, null, null, 1);

insert into t_telvz_vwmitarbeitererw (id, email) values
('1001', 'anna.berger@example.org'), ('1002', 'thomas.huber@example.org'), ('1003', 'jonas.keller@example.org');

insert into t_firmenverwaltung (firma, ort) values ('Schlüsseldienst Meier GmbH', 'München'), ('Sicherheitstechnik Roth KG', 'Augsburg');
