Option Compare Text

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region "Declarations"

#End Region

#Region "Save Input Data: Thermal Bridge values"

    ''' <summary>
    ''' Draws one thermal-bridge row across report columns 1, 2, 5 and 6, all at 8 point, leaving
    ''' columns 3 and 4 blank.
    ''' </summary>
    Private Sub SaveInputData_TB(ByVal strJunctionType As String, ByVal strTBsource As String, ByVal dblTBvalue As Double, ByVal dblTBlength As Double)

        ' A String compared with Nothing in VB is treated as empty, so a null or empty source both
        ' skip the row.
        If strTBsource <> Nothing Then
            DrawString(strJunctionType, aCol(1), XFontStyle.Regular, 8.0, False)
            ' Passes -1 cast to XFontStyle rather than a named style, unlike the Regular used for
            ' column 1.
            DrawString(strTBsource, aCol(2), CType(-1, XFontStyle), 8.0, False)
            ' CStr follows the current culture, so 0.08 may print as "0,08" under a comma-decimal
            ' culture.
            DrawString(CStr(dblTBvalue), aCol(5), CType(-1, XFontStyle), 8.0, False)
            DrawStringY(CStr(dblTBlength), aCol(6), CType(-1, XFontStyle), 8.0, False)

        End If

    End Sub

#End Region

#Region "Save Input Data: Non Terraced Air Change Rates"

    ''' <summary>
    ''' Prints the twelve monthly air change rates only for the matching instance; VB's And
    ''' evaluates both conditions even when NTACRPresent is False.
    ''' </summary>
    Private Sub SaveInputData_NTACR(ByVal strInstance As String, ByVal objData As SAP2009Calculations.SAP2009Data)

        ' Option Compare Text makes this instance match case-insensitive.
        If objData.NTACRPresent And objData.NTACRNumber = strInstance Then

            ' Values are joined by a comma and two spaces, e.g. rates 0.5 and 0.6 begin the text
            ' as "0.5,  0.6".
            DrawStringC2("Monthly Effective Air Change Rates (Jan to Dec)", objData.NTACR1 & ",  " & objData.NTACR2 & ",  " & objData.NTACR3 & ",  " _
                                    & objData.NTACR4 & ",  " & objData.NTACR5 & ",  " & objData.NTACR6 & ",  " _
                                    & objData.NTACR7 & ",  " & objData.NTACR8 & ",  " & objData.NTACR9 & ",  " _
                                    & objData.NTACR10 & ",  " & objData.NTACR11 & ",  " & objData.NTACR12, Nothing)

        End If

    End Sub

#End Region

End Class
