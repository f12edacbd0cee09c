CREATE TABLE paramtech (
id_param int NOT NULL PRIMARY KEY,
idsociete int,
majbase datetime,
majdossiers datetime,
majrenvoiverif datetime,
password nvarchar(50),
no_integration bit,
onlycustomers nvarchar(500),
onlytoemail nvarchar(500)
)
GO
INSERT INTO paramtech (id_param, idsociete, no_integration) VALUES (1, 0, 0)
GO
CREATE TABLE dossiertech (
id_dossier int IDENTITY(1,1) NOT NULL PRIMARY KEY,
codeclient nvarchar(20),
code_adresse nvarchar(10),
statut_dossier nvarchar(20),
date_statut datetime,
code_metier nvarchar(10),
livraison bit,
code_docref nvarchar(50),
bathab nvarchar(100),
batcdt nvarchar(100),
erp_type1 nvarchar(50),
erp_type2 nvarchar(50),
cat_erp nvarchar(50),
cat_igh nvarchar(50),
registre_vise bit,
installationbonfonctionnement bit,
installationconforme bit,
informationecartreglementaire ntext,
devisremiseenetat bit,
modeintervention bit
)
GO
CREATE TABLE bvlinvent (
id_l_invent int IDENTITY(1,1) NOT NULL PRIMARY KEY,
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
observations ntext,
site_rupture nvarchar(50),
date_der_ver datetime,
nom_tech nvarchar(50),
cbar nvarchar(50),
verifie bit,
raison_non_verif nvarchar(100),
recap_interventions ntext,
riaplusdefavorise nvarchar(20),
riamanopresent nvarchar(20),
riaerp nvarchar(20),
riasecondteste nvarchar(20),
controleok bit,
installationbonfonctionnement bit,
devisremiseenetat bit,
installationconforme bit,
informationecartreglementaire ntext,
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
)
GO
CREATE TABLE intervention (
id_intervention int IDENTITY(1,1) NOT NULL PRIMARY KEY,
id_l_invent int,
art_code nvarchar(20),
quantity int
)
GO
CREATE TABLE tiers (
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
pcf_dtmaj datetime
)
GO
CREATE TABLE adresses (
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
adr_memo ntext
)
GO
CREATE TABLE articles (
art_code nvarchar(20) NOT NULL PRIMARY KEY,
art_ref nvarchar(50),
far_code nvarchar(10),
art_lib nvarchar(100),
xxx_pdaop int,
xxx_pdatyp int,
sfa_code nvarchar(10)
)
GO
CREATE TABLE metiers (
code_metier nvarchar(10) NOT NULL PRIMARY KEY,
libelle_metier nvarchar(50),
lst_far_code nvarchar(200),
sql_metier nvarchar(500)
)
GO
CREATE TABLE lst_niveau (
id_niveau int NOT NULL PRIMARY KEY,
leniveau nvarchar(50)
)
GO
CREATE TABLE lst_marque (
id_marque int NOT NULL PRIMARY KEY,
lamarque nvarchar(50),
code_metier nvarchar(10)
)
GO
CREATE TABLE lst_type (
id_type int NOT NULL PRIMARY KEY,
letype nvarchar(50)
)
GO
CREATE TABLE lst_raison (
id_raison int NOT NULL PRIMARY KEY,
laraison nvarchar(100)
)
GO
CREATE TABLE lst_annee (
id_annee int NOT NULL PRIMARY KEY,
lannee nvarchar(4)
)
GO
CREATE TABLE lst_libelle (
id_libelle int NOT NULL PRIMARY KEY,
code_liste nvarchar(20),
libelle nvarchar(100)
)
GO
CREATE TABLE lst_libelle_obs (
id_libobs int NOT NULL PRIMARY KEY,
art_code nvarchar(20),
far_code nvarchar(10),
libelle nvarchar(255)
)
GO
CREATE TABLE lst_sfamille (
id_sousfamille nvarchar(10) NOT NULL PRIMARY KEY,
libelle nvarchar(100),
code_metier nvarchar(10),
xxx_pdatyp int,
xxx_pdaop int
)
