INSERT INTO metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('TOUS', 'Tous métiers', '', '1=1')
GO
INSERT INTO metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('EXT', 'Extincteurs', 'EXT', 'rtrim(art.far_code)=''EXT''')
GO
INSERT INTO metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('BAES', 'Eclairage de sécurité', 'BAES', 'rtrim(art.far_code)=''BAES''')
GO
INSERT INTO metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('RIA', 'Robinets incendie armés', 'RIA', 'rtrim(art.far_code)=''RIA''')
GO
INSERT INTO metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('SDN', 'Désenfumage naturel', 'SDN', 'rtrim(art.far_code)=''SDN''')
GO
INSERT INTO metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('SDH', 'Désenfumage mécanique', 'SDH', 'rtrim(art.far_code)=''SDH''')
GO
INSERT INTO metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('PCF', 'Portes coupe-feu', 'PCF', 'rtrim(art.far_code)=''PCF''')
GO
INSERT INTO metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('PLAN', 'Plans', 'PLAN', 'rtrim(art.far_code)=''PLAN''')
GO
INSERT INTO metiers (code_metier, libelle_metier, lst_far_code, sql_metier) VALUES ('CS', 'Colonnes sèches', 'CS', 'rtrim(art.far_code)=''CS''')
GO
INSERT INTO lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('EXTP', 'Poudre', 'EXT', 1, 0)
GO
INSERT INTO lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('EXTE', 'Eau', 'EXT', 1, 0)
GO
INSERT INTO lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('EXTO', 'Opérations extincteurs', 'EXT', 0, 1)
GO
INSERT INTO lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('RIAT', 'Robinets', 'RIA', 1, 0)
GO
INSERT INTO lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('RIAO', 'Opérations RIA', 'RIA', 0, 1)
GO
INSERT INTO lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('CST', 'Colonnes', 'CS', 1, 0)
GO
INSERT INTO lst_sfamille (id_sousfamille, libelle, code_metier, xxx_pdatyp, xxx_pdaop) VALUES ('CSO', 'Opérations colonnes', 'CS', 0, 1)
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('EXP6', 'P6', 'EXT', 'Extincteur poudre 6 kg', 0, 1, 'EXTP')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('EXE6', 'E6', 'EXT', 'Extincteur eau 6 L', 0, 1, 'EXTE')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('OPEXTVER', 'VER', 'EXT', 'Vérification extincteur', 1, 0, 'EXTO')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('OPEXTREC', 'REC', 'EXT', 'Recharge extincteur', 1, 0, 'EXTO')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('BAESEVAC', 'BEV', 'BAES', 'Bloc d''évacuation', 0, 1, '')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('OPBAESCTL', 'BCT', 'BAES', 'Contrôle bloc', 1, 0, '')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('RIA25', 'R25', 'RIA', 'RIA DN 25', 0, 1, 'RIAT')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('OPRIACTL', 'RCT', 'RIA', 'Contrôle RIA', 1, 0, 'RIAO')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('SDNEXU', 'EXU', 'SDN', 'Exutoire', 0, 1, '')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('SDHVOL', 'VOL', 'SDH', 'Volet de désenfumage', 0, 1, '')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('PCFPORTE', 'PTE', 'PCF', 'Porte coupe-feu', 0, 1, '')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('PLANEVAC', 'PEV', 'PLAN', 'Plan d''évacuation', 0, 1, '')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('CSCOL', 'COL', 'CS', 'Colonne sèche', 0, 1, 'CST')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('ZCS-RALIM65', 'RA65', 'CS', 'Raccord d''alimentation 2x65', 0, 1, 'CST')
GO
INSERT INTO articles (art_code, art_ref, far_code, art_lib, xxx_pdaop, xxx_pdatyp, sfa_code) VALUES ('OPCSESS', 'ESS', 'CS', 'Essai colonne', 1, 0, 'CSO')
GO
INSERT INTO lst_niveau (id_niveau, leniveau) VALUES (1, 'Sous-sol')
GO
INSERT INTO lst_niveau (id_niveau, leniveau) VALUES (2, 'RDC')
GO
INSERT INTO lst_niveau (id_niveau, leniveau) VALUES (3, '1er étage')
GO
INSERT INTO lst_marque (id_marque, lamarque, code_metier) VALUES (1, 'Ignifex', 'EXT')
GO
INSERT INTO lst_marque (id_marque, lamarque, code_metier) VALUES (2, 'Lumivex', 'BAES')
GO
INSERT INTO lst_marque (id_marque, lamarque, code_metier) VALUES (3, 'Autre', '*')
GO
INSERT INTO lst_type (id_type, letype) VALUES (1, 'Poudre')
GO
INSERT INTO lst_type (id_type, letype) VALUES (2, 'Eau pulvérisée')
GO
INSERT INTO lst_type (id_type, letype) VALUES (3, 'CO2')
GO
INSERT INTO lst_raison (id_raison, laraison) VALUES (1, 'Local fermé')
GO
INSERT INTO lst_raison (id_raison, laraison) VALUES (2, 'Matériel absent')
GO
INSERT INTO lst_annee (id_annee, lannee) VALUES (1, '2020')
GO
INSERT INTO lst_annee (id_annee, lannee) VALUES (2, '2021')
GO
INSERT INTO lst_annee (id_annee, lannee) VALUES (3, '2022')
GO
INSERT INTO lst_annee (id_annee, lannee) VALUES (4, '2023')
GO
INSERT INTO lst_libelle (id_libelle, code_liste, libelle) VALUES (1, 'LOC', 'Hall d''entrée')
GO
INSERT INTO lst_libelle (id_libelle, code_liste, libelle) VALUES (2, 'LOC', 'Couloir')
GO
INSERT INTO lst_libelle (id_libelle, code_liste, libelle) VALUES (3, 'RESDEV', 'Matériel hors service')
GO
INSERT INTO lst_libelle (id_libelle, code_liste, libelle) VALUES (4, 'BATHAB', 'Habitation 3e famille')
GO
INSERT INTO lst_libelle (id_libelle, code_liste, libelle) VALUES (5, 'BATCDT', 'Bureaux')
GO
INSERT INTO lst_libelle (id_libelle, code_liste, libelle) VALUES (6, 'ERPTYPE', 'W')
GO
INSERT INTO lst_libelle (id_libelle, code_liste, libelle) VALUES (7, 'CATERP', '5e catégorie')
GO
INSERT INTO lst_libelle (id_libelle, code_liste, libelle) VALUES (8, 'CATIGH', 'GHW')
GO
INSERT INTO lst_libelle (id_libelle, code_liste, libelle) VALUES (9, 'ECAREGEXT', 'Signalétique absente')
GO
INSERT INTO lst_libelle (id_libelle, code_liste, libelle) VALUES (10, 'PCFOKOBS', 'Ferme-porte à régler')
GO
INSERT INTO lst_libelle (id_libelle, code_liste, libelle) VALUES (11, 'CSD', 'Fonctionne')
GO
INSERT INTO lst_libelle_obs (id_libobs, art_code, far_code, libelle) VALUES (1, NULL, 'EXT', 'Pression insuffisante')
GO
INSERT INTO lst_libelle_obs (id_libobs, art_code, far_code, libelle) VALUES (2, 'EXP6', 'EXT', 'Goupille absente')
GO
INSERT INTO tiers (pcf_code, pcf_rs, pcf_rue, pcf_comp, pcf_cp, pcf_ville, pcf_tel1, pcf_tel2, pcf_fax, pcf_email, xxx_41r4, xxx_45r5) VALUES ('41100002', 'Société Exemple', '1 rue des Lilas', '', '75001', 'Paris', '0100000000', '', '', 'contact@client.example', 1, 0)
GO
INSERT INTO adresses (adr_tbl, adr_code, adr_numero, adr_rs, adr_rue, adr_comp, adr_cp, adr_ville, adr_tel1, adr_tel2, adr_fax, adr_email, adr_title, adr_rs2, adr_url, adr_memo) VALUES ('PCF', '41100002', '001', 'Société Exemple', '1 rue des Lilas', 'Bâtiment A', '75001', 'Paris', '0100000000', '', '', 'site@client.example', 'Siège', 'Entrepôt', '', '')
GO
INSERT INTO dossiertech (codeclient, code_adresse, statut_dossier, date_statut, code_metier, code_docref, installationbonfonctionnement, installationconforme) VALUES ('41100002', '001', 'PENDING', '2024-01-15 09:00:00', 'EXT', '', 1, 1)
GO
INSERT INTO bvlinvent (codeclient, code_adresse, num_ext, batiment, niveau, localisation, marque, mise_en_service, type, verifie, est_enfant, date_der_ver) VALUES ('41100002', '001', '1', 'A', 'RDC', 'Hall d''entrée', 'Ignifex', 2020, 'EXP6', 0, 0, '2023-01-10 00:00:00')
GO
INSERT INTO bvlinvent (codeclient, code_adresse, num_ext, batiment, niveau, localisation, marque, mise_en_service, type, verifie, est_enfant, date_der_ver) VALUES ('41100002', '001', '2', 'A', '1er étage', 'Couloir', 'Ignifex', 2021, 'EXE6', 0, 0, '2023-01-10 00:00:00')
GO
INSERT INTO bvlinvent (codeclient, code_adresse, num_ext, batiment, niveau, localisation, marque, mise_en_service, type, verifie, est_enfant, date_der_ver) VALUES ('41100002', '001', '3', 'A', 'RDC', 'Couloir', 'Lumivex', 2022, 'BAESEVAC', 0, 0, '2023-01-10 00:00:00')
