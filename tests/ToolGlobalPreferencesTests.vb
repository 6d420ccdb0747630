Imports System.Globalization
Imports System.Threading
Imports VALRETIA.SETool.Tool11

Public Class ToolGlobalPreferencesTests
    <Fact>
    Public Sub UpgradeCarriesPreviousValues()
        ' Five lists with different contents make sure a list copied into the wrong property would
        ' fail its comparison.
        Dim lists = Enumerable.Range(1, 5).Select(Function(i) New List(Of String) From {"entry" & i}).ToArray()
        Dim oldPrefs As New ToolGlobalPreferences0 With {
            .DataSourceForGeneralData = 1, .DataSourceStopAtModelError = False, .AllowAssemblyDrawings = False,
            .ListProductionMethod = lists(0), .ListSurfaceRoughness = lists(1), .ListSurfaceRoughnessExcludes = lists(2),
            .ListProductionMethodExcludes = lists(3), .ListPlaceholderDefinitions = lists(4),
            .PropertyNameForDefaultSymbol = "Default", .PropertyNameForPlaceholders = "Placeholder",
            .GroupName = "Group", .DoCommas = True, .Gap1 = 0.002, .Gap2 = 0.003, .Font = "Courier", .TextSize = 0.004,
            .PosX_A4_L = 0.11, .PosY_A4_L = 0.12, .PosX_A4_P = 0.21, .PosY_A4_P = 0.22, .PosX_A3 = 0.31, .PosY_A3 = 0.32,
            .PosX_A2 = 0.41, .PosY_A2 = 0.42, .PosX_A1 = 0.51, .PosY_A1 = 0.52, .PosX_A0 = 0.61, .PosY_A0 = 0.62}
        Dim prefs As New ToolGlobalPreferences
        ' Removing the IsoA2Wide entry first checks that the upgrade only fills entries StartPos
        ' already has and adds none. PosX_A2 and PosY_A2 are therefore dropped, as the later Null
        ' assertion shows.
        prefs.StartPos.Remove(prefs.StartPos.LookupByPaperSize(ToolGlobalPreferences.PaperSize.IsoA2Wide))

        prefs.UpgradeFromPreviousVersion(oldPrefs)

        ' An old value of 1 maps to GeneralDataSource.Model.
        Assert.Equal(ToolGlobalPreferences.GeneralDataSource.Model, prefs.DataSourceForGeneralData)
        Assert.False(prefs.DataSourceStopAtModelError)
        Assert.False(prefs.AllowAssemblyDrawings)
        Assert.Equal(lists, {prefs.ListProductionMethod, prefs.ListSurfaceRoughness, prefs.ListSurfaceRoughnessExcludes,
                             prefs.ListProductionMethodExcludes, prefs.ListPlaceholderDefinitions})
        Assert.Equal({"Default", "Placeholder", "Group", "Courier"},
                     {prefs.PropertyNameForDefaultSymbol, prefs.PropertyNameForPlaceholders, prefs.GroupName, prefs.Font})
        Assert.True(prefs.DoCommas)
        Assert.Equal({0.002, 0.003, 0.004}, {prefs.Gap1, prefs.Gap2, prefs.TextSize})
        ' Each size is looked up in turn and its point flattened into an x, y pair. The expected
        ' array therefore reads A4 _L, A4 _P, A3, A1, A0, with A2 left out because its entry was
        ' removed.
        Dim positions = New ToolGlobalPreferences.PaperSize() {
            ToolGlobalPreferences.PaperSize.IsoA4Wide, ToolGlobalPreferences.PaperSize.IsoA4Tall, ToolGlobalPreferences.PaperSize.IsoA3Wide,
            ToolGlobalPreferences.PaperSize.IsoA1Wide, ToolGlobalPreferences.PaperSize.IsoA0Wide}.
            Select(Function(size) prefs.StartPos.LookupByPaperSize(size)).SelectMany(Function(point) {point.StartX, point.StartY})
        Assert.Equal({0.11, 0.12, 0.21, 0.22, 0.31, 0.32, 0.51, 0.52, 0.61, 0.62}, positions)
        Assert.Null(prefs.StartPos.LookupByPaperSize(ToolGlobalPreferences.PaperSize.IsoA2Wide))
        ' The upgrade stamps FilePrefsVersion as 1.
        Assert.Equal(1, prefs.FilePrefsVersion)

        ' A round trip through XmlSerializer shows that the upgraded version number, lists and
        ' StartPos entries survive saving. The entries are compared through their ToString text.
        Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(ToolGlobalPreferences))
        Dim saved As New IO.StringWriter
        serializer.Serialize(saved, prefs)
        Dim loaded = CType(serializer.Deserialize(New IO.StringReader(saved.ToString())), ToolGlobalPreferences)
        Assert.Equal(1, loaded.FilePrefsVersion)
        Assert.Equal(lists(0), loaded.ListProductionMethod)
        Assert.Equal(prefs.StartPos.Select(Function(point) point.ToString()), loaded.StartPos.Select(Function(point) point.ToString()))
    End Sub

    <Fact>
    Public Sub StartPointShowsSizeNameAndCoordinates()
        Dim culture = Thread.CurrentThread.CurrentCulture
        ' Invariant culture fixes the decimal separator as a point, so the expected text holds on
        ' any machine. Finally restores the thread's culture for later tests.
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Try
            Dim prefs As New ToolGlobalPreferences
            ' A new instance already holds an IsoA4Wide entry at x 0.087, y 0.1. ToString writes
            ' the size name followed by both coordinates.
            Assert.Equal("IsoA4Wide: x=0.087, y=0.1", prefs.StartPos.LookupByPaperSize(ToolGlobalPreferences.PaperSize.IsoA4Wide).ToString())
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub
End Class
