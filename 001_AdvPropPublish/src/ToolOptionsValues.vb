Namespace AdvPropPublish
    ''' <summary>
    ''' The units that the unit properties of ToolGlobalPropertiesMain accept. Each Description is
    ''' the text a property takes; the member names only stand for it in code.
    ''' </summary>
    Public Class ToolOptionsValues
        Public Enum LengthUnits
            <Description("mm")> mm
            <Description("cm")> cm
            <Description("m")> m
        End Enum

        Public Enum MassUnits
            <Description("kg")> kg
            <Description("g")> g
        End Enum

        Public Enum VolumeUnits
            <Description("mm^3")> mm3
            <Description("cm^3")> cm3
            <Description("dm^3")> dm3
            <Description("m^3")> m3
        End Enum

        Public Enum SurfaceUnits
            <Description("mm^2")> mm2
            <Description("cm^2")> cm2
            <Description("m^2")> m2
        End Enum

        Public Enum VelocityUnits
            <Description("mm/s")> mm_s
            <Description("mm/min")> mm_min
            <Description("m/s")> m_s
            <Description("m/min")> m_min
        End Enum

        Public Enum TimeUnits
            <Description("s")> s
            <Description("min")> min
        End Enum
    End Class
End Namespace
