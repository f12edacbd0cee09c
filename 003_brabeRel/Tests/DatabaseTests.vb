Imports System.Data.SqlServerCe

''' <summary>
''' The local database on a file of its own in a temporary folder.
''' </summary>
Public Class DatabaseTests
    Implements IDisposable

    Private ReadOnly dossier As String = baseTemporaire()

    Public Sub Dispose() Implements IDisposable.Dispose
        fermer(dossier)
    End Sub

    <Fact>
    Public Sub CreateDatabase_FirstStart_HasTheSettingsRow()
        ' Before createDatabase, checkExistingDatabase must answer False, so the test needs a
        ' folder that holds no database file yet.
        Assert.False(SQLCE.checkExistingDatabase())
        Assert.True(SQLCE.createDatabase())
        Assert.True(SQLCE.checkExistingDatabase())
        ' The test opens dbShared itself before it runs any query against the newly created file.
        SQLCE.dbShared = New SqlCeConnection(SQLCE.connstrShared)
        SQLCE.dbShared.Open()
        ' A new database has exactly one settings row, id_param=1, and getIDSociete reads 0 from
        ' it. It has no dossiers yet.
        Assert.Equal(1L, CLng(executer("select count(*) from paramtech where id_param=1")))
        Assert.Equal(0, SQLCE.getIDSociete())
        Assert.Equal(0L, CLng(executer("select count(*) from dossiertech")))
    End Sub

    <Fact>
    Public Sub PopulateComboBox_ShowsLaffichageAndGivesLavaleur()
        ouvrirBase()
        Using f As New Form()
            Dim cb As New ComboBox()
            f.Controls.Add(cb)
            ' The query names its columns laffichage (the text shown) and lavaleur (the value).
            ' The combo sits on a form so that it has a BindingContext, which a data-bound
            ' ComboBox needs before it fills its items.
            SQLCE.populateComboBox(cb, "select rtrim(pcf_rs)+' ('+rtrim(pcf_code)+')' as laffichage, pcf_code as lavaleur from tiers order by pcf_rs")
            Assert.Equal(1, cb.Items.Count)
            ' rtrim strips the padding of both columns before they are joined. With a single tiers
            ' row, that row becomes the selected item.
            Assert.Equal("Société Exemple (41100002)", cb.Text)
            Assert.Equal("41100002", cb.SelectedValue.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub PopulateComboBoxManual_AddsAfterWhatIsThere()
        ouvrirBase()
        Dim cb As New ComboBox()
        ' With DISTINCT, the ORDER BY column must appear in the select list, which is why
        ' localisation is selected a second time beside its trimmed copy.
        SQLCE.populateComboBoxManual(cb, "select distinct rtrim(localisation) as laffichage, 0 as lavaleur,localisation from bvlinvent where codeclient='41100002' and code_adresse='001' order by localisation")
        SQLCE.populateComboBoxManual(cb, "select rtrim(libelle) as laffichage, 0 as lavaleur from lst_libelle where rtrim(code_liste)='LOC' order by libelle")
        ' The second call appends to the items that are already there instead of replacing them.
        ' That gives four MyListItem entries: the two places from bvlinvent, then the two from
        ' lst_libelle.
        Assert.Equal({"Couloir", "Hall d'entrée", "Couloir", "Hall d'entrée"}, cb.Items.Cast(Of MyListItem).Select(Function(i) i.Text).ToArray())
    End Sub

    <Fact>
    Public Sub Dossier_SavedThenLoaded()
        ouvrirBase()
        Dim d As New clsDossier()
        Assert.True(d.charger(1))
        Assert.Equal("41100002", d.codeClient)
        Assert.Equal(New Date(2024, 1, 15, 9, 0, 0), d.dateStatut)
        Assert.True(d.installationConforme)
        d.statutDossier = "OPENED"
        d.registreVise = True
        d.informationEcartReglementaire = "Porte d'accès bloquée"
        ' sauver returns True once the row is written.
        Assert.True(d.sauver())

        ' A second object loads the row again, so the asserts below check what was stored, not
        ' what d still holds in memory.
        Dim relu As New clsDossier()
        Assert.True(relu.charger(1))
        Assert.Equal("OPENED", relu.statutDossier)
        Assert.True(relu.registreVise)
        ' livraison was never set, so it comes back False.
        Assert.False(relu.livraison)
        Assert.Equal("Porte d'accès bloquée", relu.informationEcartReglementaire)
        ' charger on an id with no row returns False and does not throw.
        Assert.False(relu.charger(99))
    End Sub

    <Fact>
    Public Sub Materiel_NewThenSavedThenLoaded()
        ouvrirBase()
        Dim m As New clsMateriel()
        m.codeClient = "41100002"
        m.codeAdresse = "001"
        m.numeroExtincteur = "4"
        m.typeMateriel = "EXP6"
        m.localisation = "Hall d'entrée"
        m.miseEnService = 2023
        m.dateDerniereVerification = New Date(2024, 3, 1)
        ' sauverNouveau inserts the row and fills idLInvent. The seeded base holds three items, so
        ' the new one is expected to get 4.
        Assert.True(m.sauverNouveau())
        Assert.Equal(4L, m.idLInvent)

        m.verificationFaite = True
        m.observations = "Goupille d'origine"
        Assert.True(m.sauver())

        Dim relu As New clsMateriel()
        Assert.True(relu.charger(4))
        Assert.Equal("Hall d'entrée", relu.localisation)
        Assert.Equal(2023, relu.miseEnService)
        Assert.True(relu.verificationFaite)
        Assert.Equal("Goupille d'origine", relu.observations)
        Assert.Equal(New Date(2024, 3, 1), relu.dateDerniereVerification)
        ' sauverNouveau gives each new item an idUnique of 32 characters.
        Assert.Equal(32, relu.idUnique.Length)
        ' EXP6 is classed as an extinguisher (EXT), not as RIA.
        Assert.True(relu.getEstEXT(relu.typeMateriel))
        Assert.False(relu.getEstRIA(relu.typeMateriel))
    End Sub

    ' A flag saved as -1 counts as verifie=1; the trade's sql_metier keeps its own articles only.
    <Fact>
    Public Sub Adresse_CountsAndResetsItsEquipment()
        ouvrirBase()
        Dim a As New clsAdresse()
        Assert.True(a.charger("41100002", "001"))
        Assert.Equal("Paris", a.ville)
        Assert.Equal("Entrepôt", a.raisonSociale2)
        ' "TOUS" counts all three items at address 001, while "EXT" narrows the count to the two
        ' extinguishers.
        Assert.Equal(3L, a.getNbMateriels("TOUS"))
        Assert.Equal(2L, a.getNbMateriels("EXT"))

        Dim m As New clsMateriel()
        Assert.True(m.charger(1))
        m.verificationFaite = True
        Assert.True(m.sauver())
        ' Item 1 is an extinguisher, so verifying it raises the EXT count to 1 and leaves BAES at
        ' 0.
        Assert.Equal(1L, a.getNbMaterielsVerifies("EXT"))
        Assert.Equal(0L, a.getNbMaterielsVerifies("BAES"))

        ' After resetting the EXT flags, the "TOUS" count of 0 shows that no item at the address
        ' is still marked verified.
        a.updateStatutVerifieMateriels("EXT")
        Assert.Equal(0L, a.getNbMaterielsVerifies("TOUS"))
    End Sub

    <Fact>
    Public Sub UpdateDatabaseStructure_AddsWhatAnOlderBaseLacks()
        ' This builds a bare file with only an old, partial paramtech table, without
        ' createDatabase, so updateDatabaseStructure has to add what is missing.
        Call New SqlCeEngine(SQLCE.connstrShared).CreateDatabase()
        SQLCE.dbShared = New SqlCeConnection(SQLCE.connstrShared)
        SQLCE.dbShared.Open()
        executer("CREATE TABLE paramtech (id_param int NOT NULL PRIMARY KEY, idsociete int, majbase datetime)")
        ' idsociete 3 is written here so the test can check that the upgrade keeps existing data.
        executer("INSERT INTO paramtech (id_param, idsociete) VALUES (1, 3)")

        SQLCE.updateDatabaseStructure()

        ' The upgrade adds onlytoemail to the existing row with no value, which coalesce turns
        ' into an empty string.
        Assert.Equal("", executer("select coalesce(onlytoemail, '') from paramtech where id_param=1"))
        Assert.Equal(3, SQLCE.getIDSociete())
        ' The bvlinvent table is created by the upgrade, and it is created empty.
        Assert.Equal(0L, CLng(executer("select count(*) from bvlinvent")))
        ' A second run on an already upgraded base must complete without throwing.
        SQLCE.updateDatabaseStructure()
    End Sub

End Class
