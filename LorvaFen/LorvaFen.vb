' Converts colors between RGB, hex, HSB, HSL, CMYK, CIE L*a*b* and named colors. It also measures
' differences between colors and builds palettes by drawing random points in L*a*b* space. Each
' generator first maps its seed colors to L*a*b* with RGBtoCIE. It then draws candidates in a
' cylinder (lightness half-height dL, chroma radius dC) or along a straight segment. A candidate
' is kept only when CIEtoRGB reports that it lands inside 0–255 RGB. The cell-filling generators
' write into each unlocked cell's cColor, and they widen the cylinder and make another pass when
' the draws needed many retries. The class keeps no state besides constants, and all randomness
' comes from the shared VB Rnd generator.
Imports System.Drawing

Public Class LorvaFen
#Region "convert color from certain format to other formats"

    ''' <summary>
    ''' Tristimulus values of the D65 reference white, on the same 0–100 scale that RGBtoCIE puts
    ''' its XYZ values on, so that white normalizes to 1 on each axis.
    ''' </summary>
    Private Const ref_X As Double = 95.047
    Private Const ref_Y As Double = 100.0
    Private Const ref_Z As Double = 108.883
    Public Const BRIGHTNESS_THRESHOLD As Integer = 125
    Public Const COLORDIFF_THRESHOLD As Integer = 500
    Public Enum ColorFormat
        RGB = 0
        HEX = 1
        HSB = 2
        CMYK = 3
        ColorName = 4
    End Enum

    ''' <summary>
    ''' Gives sRGB-to-L*a*b* through linear RGB and XYZ, writing the three results into the ByRef
    ''' outputs. Worked example: white (255,255,255) linearizes to 1,1,1, becomes XYZ ≈ (95.05, 100,
    ''' 108.9), and normalizes to ≈1 on each axis, giving L=100 and a≈b≈0. Black gives 16/116 on
    ''' each axis, so L=0.
    ''' </summary>
    Public Sub RGBtoCIE(ByVal _color As Color, ByRef L As Double, ByRef a As Double, ByRef b As Double)

        Dim R As Double = _color.R / 255.0
        Dim G As Double = _color.G / 255.0
        Dim Bv As Double = _color.B / 255.0

        ' Removes the sRGB gamma: values above 0.04045 follow the power curve, and smaller ones
        ' follow the linear toe, so the curve stays continuous near zero.
        If R > 0.04045 Then
            R = ((R + 0.055) / 1.055) ^ 2.4
        Else
            R = R / 12.92
        End If

        If G > 0.04045 Then
            G = ((G + 0.055) / 1.055) ^ 2.4
        Else
            G = G / 12.92
        End If

        If Bv > 0.04045 Then
            Bv = ((Bv + 0.055) / 1.055) ^ 2.4
        Else
            Bv = Bv / 12.92
        End If

        ' Scales linear RGB to 0–100 so the XYZ values are on the same scale as ref_X, ref_Y and
        ' ref_Z.
        R = R * ref_Y
        G = G * ref_Y
        Bv = Bv * ref_Y

        Dim _X, _Y, _Z As Double
        ' Standard linear-sRGB-to-XYZ matrix for D65; each row sums to the matching reference
        ' white component divided by 100.
        _X = R * 0.4124 + G * 0.3576 + Bv * 0.1805
        _Y = R * 0.2126 + G * 0.7152 + Bv * 0.0722
        _Z = R * 0.0193 + G * 0.1192 + Bv * 0.9505

        Dim XFLAB, YFLAB, ZFLAB As Double

        XFLAB = _X / ref_X
        YFLAB = _Y / ref_Y
        ZFLAB = _Z / ref_Z

        ' Above 0.008856 the cube root is used; below it a linear segment meeting the cube root at
        ' that point avoids the infinite slope near zero. CIEtoRGB inverts this same split.
        If XFLAB > 0.008856 Then
            XFLAB = XFLAB ^ (1 / 3)
        Else
            XFLAB = (7.787 * XFLAB + (16 / 116))
        End If
        If YFLAB > 0.008856 Then
            YFLAB = YFLAB ^ (1 / 3)
        Else
            YFLAB = (7.787 * YFLAB + (16 / 116))
        End If
        If ZFLAB > 0.008856 Then
            ZFLAB = ZFLAB ^ (1 / 3)
        Else
            ZFLAB = (7.787 * ZFLAB + (16 / 116))
        End If

        'get Cie L lightness ,its range is from 0 to 100
        L = 116.0 * YFLAB - 16.0
        'get Cie a from green to red
        a = 500.0 * (XFLAB - YFLAB)
        'get Cie b from blue to yellow
        b = 200.0 * (YFLAB - ZFLAB)

    End Sub
    ''' <summary>
    ''' Gives CMYK percentages (0–100) by taking K from the smallest of the three inverted channels
    ''' and rescaling the rest by 1−K. The values go out through the ByRef arguments and also come
    ''' back as "c, m, y, k". Example: (255,0,0) gives ct=0, Mb=1, Yb=1, Kb=0, so the result is "0,
    ''' 100, 100, 0".
    ''' </summary>
    Public Function RGBtoCMYK(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte, ByRef c As Integer, ByRef m As Integer, ByRef y As Integer, ByRef k As Integer) As String
        Dim ct As Double
        Dim Yb As Double
        Dim Mb As Double
        Dim Kb As Double
        ' Black is handled on its own because Kb would be 1, and the later divisions by 1−Kb would
        ' divide by zero.
        If (r = 0) And (g = 0) And (b = 0) Then
            c = 0
            m = 0
            y = 0
            k = 0
        Else
            ct = 1 - r / 255
            Mb = 1 - g / 255
            Yb = 1 - b / 255
            Kb = 1
            If ct < Kb Then Kb = ct
            If Mb < Kb Then Kb = Mb
            If Yb < Kb Then Kb = Yb
            ' Assigning the Double results to the Integer outputs rounds to the nearest whole
            ' number, as the implicit VB conversion does.
            c = (ct - Kb) / (1 - Kb) * 100
            m = (Mb - Kb) / (1 - Kb) * 100
            y = (Yb - Kb) / (1 - Kb) * 100
            k = CByte(Kb * 100)
        End If
        Return c & ", " & m & ", " & y & ", " & k
    End Function
    ''' <summary>
    ''' Inverse of RGBtoCMYK. Each channel is (1−ink)·(1−K)·255, rounded when it is assigned to the
    ''' Byte outputs. Example: c=0, m=100, y=100, k=0 gives (255,0,0). Inputs outside 0–100 can
    ''' produce values outside the Byte range, and the conversion then overflows.
    ''' </summary>
    Public Sub CMYKtoRGB(ByVal cc As Integer, ByVal mm As Integer, ByVal yy As Integer, ByVal kk As Integer, ByRef rr As Byte, ByRef gg As Byte, ByRef bb As Byte)
        Dim ct As Single
        Dim Mb As Single
        Dim Yb As Single
        Dim Kb As Single
        ct = cc / 100
        Mb = mm / 100
        Yb = yy / 100
        Kb = kk / 100
        rr = (1 - ct) * (1 - Kb) * 255
        gg = (1 - Mb) * (1 - Kb) * 255
        bb = (1 - Yb) * (1 - Kb) * 255
    End Sub
    ''' <summary>
    ''' Turns L*a*b* back into RGB through XYZ and gamma encoding. It returns False and leaves
    ''' _color as it was when any channel rounds outside 0–255. Every random generator in this class
    ''' uses this as its gamut test. Example: L=100, a=b=0 gives XYZ ≈ (0.9505, 1, 1.0888), which
    ''' maps to linear RGB ≈ (1,1,1) and then white.
    ''' </summary>
    Public Function CIEtoRGB(ByVal L As Double, ByVal a As Double, ByVal b As Double, ByRef _color As Color) As Boolean
        Dim _Y As Double = (L + 16.0) / 116.0
        Dim _X As Double = a / 500.0 + _Y
        Dim _Z As Double = _Y - b / 200.0

        ' Cubing undoes the cube root in RGBtoCIE, and the cubed value decides which branch
        ' applies, matching the forward split at 0.008856.
        If _Y ^ 3 > 0.008856 Then
            _Y = _Y ^ 3
        Else
            _Y = (_Y - 16.0 / 116.0) / 7.787
        End If
        If _X ^ 3 > 0.008856 Then
            _X = _X ^ 3
        Else
            _X = (_X - 16.0 / 116.0) / 7.787
        End If
        If _Z ^ 3 > 0.008856 Then
            _Z = _Z ^ 3
        Else
            _Z = (_Z - 16.0 / 116.0) / 7.787
        End If

        Dim LX As Double = ref_X * _X
        Dim LY As Double = ref_Y * _Y
        Dim LZ As Double = ref_Z * _Z

        ' Reference-white scaling leaves XYZ on a 0–100 scale, and dividing by 100 returns it to
        ' the 0–1 range that the inverse matrix expects.
        _X = LX / ref_Y
        _Y = LY / ref_Y
        _Z = LZ / ref_Y
        ' Inverse of the matrix used in RGBtoCIE, giving linear RGB nominally in 0–1; out-of-gamut
        ' colors fall outside that range here.
        Dim r As Double = _X * 3.2406 + _Y * -1.5372 + _Z * -0.4986
        Dim g As Double = _X * -0.9689 + _Y * 1.8758 + _Z * 0.0415
        Dim b2 As Double = _X * 0.0557 + _Y * -0.204 + _Z * 1.057

        ' Re-applies the sRGB gamma, using the linear toe below 0.0031308, which is the image of
        ' 0.04045 under the forward curve.
        If r > 0.0031308 Then
            r = 1.055 * (r ^ (1 / 2.4)) - 0.055
        Else
            r = 12.92 * r
        End If

        If g > 0.0031308 Then
            g = 1.055 * (g ^ (1 / 2.4)) - 0.055
        Else
            g = 12.92 * g
        End If

        If b2 > 0.0031308 Then
            b2 = 1.055 * (b2 ^ (1 / 2.4)) - 0.055
        Else
            b2 = 12.92 * b2
        End If
        Dim rr, gg, bb As Integer
        ' Assigning Double to Integer rounds, so a channel of 255.4 still passes as 255, while
        ' 255.6 becomes 256 and is rejected below.
        rr = r * 255
        gg = g * 255
        bb = b2 * 255

        If rr > 255 Or gg > 255 Or bb > 255 Or rr < 0 Or gg < 0 Or bb < 0 Then
            Return False
        Else
            _color = Color.FromArgb(rr, gg, bb)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Gives a six-digit uppercase hex string with no leading '#'. Hex() does not pad, so single
    ''' digits get a leading zero. Example: (10,255,0) gives "0A", "FF" and "00", so the result is
    ''' "0AFF00".
    ''' </summary>
    Public Function RGBtoHEX(ByVal R As Byte, ByVal G As Byte, ByVal B As Byte) As String
        Dim strR, strG, strB As String
        strR = Hex(R)
        If strR.Length = 1 Then
            strR = "0" + strR
        End If

        strG = Hex(G)
        If strG.Length = 1 Then
            strG = "0" + strG
        End If

        strB = Hex(B)
        If strB.Length = 1 Then
            strB = "0" + strB
        End If

        Return strR + strG + strB
    End Function
    ''' <summary>
    ''' Inverse of RGBtoHEX; each pair of characters becomes high·16 + low. Example: "0AFF00" gives
    ''' 0·16+10=10, 15·16+15=255 and 0, so R=10, G=255, B=0.
    ''' </summary>
    Public Sub HEXtoRGB(ByVal hex As String, ByRef R As Byte, ByRef G As Byte, ByRef B As Byte)

        ' Anything other than exactly six characters, including a leading '#', returns at once and
        ' leaves R, G and B unchanged.
        If hex.Length <> 6 Then Return

        ' HEXToDec matches only uppercase letters, so lowercase input has to be folded first.
        hex = hex.ToUpper()
        Dim result As System.Collections.ArrayList = New System.Collections.ArrayList()
        Dim hi, lo As Integer

        For i As Integer = 0 To 2
            hi = HEXToDec(hex.Substring(i * 2, 1))
            lo = HEXToDec(hex.Substring(i * 2 + 1, 1))
            result.Add(hi * 16 + lo)
        Next

        R = result(0)
        G = result(1)
        B = result(2)
    End Sub

    ''' <summary>
    ''' Maps one character to its hex digit value. Any character other than 1–9 and A–F, including
    ''' '0' and invalid characters, gives 0. A string that is not one character long throws.
    ''' </summary>
    Private Function HEXToDec(ByVal hexChar As String) As Integer
        If hexChar.Length <> 1 Then Throw New System.Exception("Invalid Input Hex Char Length")

        If hexChar = "1" Then
            Return 1
        ElseIf hexChar = "2" Then
            Return 2
        ElseIf hexChar = "3" Then
            Return 3
        ElseIf hexChar = "4" Then
            Return 4
        ElseIf hexChar = "5" Then
            Return 5
        ElseIf hexChar = "6" Then
            Return 6
        ElseIf hexChar = "7" Then
            Return 7
        ElseIf hexChar = "8" Then
            Return 8
        ElseIf hexChar = "9" Then
            Return 9
        ElseIf hexChar = "A" Then
            Return 10
        ElseIf hexChar = "B" Then
            Return 11
        ElseIf hexChar = "C" Then
            Return 12
        ElseIf hexChar = "D" Then
            Return 13
        ElseIf hexChar = "E" Then
            Return 14
        ElseIf hexChar = "F" Then
            Return 15
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Gives hue in degrees [0,360), and saturation and brightness in 0–1. The hue comes from
    ''' whichever channel is largest. Example: (255,0,128) gives tMax=1, tMin=0; because G&lt;B,
    ''' H=60·(0−0.502)+360≈329.9, with S=1 and B=1.
    ''' </summary>
    Public Sub RGBtoHSB(ByVal c As Color, ByRef H As Double, ByRef S As Double, ByRef B As Double)
        ' A default (empty) Color returns at once, leaving the H, S and B arguments as the caller
        ' passed them.
        If c = Nothing Then Exit Sub
        Dim cR, cG, cB As Double
        cR = c.R / 255.0
        cG = c.G / 255.0
        cB = c.B / 255.0
        Dim tMax, tMin As Double
        tMax = cR
        If cG > tMax Then tMax = cG
        If cB > tMax Then tMax = cB
        tMin = cR
        If cG < tMin Then tMin = cG
        If cB < tMin Then tMin = cB
        ' Gray has no hue, so H is set to 0 rather than dividing by a zero range.
        If tMax = tMin Then
            H = 0
        ElseIf tMax = cR Then
            ' When red is largest and G<B, the raw formula is negative, and adding 360 keeps H
            ' within [0,360).
            If cG >= cB Then
                H = 60 * (cG - cB) / (tMax - tMin) + 0
            Else
                H = 60 * (cG - cB) / (tMax - tMin) + 360.0
            End If
        ElseIf tMax = cG Then
            H = 60 * (cB - cR) / (tMax - tMin) + 120.0
        ElseIf tMax = cB Then
            H = 60 * (cR - cG) / (tMax - tMin) + 240.0
        Else
            MsgBox("no h")
        End If
        If tMax = 0.0 Then
            S = 0
        Else
            ' S is the range relative to the maximum; black is set to 0 just above because tMax
            ' would be the divisor.
            S = 1 - tMin / tMax
        End If
        B = tMax
    End Sub
    ''' <summary>
    ''' Inverse of RGBtoHSB, expecting H in [0,360) and S and B in 0–1. Example: H=330, S=1, B=1
    ''' gives Hi=5, f=0.5, p=0, q=0.5, so r=1, g=0, bb=0.5, which becomes (255,0,128).
    ''' </summary>
    Public Sub HSBtoRGB(ByVal H As Single, ByVal S As Single, ByVal B As Single, ByRef colorR As Byte, ByRef colorG As Byte, ByRef colorB As Byte)
        ' Hi is the 60-degree sector index, and f is the position inside that sector. H=360 or a
        ' negative H gives a sector outside 0–5, which reaches the throw below.
        Dim Hi As Single = Math.Floor(H / 60.0F)
        Dim f As Single = H / 60.0F - Hi
        ' p, q and t are the minimum, falling and rising channel levels of the sector; the
        ' branches assign them to r, g and b according to Hi.
        Dim p As Single = B * (1.0F - S)
        Dim q As Single = B * (1.0F - f * S)
        Dim t As Single = B * (1.0F - (1.0F - f) * S)
        Dim r, g, bb As Single
        If Hi = 0.0 Then
            r = B
            g = t
            bb = p
        ElseIf Hi = 1.0 Then
            r = q
            g = B
            bb = p
        ElseIf Hi = 2.0 Then
            r = p
            g = B
            bb = t
        ElseIf Hi = 3.0 Then
            r = p
            g = q
            bb = B
        ElseIf Hi = 4.0 Then
            r = t
            g = p
            bb = B
        ElseIf Hi = 5.0 Then
            r = B
            g = p
            bb = q
        Else
            Throw New System.Exception("[Error] Invalid Hi " & Hi)
        End If
        ' CByte rounds half to even (127.5 becomes 128). Any conversion failure, such as S or B
        ' above 1, is rethrown as a plain Exception carrying the original text.
        Try
            colorR = CByte(r * 255.0F)
            colorG = CByte(g * 255.0F)
            colorB = CByte(bb * 255.0F)
        Catch ex As System.Exception
            Throw New System.Exception(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same hue rule as RGBtoHSB, but with HSL lightness and saturation. Example: (255,0,128) gives
    ''' tMax=1 and tMin=0, so L=0.5 and S=1/(2·0.5)=1.
    ''' </summary>
    Public Sub RGBtoHSL(ByVal c As Color, ByRef H As Double, ByRef S As Double, ByRef L As Double)
        Dim cR, cG, cB As Double
        cR = c.R / 255.0
        cG = c.G / 255.0
        cB = c.B / 255.0
        Dim tMax, tMin As Double
        tMax = cR
        tMin = cR
        If cG > tMax Then tMax = cG
        If cB > tMax Then tMax = cB
        If cG < tMin Then tMin = cG
        If cB < tMin Then tMin = cB
        If tMax = tMin Then
            H = 0
        ElseIf tMax = cR Then
            If cG >= cB Then
                H = 60 * (cG - cB) / (tMax - tMin) + 0
            Else
                H = 60 * (cG - cB) / (tMax - tMin) + 360.0
            End If
        ElseIf tMax = cG Then
            H = 60 * (cB - cR) / (tMax - tMin) + 120.0
        ElseIf tMax = cB Then
            H = 60 * (cR - cG) / (tMax - tMin) + 240.0
        Else
            MsgBox("no h")
        End If
        ' Lightness is the midpoint of the largest and smallest channels, in 0–1.
        L = (tMax + tMin) / 2
        ' At L = 0 or 1 (black or white) the divisor would be zero.
        If L = 0.0 Or L = 1.0 Then
            S = 0
        ElseIf (L > 0 And L <= 0.5) Then
            S = (tMax - tMin) / (2 * L)
        Else
            S = (tMax - tMin) / (2 - 2 * L)
        End If
    End Sub

    ''' <summary>
    ''' Inverse of RGBtoHSL, taking H in degrees and S and L in 0–1, and writing channels in 0–255.
    ''' Example: H=0, S=1, L=0.5 gives temp2=1 and temp1=0. The red offset is 1/3, which falls in
    ''' the temp2 band, so r=1. Green at 0 gives 0, and blue wraps to 2/3 and gives temp1=0, so the
    ''' result is (255,0,0).
    ''' </summary>
    Public Sub HSLtoRGB(ByVal H As Single, ByVal S As Single, ByVal L As Single, ByRef colorR As Integer, ByRef colorG As Integer, ByRef colorB As Integer)
        Dim r, g, bb, temp1, temp2, tempR, tempG, tempB As Double
        ' Zero saturation is gray, so every channel equals the lightness.
        If S = 0 Then
            colorR = CInt(L * 255.0F)
            colorG = CInt(L * 255.0F)
            colorB = CInt(L * 255.0F)
        Else
            ' temp2 is the top channel level and temp1 the bottom; the formula switches at L=0.5
            ' so that temp2 never goes past 1.
            If L < 0.5 Then
                temp2 = L * (1.0 + S)
            Else
                temp2 = L + S - (L * S)
            End If
            temp1 = 2 * L - temp2
            Dim tH As Double = H / 360.0F
            ' Red and blue are read one third of the hue circle ahead of and behind green. Each
            ' offset wraps once into 0–1.
            tempR = tH + (1.0 / 3.0)
            If tempR < 0 Then
                tempR = tempR + 1
            ElseIf tempR > 1 Then
                tempR = tempR - 1
            End If
            tempG = tH
            If tempG < 0 Then
                tempG = tempG + 1
            ElseIf tempG > 1 Then
                tempG = tempG - 1
            End If
            tempB = tH - (1.0 / 3.0)
            If tempB < 0 Then
                tempB = tempB + 1
            ElseIf tempB > 1 Then
                tempB = tempB - 1
            End If
            ' Each channel follows the same piecewise curve: rising over the first sixth, flat at
            ' temp2 until one half, falling until two thirds, then flat at temp1.
            If tempR < (1.0 / 6.0) Then
                r = temp1 + (temp2 - temp1) * 6 * tempR
            ElseIf (tempR >= (1.0 / 6.0) And tempR < 0.5) Then
                r = temp2
            ElseIf (tempR >= 0.5 And tempR < (2 / 3.0)) Then
                r = temp1 + ((temp2 - temp1) * ((2.0 / 3.0) - tempR) * 6)
            Else
                r = temp1
            End If
            If tempG < (1 / 6.0) Then
                g = temp1 + (temp2 - temp1) * 6 * tempG
            ElseIf (tempG >= (1 / 6.0) And tempG < 0.5) Then
                g = temp2
            ElseIf (tempG >= 0.5 And tempG < (2 / 3.0)) Then
                g = temp1 + ((temp2 - temp1) * ((2 / 3.0) - tempG) * 6)
            Else
                g = temp1
            End If
            If tempB < (1 / 6.0) Then
                bb = temp1 + (temp2 - temp1) * 6 * tempB
            ElseIf (tempB >= (1 / 6.0) And tempB < 0.5) Then
                bb = temp2
            ElseIf (tempB >= 0.5 And tempB < (2 / 3.0)) Then
                bb = temp1 + ((temp2 - temp1) * ((2 / 3.0) - tempB) * 6)
            Else
                bb = temp1
            End If
            colorR = CInt(r * 255.0)
            colorG = CInt(g * 255.0)
            colorB = CInt(bb * 255.0)
        End If

    End Sub

    ''' <summary>
    ''' Searches the table, whose values must be Color, for the first entry whose R, G and B match,
    ''' ignoring alpha. Hashtable order is unspecified, so when several names share an RGB value,
    ''' any of them may come back. "N/A" means no match.
    ''' </summary>
    Public Function RGBtoColorName(ByVal ColorName_HashTable As Hashtable, ByVal rr As Byte, ByVal gg As Byte, ByVal bb As Byte) As String
        Dim c As Color
        For Each key As String In ColorName_HashTable.Keys
            c = ColorName_HashTable(key)
            If c.R = rr AndAlso c.G = gg AndAlso c.B = bb Then
                Return key
            End If
        Next key
        Return "N/A"
    End Function

    ''' <summary>
    ''' Finds the entry whose key equals ColorName under the VB = operator and copies its channels
    ''' out. It returns False and leaves the outputs unchanged when no key matches.
    ''' </summary>
    Public Function ColorNameToRGB(ByVal ColorName_HashTable As Hashtable, ByVal ColorName As String, ByRef rr As Byte, ByRef gg As Byte, ByRef bb As Byte) As Boolean
        Dim c As Color
        For Each key As String In ColorName_HashTable.Keys
            If key = ColorName Then
                c = ColorName_HashTable(key)
                rr = c.R
                gg = c.G
                bb = c.B
                Return True
            End If
        Next key
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Perceived brightness uses 299/587/114 weights per thousand, giving 0–255 per color, and the
    ''' result is the absolute gap. Example: white against black gives 255.
    ''' </summary>
    Public Function GetBrightnessDifference(ByVal color1 As Color, ByVal color2 As Color) As Double
        Dim B1, B2 As Double

        B1 = (CType(color1.R, Integer) * 299 + CType(color1.G, Integer) * 587 + CType(color1.B, Integer) * 114) / 1000
        B2 = (CType(color2.R, Integer) * 299 + CType(color2.G, Integer) * 587 + CType(color2.B, Integer) * 114) / 1000
        If B1 > B2 Then
            Return B1 - B2
        Else
            Return B2 - B1
        End If
    End Function

    ''' <summary>
    ''' Sum of the absolute channel differences, ranging from 0 to 765. Example: white against black
    ''' gives 765.
    ''' </summary>
    Public Function GetColorDifference(ByVal color1 As Color, ByVal color2 As Color) As Double

        Dim r1, g1, b1 As Integer

        ' Comparing first means the larger Byte is always the one subtracted from, so the
        ' difference never goes negative.
        If color1.R > color2.R Then
            r1 = color1.R - color2.R
        Else
            r1 = color2.R - color1.R
        End If
        If color1.G > color2.G Then
            g1 = color1.G - color2.G
        Else
            g1 = color2.G - color1.G
        End If
        If color1.B > color2.B Then
            b1 = color1.B - color2.B
        Else
            b1 = color2.B - color1.B
        End If
        Return r1 + g1 + b1
    End Function

    ''' <summary>
    ''' Euclidean distance in L*a*b* between the two colors. Example: white against black gives L
    ''' 100 against 0 with a and b near 0, so about 100.
    ''' </summary>
    Public Function GetDistanceInLAB(ByVal color1 As Color, ByVal color2 As Color) As Double
        Dim L1, A1, b1, L2, A2, b2, distL, distA, distB As Double

        RGBtoCIE(color1, L1, A1, b1)
        RGBtoCIE(color2, L2, A2, b2)
        If L1 > L2 Then
            distL = L1 - L2
        Else
            distL = L2 - L1
        End If
        If A1 > A2 Then
            distA = A1 - A2
        Else
            distA = A2 - A1
        End If
        If b1 > b2 Then
            distB = b1 - b2
        Else
            distB = b2 - b1
        End If
        Return Math.Sqrt(distL * distL + distA * distA + distB * distB)
    End Function


    ''' <summary>
    ''' Gives IntervalColors colors evenly spaced strictly between the two ends, with both ends left
    ''' out. Example: black to white with 4 gives a step of 51 and the grays 51, 102, 153 and 204.
    ''' Zero or a negative count returns Nothing.
    ''' </summary>
    Public Function GetLinearDistributionOf2ColorsInRGB(ByVal color1 As Color, ByVal color2 As Color, ByVal IntervalColors As Integer) As System.Collections.ArrayList
        If IntervalColors <= 0 Then Return Nothing
        Console.WriteLine("--- LinearRGB ---")
        Dim step_r, step_g, step_b As Double
        Dim Colors As New System.Collections.ArrayList
        ' CInt makes the subtraction signed, so a lower color2 channel gives a negative step
        ' instead of overflowing a Byte.
        step_r = (CInt(color2.R) - color1.R) / (IntervalColors + 1)
        step_g = (CInt(color2.G) - color1.G) / (IntervalColors + 1)
        step_b = (CInt(color2.B) - color1.B) / (IntervalColors + 1)
        Console.WriteLine(step_r & ", " & step_g & ", " & step_b)

        For i As Integer = 1 To IntervalColors
            ' The Double arguments are rounded to Integer when passed to FromArgb.
            Colors.Add(Color.FromArgb(color1.R + step_r * i, color1.G + step_g * i, color1.B + step_b * i))
            Console.WriteLine(CInt(color1.R + step_r * i) & ", " & CInt(color1.G + step_g * i) & ", " & CInt(color1.B + step_b * i))
        Next
        Return Colors
    End Function

    ''' <summary>
    ''' Builds colorCount colors. Each one is a random point on the segment between one in-gamut
    ''' sample near color1 (radius dC1, half-height dL1) and another near color2 (radius dC2,
    ''' half-height dL2). A count of zero or less returns an empty list.
    ''' </summary>
    Public Function GenerateColor_DualBlob(ByVal color1 As Color, ByVal color2 As Color, ByVal dC1 As Integer, ByVal dL1 As Integer, ByVal dC2 As Integer, ByVal dL2 As Integer, ByVal colorCount As Integer) As System.Collections.ArrayList

        Dim L1, a1, b1, L2, a2, b2 As Double
        Dim result As New System.Collections.ArrayList

        Me.RGBtoCIE(color1, L1, a1, b1)
        Me.RGBtoCIE(color2, L2, a2, b2)

        ' Identical seeds would give a zero-length segment, so copies of color1 are returned
        ' instead of sampling.
        If color1.R = color2.R AndAlso color1.G = color2.G AndAlso color1.B = color2.B Then
            For i As Integer = 0 To colorCount - 1
                result.Add(color1)
            Next
            Return result
        End If

        Dim newColor As New Color

        For i As Integer = 0 To colorCount - 1


            Dim New_L1, New_a1, New_b1 As Double
            Dim New_L2, New_a2, New_b2 As Double

            Do

                ' Resetting to an empty Color means that any failed GetRndmLAB call keeps the loop
                ' condition true, so the draw is repeated.
                newColor = New Color
                ' GetRndmLAB overwrites its ByRef arguments, so every attempt starts again from
                ' the seed's own L*a*b* values.
                New_L1 = L1 : New_a1 = a1 : New_b1 = b1
                If GetRndmLAB(New_L1, New_a1, New_b1, dC1, dL1) Then
                    New_L2 = L2 : New_a2 = a2 : New_b2 = b2
                    If GetRndmLAB(New_L2, New_a2, New_b2, dC2, dL2) Then
                        'found color 1, continue to find color 2
                        newColor = GetRndmLAB_LinearInBetween(New_L1, New_a1, New_b1, New_L2, New_a2, New_b2)
                    End If
                End If

            Loop While newColor = Nothing

            result.Add(newColor)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Fills the cells around the mean L*a*b* of every color in ColorsList, using the cylinder
    ''' search with lightness half-height dL and chroma radius dC.
    ''' </summary>
    Public Function GenerateColor_WeightedCentroid(ByVal ColorsList As ArrayList, ByVal dL As Integer, ByVal dC As Integer, ByRef cells As Object, _
    ByVal _lightness As Integer, ByVal _chroma As Integer) As Object
        Dim L, a, b, L_Sum, a_Sum, b_Sum As Double

        For i As Integer = 0 To ColorsList.Count - 1
            Me.RGBtoCIE(ColorsList(i), L, a, b)
            L_Sum += L : a_Sum += a : b_Sum += b
        Next
        'get the average
        L = CDbl(L_Sum / ColorsList.Count)
        a = CDbl(a_Sum / ColorsList.Count)
        b = CDbl(b_Sum / ColorsList.Count)

        Return getRandColorInCyl_autoIncrementBySuccessRate(L, a, b, dL, dC, cells)
    End Function

    ''' <summary>
    ''' Widens both seeds' ranges by the given percentages and takes the overlap of their L, a and b
    ''' intervals. The cells are then filled from a cylinder centered on that overlap. Example:
    ''' dL1=10 and _lightness=50 gives 10·1.5=15, rounded back into the Integer.
    ''' </summary>
    Public Function GenerateColor_1ParamBlobIntersection(ByVal rgb1 As Color, ByVal dL1 As Integer, ByVal dC1 As Integer, ByVal rgb2 As Color, _
                ByVal dL2 As Integer, ByVal dC2 As Integer, ByRef cells As Object, _
                ByVal _lightness As Integer, ByVal _chroma As Integer) As Object
        dL1 = dL1 * (1 + _lightness / 100)
        dC1 = dC1 * (1 + _chroma / 100)
        dL2 = dL2 * (1 + _lightness / 100)
        dC2 = dC2 * (1 + _chroma / 100)
        Dim L1, a1, b1, L2, a2, b2 As Double
        Me.RGBtoCIE(rgb1, L1, a1, b1)
        Me.RGBtoCIE(rgb2, L2, a2, b2)

        System.Console.WriteLine("-------------------------")
        Dim LMax, LMin, aMax, aMin, bMax, bMin, L, a, b, dL_intersection, dC_intersection As Double

        ' The overlap runs from the higher seed's lower bound to the lower seed's upper bound.
        ' Example: L1=60, dL1=10, L2=55, dL2=10 gives 50 to 65, so the center is 57.5 with a
        ' half-height of 7.5.
        If L1 >= L2 Then
            LMin = L1 - dL1
            LMax = L2 + dL2
        Else
            LMin = L2 - dL2
            LMax = L1 + dL1
        End If

        ' Disjoint intervals collapse to the midpoint of the gap. Example: L1=60, dL1=10, L2=40,
        ' dL2=5 gives LMin=50 and LMax=45, which both become 47.5.
        If LMin > LMax Then
            System.Console.WriteLine("No L intersection!")
            LMin = LMax + (LMin - LMax) / 2
            LMax = LMin
        End If

        If a1 >= a2 Then
            aMin = a1 - dC1
            aMax = a2 + dC2
        Else
            aMin = a2 - dC2
            aMax = a1 + dC1
        End If

        If aMin > aMax Then
            System.Console.WriteLine("No A intersection!")
            aMin = aMax + (aMin - aMax) / 2
            aMax = aMin
        End If

        If b1 >= b2 Then
            bMin = b1 - dC1
            bMax = b2 + dC2
        Else
            bMin = b2 - dC2
            bMax = b1 + dC1
        End If
        If bMin > bMax Then
            System.Console.WriteLine("No B intersection!")
            bMin = bMax + (bMin - bMax) / 2
            bMax = bMin
        End If
        L = (LMax + LMin) / 2
        a = (aMax + aMin) / 2
        b = (bMax + bMin) / 2
        dL_intersection = (LMax - LMin) / 2
        ' The chroma radius is the smaller of the a and b half-spans.
        dC_intersection = Math.Min(aMax - aMin, bMax - bMin) / 2
        ' The Double half-widths are rounded into the Integer parameters. If both round to zero,
        ' the cells come back unchanged.
        Return getRandColorInCyl_autoIncrementBySuccessRate(L, a, b, dL_intersection, dC_intersection, cells)
    End Function

    ''' <summary>
    ''' Fills cellCount colors by sampling near the L*a*b* midpoint of c1 and c2. It then draws a
    ''' random point on the segment from c1 or from c2 to that sample, so results spread between the
    ''' seeds.
    ''' </summary>
    Public Function GenerateColor(ByVal c1 As Color, ByVal c2 As Color, ByVal dL As Integer, ByVal dC As Integer, ByVal cellCount As Integer) As System.Collections.ArrayList
        Dim L1, a1, b1, L2, a2, b2 As Double
        Me.RGBtoCIE(c1, L1, a1, b1)
        Me.RGBtoCIE(c2, L2, a2, b2)

        Dim L As Double = (L1 + L2) / 2
        Dim A As Double = (a1 + a2) / 2
        Dim B As Double = (b1 + b2) / 2

        Dim palette_cie As New ArrayList
        Dim rand As New System.Random
        For i As Integer = 0 To cellCount - 1
            Dim newL As Double = L
            Dim newA As Double = A
            Dim newB As Double = B
            ' The Boolean result is ignored; on failure GetRndmLAB leaves newL, newA and newB at
            ' the midpoint, which is then used as the far end.
            GetRndmLAB(newL, newA, newB, dC, dL)
            ' Comparing two Rnd draws picks c1 or c2 with even odds.
            If Rnd() > Rnd() Then
                palette_cie.Add(GetRndmLAB_LinearInBetween(L1, a1, b1, newL, newA, newB))
            Else
                palette_cie.Add(GetRndmLAB_LinearInBetween(L2, a2, b2, newL, newA, newB))
            End If
        Next
        Return palette_cie
    End Function

    ''' <summary>
    ''' Fills every unlocked cell with a random in-gamut color from a cylinder around rgb, after
    ''' widening dL and dC by the given percentages.
    ''' </summary>
    Public Function GenerateColor(ByVal rgb As Color, ByVal dL As Integer, ByVal dC As Integer, ByRef cells As CellList, ByVal _lightness As Integer, ByVal _Chroma As Integer) As CellList
        dL = dL * (1 + _lightness / 100)
        dC = dC * (1 + _Chroma / 100)
        Dim L, a, b As Double
        Me.RGBtoCIE(rgb, L, a, b)

        Dim x As Integer
        Dim newL As Double
        Dim newA As Double
        Dim newB As Double
        Dim r As Double
        Dim Angle_random As Double
        Dim change As Double

        Dim _cell As Cell

        Do
            For Each _cell In cells.Values
                If Not _cell.isLocked Then
                    x = 0
                    Do
                        ' Lightness is uniform over ±dL. The chroma offset is r·dC at a random
                        ' angle with r uniform, so points crowd toward the cylinder's axis.
                        r = Rnd()
                        Angle_random = Rnd() * 2 * Math.PI
                        newL = L - dL + 2 * Rnd() * dL
                        newA = a + r * dC * Math.Cos(Angle_random)
                        newB = b + r * dC * Math.Sin(Angle_random)
                        x += 1
                    Loop While Not Me.CIEtoRGB(newL, newA, newB, rgb)

                    ' A cell whose first draw is in gamut adds 100, and one that needed x draws
                    ' adds 100/x. change accumulates across passes, and the loop stops once change
                    ' per cell (locked cells included in the count) reaches 10. Example: 10 cells
                    ' at 20 draws each add 50, giving 5 per cell, so another pass follows.
                    change += 1 / x * 100
                    ' The gamut test wrote the accepted color into rgb itself; the center's L, a
                    ' and b were already computed, so overwriting it does not move the cylinder.
                    _cell.cColor = rgb
                End If

            Next
            ' Every cell locked, or no cells: nothing was added to change.
            If change = 0.0 Then Exit Do
            ' After each pass the smaller of the two radii grows by 10, widening the search.
            If dC < dL Then
                dC += 10
            Else
                dL += 10
            End If

        Loop While change / cells.Count < 10

        Return cells
    End Function

    ''' <summary>
    ''' Same as the cylinder fill, but a sample is accepted only when its HSB saturation lies in
    ''' minSaturation–maxSaturation.
    ''' </summary>
    Public Function GenerateColor(ByVal rgb As Color, ByVal dL As Integer, ByVal dC As Integer, ByRef cells As Object, _
                                  ByVal _lightness As Integer, ByVal _Chroma As Integer, _
                                  ByVal minSaturation As Double, ByVal maxSaturation As Double) As Object
        dL = dL * (1 + _lightness / 100)
        dC = dC * (1 + _Chroma / 100)
        Dim L, a, b As Double
        Me.RGBtoCIE(rgb, L, a, b)
        Return getRandColorInCyl_autoIncrementBySuccessRate_SaturationRangeCutOff(L, a, b, dL, dC, cells, _
                                                    minSaturation, maxSaturation)
    End Function

    ''' <summary>
    ''' Late-bound cylinder fill used by the centroid and intersection generators. cells must expose
    ''' Values, whose items have isLocked and cColor. It follows the same pass, score and widen rule
    ''' as the CellList GenerateColor.
    ''' </summary>
    Private Function getRandColorInCyl_autoIncrementBySuccessRate(ByVal L As Double, ByVal A As Double, ByVal B As Double, ByVal dL As Integer, ByVal dC As Integer, ByRef cells As Object) As Object
        Dim x As Integer
        Dim newL As Double
        Dim newA As Double
        Dim newB As Double
        Dim r As Double
        Dim Angle_random As Double
        Dim _newColor As System.Drawing.Color
        Dim change As Double

        Dim _cell As Object

        ' With both radii zero, the cells are returned untouched without any sampling.
        If dL = 0 And dC = 0 Then Return cells

        Do
            For Each _cell In cells.Values
                If _cell.isLocked = False Then
                    x = 0
                    Do
                        r = Rnd()
                        Angle_random = Rnd() * 2 * Math.PI
                        newL = L - dL + 2 * Rnd() * dL
                        newA = A + r * dC * Math.Cos(Angle_random)
                        newB = B + r * dC * Math.Sin(Angle_random)
                        x += 1
                    Loop While Not Me.CIEtoRGB(newL, newA, newB, _newColor)

                    change += 1 / x * 100
                    _cell.cColor = _newColor
                End If

            Next
            If change = 0.0 Then Exit Do
            If dC < dL Then
                dC += 10
            Else
                dL += 10
            End If
            ' Once either radius passes 100, sampling stops even if the retry score never reached
            ' 10.
            If dL > 100 Or dC > 100 Then Exit Do
        Loop While (change / cells.Count) < 10


        Return cells
    End Function

    ''' <summary>
    ''' Cylinder fill that also filters samples by HSB saturation, which is on a 0–1 scale, so the
    ''' limits must be too. It uses the same pass, score, widen and radius cap rules as
    ''' getRandColorInCyl_autoIncrementBySuccessRate.
    ''' </summary>
    Private Function getRandColorInCyl_autoIncrementBySuccessRate_SaturationRangeCutOff(ByVal L As Double, ByVal A As Double, ByVal B As Double, ByVal dL As Integer, _
                ByVal dC As Integer, ByRef cells As Object, ByVal minSaturation As Double, ByVal maxSaturation As Double) As Object

        Dim x As Integer
        Dim newL As Double
        Dim newA As Double
        Dim newB As Double
        Dim r As Double
        Dim Angle_random As Double
        Dim _newColor As System.Drawing.Color
        Dim change As Double

        Dim _cell As Object

        If dL = 0 And dC = 0 Then Return cells

        Dim Hue, Saturation, Brightness As Double
        Do
            For Each _cell In cells.Values
                If _cell.isLocked = False Then
                    x = 0
                    Do
                        r = Rnd()
                        Angle_random = Rnd() * 2 * Math.PI
                        newL = L - dL + 2 * Rnd() * dL
                        newA = A + r * dC * Math.Cos(Angle_random)
                        newB = B + r * dC * Math.Sin(Angle_random)
                        x += 1
                        ' Out-of-gamut samples simply repeat the loop. After 100 draws, the next
                        ' in-gamut sample is accepted without the saturation check.
                        If Me.CIEtoRGB(newL, newA, newB, _newColor) Then
                            If x > 100 Then Exit Do
                            Me.RGBtoHSB(_newColor, Hue, Saturation, Brightness)
                            If Not (Saturation >= minSaturation And Saturation <= maxSaturation) Then Continue Do
                            Exit Do
                        End If
                    Loop While True
                    change += 1 / x * 100
                    _cell.cColor = _newColor
                End If
            Next


            If change = 0.0 Then Exit Do

            If dC < dL Then
                dC += 10
            Else
                dL += 10
            End If

            If dL > 100 Or dC > 100 Then Exit Do
        Loop While (change / cells.Count) < 10


        Return cells
    End Function

    ''' <summary>
    ''' Replaces L, A and B with a random in-gamut point inside the cylinder of chroma radius dC and
    ''' half-height dL around them, returning True. Note the argument order: dC comes before dL. If
    ''' none of 1000 draws is in gamut, it returns False and leaves the inputs unchanged.
    ''' </summary>
    Private Function GetRndmLAB(ByRef L As Double, ByRef A As Double, ByRef B As Double, ByVal dC As Integer, ByVal dL As Integer) As Boolean

        Dim x As Integer
        Dim r, Angle_random As Double
        Dim _newColor As System.Drawing.Color
        Dim tryCount As Integer = 1000
        Dim newL, newA, newB As Double
        newL = L : newA = A : newB = B

        x = 0
        Do
            x += 1
            r = Rnd()
            Angle_random = Rnd() * 2 * Math.PI
            ' Each retry starts again from the inputs, so the point stays within dL and dC of them.
            newL = L - dL + 2 * Rnd() * dL
            newA = A + r * dC * Math.Cos(Angle_random)
            newB = B + r * dC * Math.Sin(Angle_random)
            ' The limit is checked after x is incremented but before the gamut test, so exactly
            ' draws 1 to 1000 are tested.
            If x > tryCount Then Return False
        Loop While Not CIEtoRGB(newL, newA, newB, _newColor)
        L = newL : A = newA : B = newB
        Return True
    End Function

    ''' <summary>
    ''' Gives the color of a random in-gamut point on the L*a*b* segment between the two ends,
    ''' repeating fresh draws of alpha in 0–1 until CIEtoRGB accepts one.
    ''' </summary>
    Private Function GetRndmLAB_LinearInBetween(ByVal L1 As Double, ByVal A1 As Double, ByVal B1 As Double, ByVal L2 As Double, ByVal A2 As Double, ByVal B2 As Double) As System.Drawing.Color

        Dim i As Integer = 0
        Dim L, A, B As Double
        Dim newColor As Color
        Dim alpha As Double

        Do
            alpha = Rnd()
            i += 1
            ' All three axes share alpha, so the point lies on the straight segment between the
            ' two ends.
            L = L1 + alpha * (L2 - L1)
            A = A1 + (A2 - A1) * alpha
            B = B1 + (B2 - B1) * alpha
        Loop While Not CIEtoRGB(L, A, B, newColor)
        Return newColor
    End Function


End Class
