-- Head-office database of the stand-in: the tables that the terminals' queries read, with a few rows each.

create table dbo_articles (
art_code nvarchar(20) NOT NULL PRIMARY KEY,
art_ref nvarchar(50),
far_code nvarchar(10),
art_lib nvarchar(100),
xxx_pdaop int,
xxx_pdatyp int,
sfa_code nvarchar(10)
);

create table spec10_lst_niveau (
id_niveau int NOT NULL PRIMARY KEY,
leniveau nvarchar(50)
);

create table spec10_lst_marque (
id_marque int NOT NULL PRIMARY KEY,
lamarque nvarchar(50),
code_metier nvarchar(10)
);

create table spec10_lst_type (
id_type int NOT NULL PRIMARY KEY,
letype nvarchar(50)
);

create table spec10_lst_raison (
id_raison int NOT NULL PRIMARY KEY,
laraison nvarchar(100)
);

create table spec10_lst_annee (
id_annee int NOT NULL PRIMARY KEY,
lannee nvarchar(4)
);

create table spec13_metiers (
code_metier nvarchar(10) NOT NULL PRIMARY KEY,
libelle_metier nvarchar(50),
lst_far_code nvarchar(200),
sql_metier nvarchar(500)
);

create table spec13_lst_libelle (
id_libelle int NOT NULL PRIMARY KEY,
code_liste nvarchar(20),
libelle nvarchar(100)
);

create table spec13_libelle_obs (
id_libobs int NOT NULL PRIMARY KEY,
art_code nvarchar(20),
far_code nvarchar(10),
libelle nvarchar(255)
);

create table spec13_lst_sfamille (
id_sousfamille nvarchar(10) NOT NULL PRIMARY KEY,
libelle nvarchar(100),
code_metier nvarchar(10),
xxx_pdatyp int,
xxx_pdaop int
);

create table dbo_spec06_bv_l_invent (
id_l_invent INTEGER PRIMARY KEY,
codeclient nvarchar(20),
code_adresse nvarchar(10),
num_ext nvarchar(20),
batiment nvarchar(100),
niveau nvarchar(50),
localisation nvarchar(100),
marque nvarchar(50),
mise_en_service int,
type nvarchar(20),
agent_ext nvarchar(50),
epreuve_dch nvarchar(20),
remplacement int,
observations nvarchar(4000),
site_rupture nvarchar(50),
date_der_ver datetime,
nom_tech nvarchar(50),
CBAR nvarchar(50),
verifie bit,
raison_non_verif nvarchar(100),
recap_interventions nvarchar(4000),
riaplusdefavorise nvarchar(20),
riamanopresent nvarchar(20),
riaerp nvarchar(20),
riasecondteste nvarchar(20),
controleok bit,
installationbonfonctionnement bit,
devisremiseenetat bit,
installationconforme bit,
informationecartreglementaire nvarchar(4000),
designation nvarchar(100),
reference nvarchar(50),
technologie nvarchar(50),
controlesigdefautbatt nvarchar(50),
controlesigdefautsecteur nvarchar(50),
controlesigdefautalarme nvarchar(50),
pcfok bit,
pcfokobs nvarchar(100),
poigneeok bit,
poigneeokobs nvarchar(100),
gacheok bit,
gacheokobs nvarchar(100),
groomok bit,
groomokobs nvarchar(100),
estsdnc bit,
estpcf bit,
ameneeairnaturelle nvarchar(100),
extractionfumeenaturelle nvarchar(100),
est_enfant bit,
id_parent nvarchar(20),
id_unique nvarchar(50),
presence_grille bit,
presence_casemat bit,
presence_bantivandale bit,
cs_antibellier bit,
cs_pastraversant bit,
cs_robinetpurgeair bit,
cs_robinetvidange bit,
cs_raccordalim nvarchar(50),
cs_situeexterieur bit,
cs_situemoins3m bit,
cs_hauteur080a150 bit,
cs_incline45degres bit,
cs_situemoins60mpi bit,
cs_presencebouchon bit,
cs_presencechainette bit,
cs_presencepanneau bit,
cs_statiqueepreuve nvarchar(20),
cs_statiqueservice nvarchar(20),
cs_dyndebitmin nvarchar(20),
cs_dynpertemaxi nvarchar(20),
cs_dynpressionminidefav nvarchar(20),
cs_dynpressionraccord nvarchar(20),
cs_pimanoeuvrerobinets bit,
nbpt40s int,
nbpt40d int,
nbpt65s int,
nbpt65d int,
nbpe40s int,
nbpe40d int,
nbpe65s int,
nbpe65d int,
raison_devis nvarchar(100),
dateprestation datetime,
pression_statique nvarchar(20),
pression_dynamique nvarchar(20),
ria_type nvarchar(20),
ria_dif bit,
ria_tuyau bit,
ria_vanne bit,
ria_axe nvarchar(20),
ria_mano nvarchar(20),
pression_simultane nvarchar(20),
ria_pressionnm bit,
code_docref nvarchar(50),
bathab nvarchar(100),
batcdt nvarchar(100),
erp_type1 nvarchar(50),
erp_type2 nvarchar(50),
cat_erp nvarchar(50),
cat_igh nvarchar(50),
registre_vise bit
);

create table dbo_TIERS (
pcf_code nvarchar(20) NOT NULL PRIMARY KEY,
pcf_rs nvarchar(100),
pcf_rue nvarchar(100),
pcf_comp nvarchar(100),
pcf_cp nvarchar(10),
pcf_ville nvarchar(50),
pcf_tel1 nvarchar(20),
pcf_tel2 nvarchar(20),
pcf_fax nvarchar(20),
pcf_email nvarchar(100),
xxx_41r4 bit,
xxx_45r5 bit,
xxx_42dr4 datetime,
xxx_46dr5 datetime,
xxx_44dq4 datetime,
xxx_48dq5 datetime,
pcf_dtcree datetime,
pcf_dtmaj datetime,
xxx_bloque bit
);

create table dbo_ADRESSES (
adr_tbl nvarchar(3),
adr_code nvarchar(20),
adr_numero nvarchar(3),
adr_rs nvarchar(100),
adr_rue nvarchar(100),
adr_comp nvarchar(100),
adr_cp nvarchar(10),
adr_ville nvarchar(50),
adr_tel1 nvarchar(20),
adr_tel2 nvarchar(20),
adr_fax nvarchar(20),
adr_email nvarchar(100),
adr_title nvarchar(50),
adr_rs2 nvarchar(100),
adr_url nvarchar(100),
adr_memo nvarchar(4000),
adr_npai bit
);

create table locks (
codeclient nvarchar(20),
code_adresse nvarchar(10),
code_metier nvarchar(10),
imei nvarchar(50),
date_lock nvarchar(20),
primary key (codeclient, code_adresse, code_metier)
);

insert into spec13_metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('TOUS', 'Tous métiers', '', '1=1');
insert into spec13_metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('EXT', 'Extincteurs', 'EXT', 'rtrim(art.far_code)=''EXT''');
insert into spec13_metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('BAES', 'Eclairage de sécurité', 'BAES', 'rtrim(art.far_code)=''BAES''');
insert into spec13_metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('RIA', 'Robinets incendie armés', 'RIA', 'rtrim(art.far_code)=''RIA''');
insert into spec13_metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('SDN', 'Désenfumage naturel', 'SDN', 'rtrim(art.far_code)=''SDN''');
insert into spec13_metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('SDH', 'Désenfumage mécanique', 'SDH', 'rtrim(art.far_code)=''SDH''');
insert into spec13_metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('PCF', 'Portes coupe-feu', 'PCF', 'rtrim(art.far_code)=''PCF''');
insert into spec13_metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('PLAN', 'Plans', 'PLAN', 'rtrim(art.far_code)=''PLAN''');
insert into spec13_metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('CS', 'Colonnes sèches', 'CS', 'rtrim(art.far_code)=''CS''');
insert into spec13_lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('EXTP', 'Poudre', 'EXT', 1, 0);
insert into spec13_lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('EXTE', 'Eau', 'EXT', 1, 0);
insert into spec13_lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('EXTO', 'Opérations extincteurs', 'EXT', 0, 1);
insert into spec13_lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('RIAT', 'Robinets', 'RIA', 1, 0);
insert into spec13_lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('RIAO', 'Opérations RIA', 'RIA', 0, 1);
insert into spec13_lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('CST', 'Colonnes', 'CS', 1, 0);
insert into spec13_lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('CSO', 'Opérations colonnes', 'CS', 0, 1);
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('EXP6', 'P6', 'EXT', 'Extincteur poudre 6 kg', 0, 1, 'EXTP');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('EXE6', 'E6', 'EXT', 'Extincteur eau 6 L', 0, 1, 'EXTE');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('OPEXTVER', 'VER', 'EXT', 'Vérification extincteur', 1, 0, 'EXTO');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('OPEXTREC', 'REC', 'EXT', 'Recharge extincteur', 1, 0, 'EXTO');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('BAESEVAC', 'BEV', 'BAES', 'Bloc d''évacuation', 0, 1, '');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('OPBAESCTL', 'BCT', 'BAES', 'Contrôle bloc', 1, 0, '');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('RIA25', 'R25', 'RIA', 'RIA DN 25', 0, 1, 'RIAT');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('OPRIACTL', 'RCT', 'RIA', 'Contrôle RIA', 1, 0, 'RIAO');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('SDNEXU', 'EXU', 'SDN', 'Exutoire', 0, 1, '');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('SDHVOL', 'VOL', 'SDH', 'Volet de désenfumage', 0, 1, '');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('PCFPORTE', 'PTE', 'PCF', 'Porte coupe-feu', 0, 1, '');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('PLANEVAC', 'PEV', 'PLAN', 'Plan d''évacuation', 0, 1, '');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('CSCOL', 'COL', 'CS', 'Colonne sèche', 0, 1, 'CST');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('ZCS-RALIM65', 'RA65', 'CS', 'Raccord d''alimentation 2x65', 0, 1, 'CST');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('OPCSESS', 'ESS', 'CS', 'Essai colonne', 1, 0, 'CSO');
insert into spec10_lst_niveau (id_niveau, leniveau) VALUES (1, 'Sous-sol');
insert into spec10_lst_niveau (id_niveau, leniveau) VALUES (2, 'RDC');
insert into spec10_lst_niveau (id_niveau, leniveau) VALUES (3, '1er étage');
insert into spec10_lst_marque (id_marque, lamarque, code_metier) VALUES (1, 'Ignifex', 'EXT');
insert into spec10_lst_marque (id_marque, lamarque, code_metier) VALUES (2, 'Lumivex', 'BAES');
insert into spec10_lst_marque (id_marque, lamarque, code_metier) VALUES (3, 'Autre', '*');
insert into spec10_lst_type (id_type, letype) VALUES (1, 'Poudre');
insert into spec10_lst_type (id_type, letype) VALUES (2, 'Eau pulvérisée');
insert into spec10_lst_type (id_type, letype) VALUES (3, 'CO2');
insert into spec10_lst_raison (id_raison, laraison) VALUES (1, 'Local fermé');
insert into spec10_lst_raison (id_raison, laraison) VALUES (2, 'Matériel absent');
insert into spec10_lst_annee (id_annee, lannee) VALUES (1, '2020');
insert into spec10_lst_annee (id_annee, lannee) VALUES (2, '2021');
insert into spec10_lst_annee (id_annee, lannee) VALUES (3, '2022');
insert into spec10_lst_annee (id_annee, lannee) VALUES (4, '2023');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) VALUES (1, 'LOC', 'Hall d''entrée');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) VALUES (2, 'LOC', 'Couloir');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) VALUES (3, 'RESDEV', 'Matériel hors service');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) VALUES (4, 'BATHAB', 'Habitation 3e famille');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) VALUES (5, 'BATCDT', 'Bureaux');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) VALUES (6, 'ERPTYPE', 'W');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) VALUES (7, 'CATERP', '5e catégorie');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) VALUES (8, 'CATIGH', 'GHW');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) VALUES (9, 'ECAREGEXT', 'Signalétique absente');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) VALUES (10, 'PCFOKOBS', 'Ferme-porte à régler');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) VALUES (11, 'CSD', 'Fonctionne');
insert into spec13_libelle_obs (id_libobs, art_code, far_code, libelle) VALUES (1, NULL, 'EXT', 'Pression insuffisante');
insert into spec13_libelle_obs (id_libobs, art_code, far_code, libelle) VALUES (2, 'EXP6', 'EXT', 'Goupille absente');
insert into dbo_articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) values ('EXCO2', 'CO2', 'EXT', 'Extincteur CO2 2 kg', 0, 1, 'EXTP');
insert into spec10_lst_niveau (id_niveau, leniveau) values (4, '2e étage');
insert into spec10_lst_marque (id_marque, lamarque, code_metier) values (4, 'Hydrosec', 'RIA');
insert into spec10_lst_type (id_type, letype) values (4, 'Mousse');
insert into spec10_lst_raison (id_raison, laraison) values (3, 'Accès refusé');
insert into spec10_lst_annee (id_annee, lannee) values (5, '2024');
insert into spec13_lst_libelle (id_libelle, code_liste, libelle) values (12, 'LOC', 'Cuisine');
insert into spec13_libelle_obs (id_libobs, art_code, far_code, libelle) values (3, 'EXCO2', 'EXT', 'Pavillon fendu');
insert into spec13_lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) values ('BAEST', 'Blocs', 'BAES', 1, 0);

insert into dbo_TIERS (pcf_code, pcf_rs, pcf_rue, pcf_comp, pcf_cp, pcf_ville, pcf_tel1, pcf_tel2, pcf_fax, pcf_email, xxx_41r4, xxx_45r5, xxx_42dr4, pcf_dtcree, pcf_dtmaj, xxx_bloque) values
 ('41100001', 'Boulangerie Martin', '4 place du Marché', '', '69002', 'Lyon', '0400000001', '', '', 'martin@client.example', 1, 0, '2024-03-01 00:00:00', '2019-05-02 00:00:00', '2024-03-01 00:00:00', 0),
 ('41100002', 'Société Exemple', '1 rue des Lilas', '', '75001', 'Paris', '0100000000', '', '', 'contact@client.example', 1, 0, NULL, '2018-01-10 00:00:00', '2023-11-20 00:00:00', 0),
 ('41100003', 'Garage du Centre', '12 avenue Foch', '', '13001', 'Marseille', '0400000003', '', '', 'garage@client.example', 0, 0, NULL, '2020-09-14 00:00:00', '2024-02-02 00:00:00', 1);
insert into dbo_ADRESSES (adr_tbl, adr_code, adr_numero, adr_rs, adr_rue, adr_comp, adr_cp, adr_ville, adr_tel1, adr_tel2, adr_fax, adr_email, adr_title, adr_rs2, adr_url, adr_memo, adr_npai) values
 ('PCF', '41100001', '001', 'Boulangerie Martin', '4 place du Marché', '', '69002', 'Lyon', '0400000001', '', '', '', 'Magasin', 'Boutique', '', '', 0),
 ('PCF', '41100001', '002', 'Boulangerie Martin', '9 rue Neuve', 'Fournil', '69002', 'Lyon', '0400000002', '', '', '', 'Atelier', 'Fournil', '', '', 0),
 ('PCF', '41100001', '003', 'Boulangerie Martin', '1 impasse Vieille', '', '69003', 'Lyon', '', '', '', '', 'Ancien dépôt', 'Dépôt', '', 'Adresse n''existant plus', 1),
 ('PCF', '41100002', '001', 'Société Exemple', '1 rue des Lilas', 'Bâtiment A', '75001', 'Paris', '0100000000', '', '', 'site@client.example', 'Siège', 'Entrepôt', '', '', 0),
 ('PCF', '41100003', '001', 'Garage du Centre', '12 avenue Foch', '', '13001', 'Marseille', '0400000003', '', '', '', 'Atelier', 'Garage', '', '', 0);
insert into dbo_spec06_bv_l_invent (id_l_invent, codeclient, code_adresse, num_ext, batiment, niveau, localisation, marque, mise_en_service, type, verifie, est_enfant, date_der_ver, nom_tech, CBAR, id_unique) values
 (1001, '41100001', '001', '1', 'Magasin', 'RDC', 'Hall d''entrée', 'Ignifex', 2019, 'EXP6', 0, 0, '2023-03-02 00:00:00', 'Durand', 'CB1001', 'L1001'),
 (1002, '41100001', '001', '2', 'Magasin', 'RDC', 'Cuisine', 'Ignifex', 2021, 'EXCO2', 0, 0, '2023-03-02 00:00:00', 'Durand', 'CB1002', 'L1002'),
 (1003, '41100001', '001', '3', 'Magasin', 'RDC', 'Couloir', 'Lumivex', 2020, 'BAESEVAC', 0, 0, '2023-03-02 00:00:00', 'Durand', 'CB1003', 'L1003'),
 (1004, '41100001', '002', '1', 'Fournil', 'Sous-sol', 'Couloir', 'Ignifex', 2018, 'EXE6', 0, 0, '2023-03-02 00:00:00', 'Durand', 'CB1004', 'L1004'),
 (1005, '41100003', '001', '1', 'Atelier', 'RDC', 'Hall d''entrée', 'Ignifex', 2017, 'EXP6', 0, 0, '2023-06-12 00:00:00', 'Petit', 'CB1005', 'L1005');
