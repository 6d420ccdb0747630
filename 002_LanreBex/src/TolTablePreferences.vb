' Holds the settings for a tolerance table on a draft sheet. The constructor sets the defaults,
' and Category attributes group the properties for display in a property grid. The settings are
' stored on each sheet as an XML string in one named attribute. SavePasTabAttributes serializes
' them with XmlSerializer and writes that attribute. ReadPasTabAttributes reads it back, falls
' back to parsing the older TolTablePreferences0 format and upgrading it, and returns Nothing when
' neither parses or the list has no attributes. ClearPasTabAttributes and HasPasTabAttributes
' delete or test the same attribute, so all four rely on the two name constants below.
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' The XmlRoot name fixes the root element of every stored string. If it changed, XML saved earlier
''' would no longer deserialize as this type and would fall through to the old-format path in
''' ReadPasTabAttributes.
''' </summary>
<XmlRoot("TolTableProperties1"), [Category]("VALRETIAToolGlobalPreferences")>
Public Class TolTablePreferences
    ''' <summary>
    ''' _ToolPrefsVersion is only exposed through a read-only property, so XmlSerializer never
    ''' writes it. _FilePrefsVersion starts at 0 and is set to 1 only by UpgradeFromPreviousVersion
    ''' or by deserialized XML.
    ''' </summary>
    Private _ToolPrefsVersion As Int32 = 1
    Private _FilePrefsVersion As Int32 = 0

    ''' <summary>
    ''' This attribute set name and the attribute name below locate the stored XML on a sheet.
    ''' Renaming either one would hide the settings already saved on existing sheets.
    ''' </summary>
    Private Const ATTR_LIST_NAME As String = "PBUSETools"              'Name of Attributeset for SE Templates
    Private Const ATTR_NAME_TOL_TAB As String = "TolTableAttr"

    'Categories
    Private Const CAT_POSITION = "TablePosition"
    Private Const CAT_COL = "TableColumns"
    Private Const CAT_VAL = "ValueOptions"
    Private Const CAT_CELLS = "TableCells"
    Private Const CAT_TEXT = "TableText"


    ''' <summary>
    ''' Lengths are held in metres, and the constructor writes its defaults as millimetre values
    ''' divided by 1000. For example, 5.0 / 1000 gives 0.005.
    ''' </summary>
    <Category(CAT_POSITION)> _
    <Description("Key Point")> _
    <DisplayName("SelectPos")> _
    Public Property SelectPos() As TablePosition
    <Category(CAT_POSITION)> _
    <Description("Distance to bottom/left y")> _
    <DisplayName("BottomL")> _
    Property BottomL As Double
    <Category(CAT_POSITION), _
    Description("Distance to bottom/left x"), _
    DisplayName("LeftB")> _
    Property LeftB As Double
    <Category(CAT_POSITION), _
    Description("Distance to top/left x"), _
    DisplayName("LeftT")> _
    Property LeftT As Double
    <Category(CAT_POSITION), _
    Description("Distance to top/left y"), _
    DisplayName("TopL")> _
    Property TopL As Double
    <Category(CAT_POSITION), _
    Description("Distance to top/right y"), _
    DisplayName("TopR")> _
    Property TopR As Double
    <Category(CAT_POSITION), _
    Description("Distance to top/right x"), _
    DisplayName("RightT")> _
    Property RightT As Double
    <Category(CAT_POSITION), _
    Description("Distance to bottom/right x"), _
    DisplayName("RightB")> _
    Property RightB As Double
    <Category(CAT_POSITION), _
    Description("Distance to bottom/right y"), _
    DisplayName("BottomR")> _
    Property BottomR As Double
    <Category(CAT_POSITION), _
    Description("Auto alignment"), _
    DisplayName("AutoAlign")> _
    Property AutoAlign As Boolean
    <Category(CAT_COL), _
    Description("Column header at top or bottom"), _
    DisplayName("ColumnHeaderAtTop")> _
    Property ColumnHeaderAtTop As Boolean
    <Category(CAT_COL), _
    Description("Table form, what columns are shown"), _
    DisplayName("Form")> _
    Public Property TabellenForm As TableForm
    <Category(CAT_COL), _
    Description("Col width Dimension"), _
    DisplayName("ColWidth1")> _
    Property BreiteMass As Double
    <Category(CAT_COL), _
    Description("Col width Tolerances"), _
    DisplayName("ColWidth2")> _
    Property BreiteAbmass As Double
    <Category(CAT_COL), _
    Description("Col width upper limit"), _
    DisplayName("ColWidth3")> _
    Property BreiteHoechstmass As Double
    <Category(CAT_COL), _
    Description("Col width lower limit"), _
    DisplayName("ColWidth4")> _
    Property BreiteMindestmass As Double
    <Category(CAT_COL), _
    Description("Col width limits"), _
    DisplayName("ColWidth5")> _
    Property BreiteGrenzmass As Double
    <Category(CAT_COL), _
    Description("Col alignment Dimension"), _
    DisplayName("ColAlign1")> _
    Property HAlignMass As SETextHzAlignment
    <Category(CAT_COL), _
    Description("Col alignment Tolerances"), _
    DisplayName("ColAlign2")> _
    Property HAlignAbmass As SETextHzAlignment
    <Category(CAT_COL), _
    Description("Col alignment upper limit"), _
    DisplayName("ColAlign3")> _
    Property HAlignHoechstmass As SETextHzAlignment
    <Category(CAT_COL), _
    Description("Col alignment lower limit"), _
    DisplayName("ColAlign4")> _
    Property HAlignMindestmass As SETextHzAlignment
    <Category(CAT_COL), _
    Description("Col alignment limits"), _
    DisplayName("ColAlign5")> _
    Property HAlignGrenzmass As SETextHzAlignment
    <Category(CAT_VAL), _
    Description("Filter Dimensions"), _
    DisplayName("Filter")> _
    Property Filter As DimFilterConstants
    ''' <summary>
    ''' DisplayName only changes the grid label. XML element names come from the property names, so
    ''' renaming a property makes its stored value be skipped, and the property keeps its
    ''' constructor default.
    ''' </summary>
    <Category(CAT_VAL),
    Description("value like displayed on sheet"),
    DisplayName("UseDimDiplayValue")>
    Property UseSEValueDisplay As Boolean
    ''' <summary>
    ''' This value and the two that follow are decimal counts. They default to 2 for values and 3
    ''' for tolerances and limits.
    ''' </summary>
    <Category(CAT_VAL), _
    Description("Round value to n decimals"), _
    DisplayName("RoundValue")> _
    Property RundenMass As Int32
    <Category(CAT_VAL), _
    Description("Round tolerances to n decimals"), _
    DisplayName("RoundTolerance")> _
    Property RundenToleranz As Int32
    <Category(CAT_VAL), _
    Description("Round limits to n decimals"), _
    DisplayName("RoundLimit")> _
    Property RundenGrenze As Int32
    <Category(CAT_VAL), _
    Description("Second language row"), _
    DisplayName("SecondLanguage")> _
    Property SecondLanguage As String
    <Category(CAT_VAL), _
    Description("Second language scale"), _
    DisplayName("SecondLanguageScale")> _
    Property SecondLanguageScale As Double
    <Category(CAT_CELLS), _
    Description("Cell height"), _
    DisplayName("CellHeight")> _
    Property CellHeight As Double
    ''' <summary>
    ''' Browsable(False) hides this value from the grid, but as a public read/write property it is
    ''' still serialized.
    ''' </summary>
    <Description("Text Padding"), _
    Browsable(False)> _
    Property RandOffset As Double
    <Category(CAT_CELLS), _
    Description("Line width (m)"), _
    DisplayName("LineWidth")> _
    Property LineWidth As Double
    <Category(CAT_CELLS), _
    Description("line color"), _
    DisplayName("LineColor")> _
    Property LineColor As String
    <Category(CAT_CELLS), _
    Description("sort direction"), _
    DisplayName("SortDirectionAscending")> _
    Property SortAscending As Boolean
    <Category(CAT_TEXT), _
    Description("font type"), _
    DisplayName("Schriftart")> _
    Property Schriftart As String
    <Category(CAT_TEXT), _
    Description("font size"), _
    DisplayName("Schriftgrad")> _
    Property Schriftgrad As Double
    <Category(CAT_TEXT), _
    Description("line color"), _
    DisplayName("Schriftfarbe")> _
    Property Schriftfarbe As String


    ''' <summary>
    ''' Being read-only, this version is excluded from the XML and always reports 1.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ToolPrefsVersion As Int32
        Get
            Return _ToolPrefsVersion
        End Get
    End Property

    ''' <summary>
    ''' Being read/write, this version is serialized. A freshly constructed instance reports 0, and
    ''' an upgraded one reports 1.
    ''' </summary>
    <Category("Class"), _
    Description("Version of these preferences = 1, do NOT change"), _
    DisplayName("FilePrefsVersion")> _
    Public Property FilePrefsVersion As Int32
        Get
            Return _FilePrefsVersion
        End Get
        Set(value As Int32)
            _FilePrefsVersion = value
        End Set
    End Property

    ''' <summary>
    ''' These defaults are also what FromXmlString returns for an empty string. XmlSerializer builds
    ''' through this constructor, so they also fill any element missing from stored XML.
    ''' </summary>
    Sub New()
        SelectPos = TablePosition.TopLeft
        BottomL = 5.0 / 1000
        LeftB = 5.0 / 1000
        LeftT = 5.0 / 1000
        TopL = 5.0 / 1000
        TopR = 5.0 / 1000
        RightT = 5.0 / 1000
        RightB = 5.0 / 1000
        BottomR = 5.0 / 1000
        AutoAlign = True
        ColumnHeaderAtTop = True
        TabellenForm = TableForm.Tolerances
        BreiteMass = 10 / 1000.0
        BreiteAbmass = 10 / 1000.0
        BreiteHoechstmass = 10 / 1000.0
        BreiteMindestmass = 10 / 1000.0
        BreiteGrenzmass = 10 / 1000.0
        HAlignMass = SETextHzAlignment.TextHzAlignCenter
        HAlignAbmass = SETextHzAlignment.TextHzAlignCenter
        HAlignHoechstmass = SETextHzAlignment.TextHzAlignCenter
        HAlignMindestmass = SETextHzAlignment.TextHzAlignCenter
        HAlignGrenzmass = SETextHzAlignment.TextHzAlignCenter
        Filter = DimFilterConstants.TolerancesAndClasses
        UseSEValueDisplay = True
        RundenMass = 2
        RundenToleranz = 3
        RundenGrenze = 3
        SecondLanguage = String.Empty
        SecondLanguageScale = 0.7
        ' 5.73 / 1000 gives a cell height of 0.00573 m.
        CellHeight = 5.73 / 1000
        RandOffset = 0.0
        ' 0.25 * 1.0 / 1000 gives a line width of 0.00025 m.
        LineWidth = 0.25 * 1.0 / 1000
        LineColor = "BLACK"
        SortAscending = True
        Schriftart = "Solid Edge ISO"
        Schriftgrad = 3.5 / 1000
        Schriftfarbe = "BLACK"
    End Sub

    ''' <summary>
    '''   Upgrades the objects when settings are upgraded to a newer version.
    ''' </summary>
    Friend Sub UpgradeFromPreviousVersion(oldCon As TolTablePreferences0)
        ' CType keeps each old enum's numeric value, so the numbers in the new enums must match
        ' the old ones. For example, an old value of 1 becomes TextHzAlignCenter.
        With oldCon
            SelectPos = CType(.SelectPos, TablePosition)
            AutoAlign = .AutoAlign
            BottomL = .BottomL
            LeftB = .LeftB
            LeftT = .LeftT
            TopL = .TopL
            TopR = .TopR
            RightT = .RightT
            RightB = .RightB
            BottomR = .BottomR
            ColumnHeaderAtTop = .ColumnHeaderAtTop
            TabellenForm = CType(.TabellenForm, TableForm)
            BreiteMass = .BreiteMass
            BreiteAbmass = .BreiteAbmass
            BreiteHoechstmass = .BreiteHoechstmass
            BreiteMindestmass = .BreiteMindestmass
            BreiteGrenzmass = .BreiteGrenzmass
            HAlignMass = CType(.HAlignMass, SETextHzAlignment)
            HAlignAbmass = CType(.HAlignAbmass, SETextHzAlignment)
            HAlignHoechstmass = CType(.HAlignHoechstmass, SETextHzAlignment)
            HAlignMindestmass = CType(.HAlignMindestmass, SETextHzAlignment)
            HAlignGrenzmass = CType(.HAlignGrenzmass, SETextHzAlignment)
            Filter = CType(.Filter, DimFilterConstants)
            UseSEValueDisplay = .UseSEValueDisplay
            RundenMass = .RundenMass
            RundenToleranz = .RundenToleranz
            RundenGrenze = .RundenGrenze
            ' The old format calls this value LineHeight. SecondLanguage, SecondLanguageScale and
            ' RandOffset have no source here, so they keep the defaults of the instance the caller
            ' created.
            CellHeight = .LineHeight
            LineWidth = .LineWidth
            LineColor = .LineColor
            SortAscending = .SortAscending
            Schriftart = .Schriftart
            Schriftgrad = .Schriftgrad
            Schriftfarbe = .Schriftfarbe

            ' Marking the result as file version 1 means that a later save writes the new format
            ' with FilePrefsVersion 1.
            FilePrefsVersion = 1
        End With
    End Sub

    ''' <summary>
    ''' Saves this instance by passing Me to the shared overload.
    ''' </summary>
    Friend Sub SavePasTabAttributes(ByRef DftSheet As SolidEdgeDraft_VALRETIA.Sheet)
        SavePasTabAttributes(DftSheet, Me)
    End Sub
    ''' <summary>
    ''' Every property is a value type, an enum or a String, so changes made to the returned copy do
    ''' not reach the original.
    ''' </summary>
    Friend Function ShallowCopy() As TolTablePreferences
        Return CType(Me.MemberwiseClone(), TolTablePreferences)
    End Function
    ''' <summary>
    ''' On any serializer error, a message box is shown and Nothing is returned instead of XML.
    ''' ToString after Close still returns the text, because StringWriter keeps its buffer.
    ''' </summary>
    Private Function ToXmlString() As String
        Try
            Dim xmlSerial As New System.Xml.Serialization.XmlSerializer(GetType(TolTablePreferences))
            Dim writer As New System.IO.StringWriter()
            xmlSerial.Serialize(writer, Me)
            writer.Close()
            Return writer.ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error xml serializer")
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns Nothing when the sheet's attribute list is empty or when neither the current nor the
    ''' old format parses.
    ''' </summary>
    Friend Shared Function ReadPasTabAttributes(ByRef DftSheet As SolidEdgeDraft_VALRETIA.Sheet) As TolTablePreferences

        Dim attrs As New VALRETIA.SolidEdge.Model.SEAttributes
        Dim PasTabAttrValue As String
        Dim tb As TolTablePreferences = Nothing

        attrs.AttributeListName = ATTR_LIST_NAME
        ' The list must hold at least one attribute before the named value is fetched.
        If attrs.AttributesCount(DftSheet) > 0 Then
            PasTabAttrValue = attrs.GetAttributeByName(DftSheet, ATTR_NAME_TOL_TAB)
            Try
                ' An empty attribute value yields the constructor defaults rather than an error.
                tb = FromXmlString(PasTabAttrValue)
                Return tb
            Catch exNew As Exception
                Try
                    Dim tbOld As TolTablePreferences0 = TolTablePreferences0.FromXmlString(PasTabAttrValue)
                    tb = New TolTablePreferences
                    tb.UpgradeFromPreviousVersion(tbOld)
                    Return tb
                Catch
                End Try

                ' Failures of both parsers are swallowed, and the caller gets Nothing.
                Return Nothing
            End Try

        Else
            Return Nothing
        End If
    End Function
    Public Shared Sub SavePasTabAttributes(ByRef DftSheet As SolidEdgeDraft_VALRETIA.Sheet, ByVal NewTabPreferences As TolTablePreferences)
        Dim attrs As New VALRETIA.SolidEdge.Model.SEAttributes
        Dim PasTabAttrValue As String

        ' A missing sheet is ignored, and nothing is written.
        If DftSheet Is Nothing Then Exit Sub

        attrs.AttributeListName = ATTR_LIST_NAME
        ' If serialization failed, this is Nothing, and that value is what gets written.
        PasTabAttrValue = NewTabPreferences.ToXmlString
        attrs.SetAttributeByName(DftSheet, ATTR_NAME_TOL_TAB, PasTabAttrValue)

    End Sub
    Friend Shared Function FromXmlString(serialString As String) As TolTablePreferences

        Dim reader As System.IO.StringReader
        Dim xmlSerial As New System.Xml.Serialization.XmlSerializer(GetType(TolTablePreferences))

        ' In Visual Basic, comparing with "" is also true for a Nothing string, so both cases
        ' return the defaults.
        If serialString = "" Then
            Return New TolTablePreferences
        End If

        reader = New System.IO.StringReader(serialString)
        ' Deserialize throws when the root element or structure does not match.
        ' ReadPasTabAttributes depends on that exception to switch to the old format.
        FromXmlString = CType(xmlSerial.Deserialize(reader), TolTablePreferences)
        reader.Close()

    End Function


    Public Shared Sub ClearPasTabAttributes(ByRef DftSheet As SolidEdgeDraft_VALRETIA.Sheet)
        Dim attrs As New VALRETIA.SolidEdge.Model.SEAttributes

        ' A missing sheet is ignored, so nothing is deleted.
        If DftSheet Is Nothing Then Exit Sub

        attrs.AttributeListName = ATTR_LIST_NAME
        attrs.DeleteAttributeByName(DftSheet, ATTR_NAME_TOL_TAB)
    End Sub

    Public Shared Function HasPasTabAttributes(ByRef DftSheet As SolidEdgeDraft_VALRETIA.Sheet) As Boolean
        Dim attrs As New VALRETIA.SolidEdge.Model.SEAttributes
        Dim idx As Integer

        attrs.AttributeListName = ATTR_LIST_NAME
        ' With an empty attribute list, the answer is False without a lookup. The index returned
        ' by IsAttributePresent is discarded.
        If attrs.AttributesCount(DftSheet) > 0 Then
            Return attrs.IsAttributePresent(DftSheet, ATTR_NAME_TOL_TAB, idx)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Left through Indent take the values 0 to 3, and Justify is 16. The default for every column
    ''' is Center, which is 1.
    ''' </summary>
    Public Enum SETextHzAlignment
        TextHzAlignLeft
        TextHzAlignCenter
        TextHzAlignRight
        TextHzAlignIndent
        TextHzAlignJustify = 16
    End Enum

    ''' <summary>
    ''' Undefined is 0, which is the value an unset field of this type would hold. The constructor
    ''' picks TopLeft.
    ''' </summary>
    Public Enum TablePosition
        Undefined
        BottomLeft
        TopLeft
        TopRight
        BottomRight
    End Enum
    ''' <summary>
    ''' Numbering starts at 1, so 0 matches no member. The default form is Tolerances.
    ''' </summary>
    Public Enum TableForm
        Tolerances = 1
        Limits
        TolerancesLimits
        ToleranceUpperLower
        UpperLower
    End Enum


    Enum TableColumns
        fitSize
        tolerance
        limit
        max
        min
    End Enum


    ''' <summary>
    ''' Values start at 1, and the default filter is TolerancesAndClasses.
    ''' </summary>
    Enum DimFilterConstants
        TolerancesAndClasses = &H1
        OnlyClasses = &H2
        OnlyTolerances = &H3
    End Enum
End Class
