Imports RdSAP983Calculation

' Tests of the SAP 2005 worksheet helpers of 002 that need no database.
Public Class RdSAP983Tests

    Private ReadOnly objSAP As New SAP2005Calculations("Server=127.0.0.1;Database=none")

    <Fact>
    Public Sub DegreeDayInterpolationIsLinearBetweenTableRows()
        ' Table 10 rows 14.0 -> 2000 and 15.0 -> 2200: base 14.4 gives 2080.
        Assert.Equal(2080.0, objSAP.InterPolate(14.0, 15.0, 14.4, 2000, 2200), 6)
        Assert.Equal(2000.0, objSAP.InterPolate(14.0, 15.0, 13.0, 2000, 2200), 6)
    End Sub

    ' Zeros are passed over wherever they stand, the first value included.
    <Fact>
    Public Sub MinimumExcludeZeroSkipsALeadingZero()
        Assert.Equal(3.0, New GeneralFunctions().MinimumExcludeZero(0, 5, 3))
        Assert.Equal(3.0, New GeneralFunctions().MinimumExcludeZero(5, 0, 3))
    End Sub

End Class
