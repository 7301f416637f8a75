Option Explicit On

''' <summary>
''' Codes of the SAP 2009 lookup tables under the names the RdSAP data entry form uses.
''' </summary>
Public Class SAP2009Tables

    ''' <summary>SAP_HeatingSystems.[Group] (SAP 2009 Table 4e groups).</summary>
    Public Enum sapHeatingSystemsGroup
        ''' <summary>Boiler systems with radiators or underfloor heating.</summary>
        Boilers = 1
        ''' <summary>Heat pumps with radiators or underfloor heating.</summary>
        Heating = 2
        WarmAir = 5
    End Enum

    ''' <summary>SAP_HeatingSystemControls.HeatingCode values with a meaning of their own.</summary>
    Public Enum sapHeatingSystemControlCode As Long
        ''' <summary>No main heating system (HeatingCodeControlsNone).</summary>
        None = HeatingCodeControlsNone
    End Enum

End Class
