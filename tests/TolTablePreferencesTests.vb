Imports LanreBex
Imports LanreBex.VALRETIA.SolidEdge.Model

Public Class TolTablePreferencesTests
    ''' <summary>
    ''' These are the same set name and key under which the save methods store the XML, so the test
    ''' can read the stored text directly.
    ''' </summary>
    Private ReadOnly attrs As New SEAttributes With {.AttributeListName = "PBUSETools"}

    <Fact>
    Public Sub SaveStoresXmlOnSheetAndReplacesIt()
        Dim sheet As New SolidEdgeDraft_VALRETIA.Sheet
        Dim prefs As New TolTablePreferences With {.RundenMass = 5}
        ' The instance call and the shared call that takes a preferences argument both go through
        ' here.
        prefs.SavePasTabAttributes(sheet)
        Assert.Contains("<RundenMass>5</RundenMass>", attrs.GetAttributeByName(sheet, "TolTableAttr"))

        prefs.RundenMass = 7
        TolTablePreferences.SavePasTabAttributes(sheet, prefs)
        ' Saving again leaves one attribute in the set: the value is replaced, not added.
        Assert.Equal(1, sheet.AttributeSets("PBUSETools").Count)
        Assert.Contains("<RundenMass>7</RundenMass>", attrs.GetAttributeByName(sheet, "TolTableAttr"))

        ' Passes only if a Nothing sheet returns without throwing.
        TolTablePreferences.SavePasTabAttributes(Nothing, prefs)
    End Sub

    <Fact>
    Public Sub ReadGivesBackWhatWasSaved()
        Dim sheet As New SolidEdgeDraft_VALRETIA.Sheet
        Dim prefs As New TolTablePreferences With {.RundenMass = 4, .TabellenForm = TolTablePreferences.TableForm.UpperLower, .SecondLanguage = "en"}
        TolTablePreferences.SavePasTabAttributes(sheet, prefs)

        Dim read = TolTablePreferences.ReadPasTabAttributes(sheet)
        Assert.Equal(4, read.RundenMass)
        Assert.Equal(TolTablePreferences.TableForm.UpperLower, read.TabellenForm)
        Assert.Equal("en", read.SecondLanguage)
    End Sub

    <Fact>
    Public Sub ReadGivesNothingOrDefaultsWhereNothingUsableIsStored()
        Dim sheet As New SolidEdgeDraft_VALRETIA.Sheet
        ' A sheet with no attribute set gives Nothing, not an instance with defaults.
        Assert.Null(TolTablePreferences.ReadPasTabAttributes(sheet))

        ' XML with a root element of neither format also gives Nothing rather than an exception.
        attrs.SetAttributeByName(sheet, "TolTableAttr", "<Other />")
        Assert.Null(TolTablePreferences.ReadPasTabAttributes(sheet))

        ' Empty text, unlike a missing attribute, yields an instance with default values.
        attrs.SetAttributeByName(sheet, "TolTableAttr", "")
        Assert.Equal(New TolTablePreferences().RundenMass, TolTablePreferences.ReadPasTabAttributes(sheet).RundenMass)
    End Sub

    <Fact>
    Public Sub ReadUpgradesPreviousFormat()
        Dim sheet As New SolidEdgeDraft_VALRETIA.Sheet
        ' The TolTablePreferences0 root element sends the text down the upgrade path.
        attrs.SetAttributeByName(sheet, "TolTableAttr", "<TolTablePreferences0><LineHeight>0.008</LineHeight><RundenMass>1</RundenMass><TabellenForm>Limits</TabellenForm></TolTablePreferences0>")

        Dim read = TolTablePreferences.ReadPasTabAttributes(sheet)
        ' Values the old format had are carried over. Members it lacked get the new class's
        ' defaults, such as SecondLanguageScale 0.7, and FilePrefsVersion becomes 1.
        Assert.Equal(0.008, read.CellHeight)
        Assert.Equal(1, read.RundenMass)
        Assert.Equal(TolTablePreferences.TableForm.Limits, read.TabellenForm)
        Assert.Equal(1, read.FilePrefsVersion)
        Assert.Equal(0.0, read.RandOffset)
        Assert.Equal("", read.SecondLanguage)
        Assert.Equal(0.7, read.SecondLanguageScale)
    End Sub

    <Fact>
    Public Sub HasIsTrueOnlyWhileSaved()
        Dim sheet As New SolidEdgeDraft_VALRETIA.Sheet
        Assert.False(TolTablePreferences.HasPasTabAttributes(sheet))
        TolTablePreferences.SavePasTabAttributes(sheet, New TolTablePreferences)
        Assert.True(TolTablePreferences.HasPasTabAttributes(sheet))
        ' Clear removes what Save stored, so Has turns False again.
        TolTablePreferences.ClearPasTabAttributes(sheet)
        Assert.False(TolTablePreferences.HasPasTabAttributes(sheet))
    End Sub
End Class
