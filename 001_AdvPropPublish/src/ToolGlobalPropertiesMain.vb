' Holds the tool's global preferences as a single object whose property attributes drive a
' property grid: Category groups the entries, DisplayName and Description supply the shown text,
' and Browsable hides internal values. Boolean switches and integer levels are plain stored values
' with no checks. Unit strings are checked in their setters against enum descriptions and fall
' back to a fixed default. Defaults come from the constructor for the Main group and from field
' initializers for the Units group, and each must match its DefaultValue attribute.
Imports System.ComponentModel
Imports AdvPropPublish.ToolOptionsValues


Namespace AdvPropPublish
#Region "Preference Definitions"
''' <summary>
''' The class-level DisplayName and Category describe the whole object, while each property's own
''' Category decides which group it appears under in the grid.
''' </summary>
<DefaultPropertyAttribute("DataSourceForGeneralData")> _
<DisplayName("Preferences Main")> _
<Category("VALRETIAToolGlobalPreferences")> _
Public Class ToolGlobalPropertiesMain
    ''' <summary>
    ''' Both version fields start at 0, and nothing in this class assigns _ToolPrefsVersion
    ''' afterwards.
    ''' </summary>
    Private _ToolPrefsVersion As Integer = 0  
    Private _FilePrefsVersion As Integer = 0    

#Region "File"
    ''' <summary>
    ''' Its setter stores any integer without a check, so the Description's "do NOT change" is the
    ''' only guard against edits from the grid.
    ''' </summary>
    <DisplayName("FilePrefsVersion")> _
    <Description("Version of these preferences = 0, do NOT change")> _
    <Category("Class")> _
    Public Property FilePrefsVersion() As Integer
        Get
            Return _FilePrefsVersion
        End Get
        Set(ByVal Value As Integer)
            _FilePrefsVersion = Value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Browsable(False) keeps this value out of the property grid, and with no setter it can only
    ''' be read.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ToolPrefsVersion() As Integer
        Get
            Return _ToolPrefsVersion
        End Get
    End Property

    ''' <summary>
    ''' DefaultValue attributes only mark which values count as defaults (shown unbolded and used by
    ''' reset); they never assign anything, so these assignments are what actually give a new
    ''' instance its defaults.
    ''' </summary>
    Public Sub New()
       
        ' Each value here must equal its property's DefaultValue attribute, or the grid shows a
        ' fresh instance as changed and reset puts back a different value.
        LoggingLevel = 0
        EnablePhysical = True
        EnableSheetMetal = False
        EnableAssembly = False
        EnableDraft = False
        EnableVariables = False
        EnablePropertyMapping = False
        ' The last three defaults share one line, and the unit strings are not set here because
        ' their fields already carry initial values.
        EnableDialog = False : UseSolidEdgeUnits = False : SplitNumberAndUnit = True : RoundNumbers = 6

    End Sub
#Region "Main"

    Private _LoggingLevel As Integer
    ''' <summary>
    ''' Code uses the property name LoggingLevel while the grid shows "EnableLogging"; the setter
    ''' does not enforce the 0..4 range given in the Description.
    ''' </summary>
    <DefaultValue(0)> _
    <DisplayName("EnableLogging")> _
    <Description("Level of logging output (0=minimum .. 4=maximum")> _
    <Category("Main")> _
    Public Property LoggingLevel() As Integer
        Get
            Return _LoggingLevel
        End Get
        Set(ByVal Value As Integer)
            _LoggingLevel = Value
        End Set
    End Property

    ''' <summary>
    ''' The grid shows this switch as "EnablePhysicalCalculation", and like the other Enable
    ''' switches the setter takes any Boolean without side effects.
    ''' </summary>
    Private _EnablePhysical As Boolean
    <Category("Main")> _
    <DisplayName("EnablePhysicalCalculation")> _
    <DefaultValue(True)> _
    <Description("Process Variables and create properties for mass, volume und surface." + vbCrLf + "See [PhysicalOptions]")> _
    Public Property EnablePhysical() As Boolean
        Get
            Return _EnablePhysical
        End Get
        Set(ByVal Value As Boolean)
            _EnablePhysical = Value
        End Set
    End Property

    Private _EnableSheetMetal As Boolean
    <Category("Main")> _
    <Description("Create extra variables and properties in Sheet Metal. Some of the values need a flat pattern model." + vbCrLf + "See [SheetMetalOptions] and [SheetMetalExtraOptions]")> _
    <DefaultValue(False)> _
    <DisplayName("EnableSheetMetalCalculation")> _
    Public Property EnableSheetMetal() As Boolean
        Get
            Return _EnableSheetMetal
        End Get
        Set(ByVal Value As Boolean)
            _EnableSheetMetal = Value
        End Set
    End Property

    Private _EnableAssembly As Boolean
    <Category("Main")> _
    <DisplayName("EnableAssemblyCalculation")> _
    <Description("Create  variables and properties in Asm files for mass, volume and surface." + vbCrLf + "See [AssemblyOptions]")> _
    <DefaultValue(False)> _
    Public Property EnableAssembly() As Boolean
        Get
            Return _EnableAssembly
        End Get
        Set(ByVal Value As Boolean)
            _EnableAssembly = Value

        End Set
    End Property

    Private _EnableDraft As Boolean
    <DefaultValue(False)> _
    <Category("Main")> _
    <DisplayName("EnableDraftCalculation")> _
    <Description("Create extra variables and properties in Draft files." + vbCrLf + "See [DraftOptions]")> _
    Public Property EnableDraft() As Boolean
        Get
            Return _EnableDraft
        End Get
        Set(ByVal Value As Boolean)
            _EnableDraft = Value
        End Set
    End Property

    Private _EnableVariables As Boolean
    <Category("Main")> _
    <Description("Create properties from existing Variables/Dimensions to Number (real number) and Unit (text) Properties, Variable can also be published." + vbCrLf + "Process for all document types." + vbCrLf + "See [UserVarOptions]")> _
    <DefaultValue(False)> _
    <DisplayName("EnableVariablePublish")> _
    Public Property EnableVariables() As Boolean
        Get
            Return _EnableVariables
        End Get
        Set(ByVal Value As Boolean)
            _EnableVariables = Value
        End Set
    End Property

    Private _EnablePropertyMapping As Boolean
    <Category("Main")> _
    <Description("Mapping (combining of property values)." + vbCrLf + "See [MappingOptions]")> _
    <DefaultValue(False)> _
    <DisplayName("EnablePropertyMapping")> _
    Public Property EnablePropertyMapping() As Boolean
        Get
            Return _EnablePropertyMapping
        End Get
        Set(ByVal Value As Boolean)
            _EnablePropertyMapping = Value
        End Set
    End Property

    ''' <summary>
    ''' The grid label "EnablePropertyDialog" differs from the property name, so a search for the
    ''' visible text will not find this member.
    ''' </summary>
    Private _EnableDialog As Boolean
    <DisplayName("EnablePropertyDialog")> _
    <DefaultValue(False)> _
    <Category("Main")> _
    <Description("Show property dialog before file save." + vbCrLf + "See [PropDialogOptions],[User Translations]")> _
    Public Property EnableDialog() As Boolean
        Get
            Return _EnableDialog
        End Get
        Set(ByVal Value As Boolean)
            _EnableDialog = Value
        End Set
    End Property

    ''' <summary>
    ''' With no DisplayName attribute, the grid shows the raw property name here.
    ''' </summary>
    Private _UseSolidEdgeUnits As Boolean
    <Category("Main")> _
    <DefaultValue(False)> _
    <Description("=False" + vbCrLf + "  use Units defined here. Units are the same for all files." + vbCrLf + "  only useful with SplitNumberAndUnit = True" + vbCrLf + "=True " + vbCrLf + "  use units of measure (UOM) from Solid Edge file - units of measure can vary from file to file")> _
    Public Property UseSolidEdgeUnits() As Boolean
        Get
            Return _UseSolidEdgeUnits
        End Get
        Set(ByVal Value As Boolean)
            _UseSolidEdgeUnits = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, per its Description, a value goes into separate custom properties for number and
    ''' unit, which is also the case that UseSolidEdgeUnits = False depends on.
    ''' </summary>
    Private _SplitNumberAndUnit As Boolean
    <DefaultValue(True)> _
    <Description("= True" + vbCrLf + "  values will be written to custom properties for number and for unit of measure (UOM)" + vbCrLf + "  both names can be defined, look for ..NumberName und ...UnitName" + vbCrLf + "= False, no properties will be created.")> _
  <Category("Main")> _
    Public Property SplitNumberAndUnit() As Boolean
        Get
            Return _SplitNumberAndUnit
        End Get
        Set(ByVal Value As Boolean)
            _SplitNumberAndUnit = Value
        End Set
    End Property

    ''' <summary>
    ''' No range check is made; per the Description, -1 turns rounding off and 1 to 10 set the
    ''' number of decimal places, so the default 6 keeps six places.
    ''' </summary>
    Private _RoundNumbers As Integer
    <DefaultValue(6)> _
    <Category("Main")> _
    <Description("General rounding of values written to Properties" + vbCrLf + "=-1 no rounding, =1-10 number of decimal places, rounded")> _
    Public Property RoundNumbers() As Integer
        Get
            Return _RoundNumbers
        End Get
        Set(ByVal Value As Integer)
            _RoundNumbers = Value
        End Set
    End Property

#End Region
#Region "Unit Of Measure"
    ''' <summary>
    ''' The unit fields start at the same text that their setters fall back to, so a fresh instance
    ''' and one given bad input both end up with that value.
    ''' </summary>
    Private _LengthUnit As String = "m"
    <Description("Possible length values: mm, cm, m")> _
    <Category("Units")> _
    Public Property LengthUnit() As String
        Get
            Return _LengthUnit
        End Get
        Set(ByVal Value As String)
            ' unitValue is never assigned and is passed only so the check knows which enum,
            ' LengthUnits, to look in.
            Dim unitValue As LengthUnits
            ' Only a string that HasEnumDescription finds among the LengthUnits descriptions is
            ' kept; for example, "cm" is stored only if some LengthUnits member has that
            ' description.
            If ExtensionsEnum.HasEnumDescription(unitValue, Value) Then
                _LengthUnit = Value
            Else
                ' Invalid input is replaced with "m" without any error, so the grid never reports
                ' a rejected value and just shows "m" after the edit.
                _LengthUnit = "m"
            End If

        End Set
    End Property

    ''' <summary>
    ''' Same pattern as LengthUnit, but checked against MassUnits with "kg" as both the initial
    ''' value and the fallback.
    ''' </summary>
    Private _MassUnit As String = "kg"
    <Category("Units")> _
    <Description("Possible mass values: kg, g ")> _
    Public Property MassUnit() As String
        Get
            Return _MassUnit
        End Get
        Set(ByVal Value As String)
            Dim unitValue As MassUnits
            If ExtensionsEnum.HasEnumDescription(unitValue, Value) Then
                _MassUnit = Value
            Else
                _MassUnit = "kg"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same check as the other units, using VolumeUnits; anything not matched by HasEnumDescription
    ''' turns back into "mm^3".
    ''' </summary>
    Private _VolumeUnit As String = "mm^3"
    <Description("Possible volume values: mm^3, cm^3, dm^3, m^3")> _
    <Category("Units")> _
    Public Property VolumeUnit() As String
        Get
            Return _VolumeUnit
        End Get
        Set(ByVal Value As String)
            Dim unitValue As VolumeUnits
            If ExtensionsEnum.HasEnumDescription(unitValue, Value) Then
                _VolumeUnit = Value
            Else
                _VolumeUnit = "mm^3"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same check against SurfaceUnits, with "mm^2" as both the initial value and the fallback.
    ''' </summary>
    Private _SurfaceUnit As String = "mm^2"
    <Description("Possible area values: mm^2, cm^2, m^2")> _
    <Category("Units")> _
    Public Property SurfaceUnit() As String
        Get
            Return _SurfaceUnit
        End Get
        Set(ByVal Value As String)
            Dim unitValue As SurfaceUnits
            If ExtensionsEnum.HasEnumDescription(unitValue, Value) Then
                _SurfaceUnit = Value
            Else
                _SurfaceUnit = "mm^2"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same check against VelocityUnits; a string that no description matches is replaced with
    ''' "mm/s".
    ''' </summary>
    Private _VelocityUnit As String = "mm/s"
    <Description("Possible velocity values:  mm/s, mm/min, m/s, m/min")> _
    <Category("Units")> _
   Public Property VelocityUnit() As String
        Get
            Return _VelocityUnit
        End Get
        Set(ByVal Value As String)
            Dim unitValue As VelocityUnits
            If ExtensionsEnum.HasEnumDescription(unitValue, Value) Then
                _VelocityUnit = Value
            Else
                _VelocityUnit = "mm/s"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same check against TimeUnits, with "s" as both the initial value and the fallback.
    ''' </summary>
    Private _TimeUnit As String = "s"
    <Description("Possible time values: s, min")> _
    <Category("Units")> _
    Public Property TimeUnit() As String
        Get
            Return _TimeUnit
        End Get
        Set(ByVal Value As String)
            ' If an enum's descriptions and the field's fallback text ever differ, a valid-looking
            ' default could be stored that the setter itself would reject on a later assignment.
            Dim unitValue As TimeUnits
            If ExtensionsEnum.HasEnumDescription(unitValue, Value) Then
                _TimeUnit = Value
            Else
                _TimeUnit = "s"
            End If
        End Set
    End Property

#End Region

End Class
#End Region

End Namespace
