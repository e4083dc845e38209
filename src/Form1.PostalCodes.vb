' Adds postal-code and distance helpers to the form. DistanceRangeLat and DistanceRangeLong each
' turn a mile radius into a half-width in degrees, and DistanceRange computes both at once,
' handing them back through ByRef arguments. The postal-code helpers classify, normalize and
' validate US five-digit and Canadian seven-character codes. PostalCodeCorrect inserts the middle
' space that isValidPostalCode expects, so normalizing first lets six-character input pass
' validation. A link handler opens a radius map for the code in fldZipCode.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Form Code "

    Public Function DistanceRangeLat(ByVal varLatitude As Object, ByVal varLongitude As Object, ByVal varMiles As Object)
        'first convert all variables to double values, if not already
        Dim varKilometers As Decimal
        Dim varLatitudenew As Decimal
        varKilometers = varMiles / 1000
        varLatitude = CDbl(varLatitude)
        ' The divisor 69.0454... equals 6076 / 5280 * 60, the factor the longitude formula uses
        ' without the cosine; miles / 1000 is then added. For example, 50 miles gives 50 / 69.045
        ' ≈ 0.7242, plus 0.05, so 0.7742.
        varLatitudenew = CDec((varMiles / 69.04545454545455) + (varKilometers)) 'this should only extend lat 
        Return varLatitudenew
    End Function

    Public Function DistanceRangeLong(ByVal varLatitude As Object, ByVal varLongitude As Object, ByVal varMiles As Object)
        'first convert all variables to double values, if not already
        Dim varLongitudenew As Decimal
        Dim varKilometers As Decimal
        varKilometers = varMiles / 1000
        varLongitude = CDbl(varLongitude)
        ' The cosine of the latitude shrinks the width of a degree, so the same radius needs more
        ' degrees of longitude. At latitude 60 the divisor is 34.52, and 50 miles gives 1.4484 +
        ' 0.05 = 1.4984. Here varLatitude is not converted and relies on late-bound arithmetic.
        varLongitudenew = CDec((varMiles / ((Math.Cos(varLatitude * 3.141592653589 / 180)) * 6076 / 5280 * 60)) + (varKilometers)) 'this should only extend long
        Return varLongitudenew
    End Function

    'This function adds/subtracts miles from a lat/long to create a range for searching
    Public Function DistanceRange(ByVal varLatitude As Object, ByVal varLongitude As Object, ByVal varMiles As Object, ByRef LatRange As Object, ByRef LongRange As Object)
        Dim varKilometers As Decimal
        Dim varLatitudenew As Decimal
        Dim varLongitudenew As Decimal
        varKilometers = varMiles / 1000
        varLatitude = CDbl(varLatitude)
        varLongitude = CDbl(varLongitude)
        varLatitudenew = CDec((varMiles / 69.04545454545455) + (varKilometers)) 'this should only extend lat 
        varLongitudenew = CDec((varMiles / ((Math.Cos(varLatitude * 3.141592653589 / 180)) * 6076 / 5280 * 60)) + (varKilometers)) 'this should only extend long
        ' The results reach the caller only through the ByRef arguments as Double. The return
        ' value is always True.
        LatRange = Convert.ToDouble(varLatitudenew)
        LongRange = Convert.ToDouble(varLongitudenew)
        Return True
    End Function

    Function PostalCodeType(ByVal postalcode As Object)
        Dim varType As Object = ""
        Dim blnReturn As Boolean
        ' And evaluates both sides, so IsNumeric runs even when the length does not match.
        blnReturn = ((Len(postalcode) = 5) And IsNumeric(postalcode))
        If blnReturn = True Then
            varType = "US"
        Else
            ' Only the length is checked here, so any 6 or 7 characters give "CA". Other input
            ' returns "".
            blnReturn = ((Len(postalcode) = 6) Or (Len(postalcode) = 7))
            If blnReturn = True Then
                varType = "CA"
            End If
        End If
        Return varType
    End Function

    Function PostalCodeCorrect(ByVal postalcode As Object)
        ' Uppercasing comes before every check, so the letters in Canadian codes come back in
        ' upper case.
        postalcode = UCase(postalcode)
        Dim blnReturn As Boolean
        blnReturn = ((Len(postalcode) = 3) And IsNumeric(postalcode))
        If blnReturn = True Then
            ' Short numeric codes are left-padded to five digits, so "501" becomes "00501".
            Return "00" & postalcode
        End If
        blnReturn = ((Len(postalcode) = 4) And IsNumeric(postalcode))
        If blnReturn = True Then
            Return "0" & postalcode
        End If
        blnReturn = ((Len(postalcode) = 5) And (Not (IsNumeric(postalcode))))
        If blnReturn = True Then
            Return postalcode
        End If
        blnReturn = ((Len(postalcode) = 6) And (Not (IsNumeric(postalcode))))
        If blnReturn = True Then
            ' A six-character code gets a space after its third character, so "K1A0B1" becomes
            ' "K1A 0B1".
            Return Mid(postalcode, 1, 3) & " " & Mid(postalcode, 4, 3)
        End If
        blnReturn = ((Len(postalcode) = 7) And (Not (IsNumeric(postalcode))))
        If blnReturn = True Then
            Return postalcode
        End If
        blnReturn = (Len(postalcode) = 10)
        If blnReturn = True Then
            ' Any ten-character input keeps only its first five characters, so "12345-6789"
            ' becomes "12345".
            Return postalcode.Substring(0, 5)
        End If
        Return postalcode
    End Function

    Function isValidPostalCode(ByVal postalcode As Object)
        Dim valid As Object = False
        Dim blnReturn As Boolean
        blnReturn = (Len(postalcode) = 5)
        If blnReturn = True Then
            blnReturn = (IsNumeric(postalcode))
            If blnReturn = True Then
                valid = True
            End If
        Else
            blnReturn = (Len(postalcode) = 7)
            If blnReturn = True Then
                ' Position 4 is not tested, so it can hold the separating space.
                blnReturn = (isChar(Mid(postalcode, 1, 1)) And isChar(Mid(postalcode, 3, 1)) And isChar(Mid(postalcode, 6, 1)))
                If blnReturn = True Then
                    blnReturn = (IsNumeric(Mid(postalcode, 2, 1)) And IsNumeric(Mid(postalcode, 5, 1)) And IsNumeric(Mid(postalcode, 7, 1)))
                    If blnReturn = True Then
                        valid = True
                    End If
                End If
            End If
        End If
        Return valid
    End Function

    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The default shell handler opens a web address built from the raw fldZipCode text, with
        ' the radius fixed at 50.
        System.Diagnostics.Process.Start("http://www.zip-codes.com/zip-code-radius-map.asp?fldRadius=50&fldZip=" & fldZipCode.Text)
    End Sub

#End Region

End Class
