Imports AdvPropPublish
Imports AdvPropPublish.ToolOptionsValues

Public Class AdvPropPublishTests
    ''' <summary>
    ''' Each row gives the property name, then the default it falls back to. ParamArray collects the
    ''' remaining values as the listed unit texts.
    ''' </summary>
    <Theory>
    <InlineData("LengthUnit", "m", "mm", "cm", "m")>
    <InlineData("MassUnit", "kg", "kg", "g")>
    <InlineData("VolumeUnit", "mm^3", "mm^3", "cm^3", "dm^3", "m^3")>
    <InlineData("SurfaceUnit", "mm^2", "mm^2", "cm^2", "m^2")>
    <InlineData("VelocityUnit", "mm/s", "mm/s", "mm/min", "m/s", "m/min")>
    <InlineData("TimeUnit", "s", "s", "min")>
    Public Sub UnitKeepsListedUnitAndFallsBackToDefault(propertyName As String, defaultUnit As String, ParamArray listedUnits As String())
        Dim prefs As New ToolGlobalPropertiesMain
        For Each unit In listedUnits
            ' CallByName sets and reads the property by name, so this one theory covers all six
            ' unit properties.
            CallByName(prefs, propertyName, CallType.Set, unit)
            Assert.Equal(unit, CallByName(prefs, propertyName, CallType.Get))
            ' After each accepted unit, an unlisted text must reset the property to the default
            ' rather than keep the previous unit.
            CallByName(prefs, propertyName, CallType.Set, "ft")
            Assert.Equal(defaultUnit, CallByName(prefs, propertyName, CallType.Get))
        Next
        CallByName(prefs, propertyName, CallType.Set, listedUnits(0))
        ' The first listed unit is set first, so the fallback on empty text is checked from a set
        ' state, not from the default left by the loop.
        CallByName(prefs, propertyName, CallType.Set, "")
        Assert.Equal(defaultUnit, CallByName(prefs, propertyName, CallType.Get))
    End Sub

    <Fact>
    Public Sub GetEnumDescriptionFallsBackToMemberName()
        ' DayOfWeek has no Description attributes, so the member name comes back.
        Assert.Equal("mm^3", ExtensionsEnum.GetEnumDescription(VolumeUnits.mm3))
        Assert.Equal("Monday", ExtensionsEnum.GetEnumDescription(DayOfWeek.Monday))
    End Sub

    <Fact>
    Public Sub GetByEnumDescriptionFindsMemberOrNothing()
        ' The first argument only supplies the enum type to search. A text that matches no
        ' Description gives Nothing.
        Assert.Equal(VolumeUnits.m3, ExtensionsEnum.GetByEnumDescription(VolumeUnits.mm3, "m^3"))
        Assert.Null(ExtensionsEnum.GetByEnumDescription(VolumeUnits.mm3, "ft^3"))
    End Sub
End Class
