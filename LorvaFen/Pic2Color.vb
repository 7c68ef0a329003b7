''' <summary>
''' Reduces a bitmap to a small palette of representative colors. mkscheme first counts pixels per
''' color after cutting each channel down to 16 levels. hash2rgbs then clusters those colors around
''' eight seed colors, repeatedly moving each center to the pixel-weighted average of its members
''' until a pass leaves the centers unchanged. Finally it orders the centers by a slightly
''' brightened packed RGB value.
''' </summary>
Public Class Pic2Color

    Private _ColorCount As Integer = 8

    'Main function, takes a Bitmap and a int, returns a ArrayList. 
    Public Function BitmapToRGBIntegerArray(ByVal bm As Bitmap, ByVal ColorCount As Integer) As ArrayList
        ' The result always holds eight entries, one per seed center in hash2rgbs. Each entry is
        ' an Integer() of red, green and blue followed by a 0.
        Return hash2rgbs(mkscheme(bm))
    End Function
    'covert RGB array[3] to a int value
    Private Function rgb2idx(ByVal rgb() As Integer) As Integer
        ' Shifts bind tighter than Or, so {16, 32, 48} packs to &H102030, which is 1056816.
        Return rgb(0) << 16 Or rgb(1) << 8 Or rgb(2)
    End Function
    'converts an int value in form of 00RRGGBB to an array of three RGB values scaled 0..255
    Private Function idx2rgb(ByVal color As Integer) As Integer()
        ' Shifts bind tighter than And, so each channel is shifted and then masked. The fourth
        ' element is always 0 and is never read by the code here.
        Return (New Integer() {color >> 16 And &HFF, color >> 8 And &HFF, color And &HFF, 0})
    End Function
    'make scheme of an image: count the pixels of each reduced color
    Private Function mkscheme(ByVal img As Bitmap) As SortedList
        Dim Pixel As Integer, nowPixel As Color
        Dim nowPixelInt As Integer
        Dim rgb() As Integer = New Integer() {0, 0, 0, 0}
        Dim showHash As New SortedList
        Dim idx As Integer

        'updates hash-table with the image pixel values
        For x As Integer = 0 To img.Width - 1
            For y As Integer = 0 To img.Height - 1
                nowPixel = img.GetPixel(x, y)
                nowPixelInt = nowPixel.ToArgb()
                ' Masking with &HFFFFFF drops the alpha byte, so pixels that differ only in
                ' transparency are counted as one color.
                Pixel = nowPixelInt And 16777215
                rgb = idx2rgb(Pixel)
                ' Flooring to a multiple of 16 turns 200 into 192. This leaves 16 levels per
                ' channel and at most 4096 distinct keys.
                rgb(0) = (Math.Floor(rgb(0) / 16)) * 16
                rgb(1) = (Math.Floor(rgb(1) / 16)) * 16
                rgb(2) = (Math.Floor(rgb(2) / 16)) * 16
                idx = rgb2idx(rgb)

                ' Scan order does not matter; each key's value ends up as the number of pixels
                ' that reduce to that color.
                If showHash.ContainsKey(idx) Then
                    showHash(idx) = showHash(idx) + 1
                Else
                    showHash.Add(idx, 1)
                End If
            Next y
        Next x

        Return showHash
    End Function
    'convert a hash-table of pixel values into array of NC (if possible) most used colors
    Private Function hash2rgbs(ByVal hashColors As SortedList) As ArrayList
        Dim idx As Integer
        Dim rgb As Integer()
        Dim hashRGB As New SortedList, hashIDC As New SortedList
        Dim retRGBs As ArrayList, idx2colorbase As ArrayList
        ' Keys of the incoming SortedList are unique, so each color gets one decoded RGB array in
        ' hashRGB and its pixel count in hashIDC, both under the same key.
        For Each idx In hashColors.Keys
            rgb = idx2rgb(idx)
            If Not hashRGB.ContainsKey(idx) Then
                hashRGB(idx) = rgb
                hashIDC(idx) = hashColors(idx)
            Else
                hashIDC(idx) = hashIDC(idx) + hashColors(idx)
            End If
        Next idx

        Dim periods As Integer
        idx2colorbase = New ArrayList()
        ' The eight seed centers are black, white, the three secondaries and the three primaries.
        ' Their count fixes how many colors every later pass, and the result, contains.
        idx2colorbase.Add(New Integer() {0, 0, 0})
        idx2colorbase.Add(New Integer() {255, 255, 255})
        idx2colorbase.Add(New Integer() {255, 255, 0})
        idx2colorbase.Add(New Integer() {255, 0, 255})
        idx2colorbase.Add(New Integer() {0, 255, 255})
        idx2colorbase.Add(New Integer() {255, 0, 0})
        idx2colorbase.Add(New Integer() {0, 255, 0})
        idx2colorbase.Add(New Integer() {0, 0, 255})
        periods = 0
        Do
            periods += 1
            Dim clrs As ArrayList
            clrs = New ArrayList
            For idx = 0 To idx2colorbase.Count - 1
                clrs.Add(New ArrayList)
            Next idx

            'put all colors in image ref to closest idx2colorbase entry
            Dim retList As ArrayList, minDist As Integer, dist As Integer, minIDC As Integer
            For Each idx In hashRGB.Keys
                ' 769 exceeds 765, the largest possible three-channel distance, so the first
                ' center always sets minDist. The strict < means ties go to the earlier center.
                ' For example, gray {128,128,128} is 381 from white but 382 from yellow, so it
                ' joins white.
                minDist = 257 + 256 + 256
                minIDC = 7
                For i As Integer = 0 To idx2colorbase.Count - 1
                    dist = kdist(idx2colorbase(i), hashRGB(idx))
                    If dist < minDist Then
                        minDist = dist
                        minIDC = i
                    End If
                Next i
                retList = clrs(minIDC)
                retList.Add(idx)
            Next idx

            Dim wasChanged As Boolean, c() As Integer, c3() As Integer, ri As Integer
            Dim idxList As ArrayList, cnt As Integer
            retRGBs = New ArrayList
            cnt = 0

            Dim cr As Long, cg As Long, cb As Long, colorCount As Long, _RGB As Integer()
            Dim cc As Long
            For Each idxList In clrs
                cnt = cnt + 1 'number of an color
                cr = 0 'summary red
                cg = 0 'summary green
                cb = 0 'summary blue
                colorCount = 0 ' counted colors
                For Each idx In idxList 'prebrowse all colors
                    ' cc is the pixel count for this reduced color. Heavily used colors therefore
                    ' pull the center toward themselves.
                    cc = hashIDC(idx) 'counted current color
                    _RGB = hashRGB(idx)
                    ' Sums are weighted by pixel count, in Long so large photos don't overflow.
                    cr = cr + _RGB(0) * cc
                    cg = cg + _RGB(1) * cc
                    cb = cb + _RGB(2) * cc
                    colorCount = colorCount + cc
                Next idx
                ' For example, {16,0,0} counted 3 times and {48,0,0} counted once give a red sum
                ' of 96 over 4 pixels, so the new red is 24.
                If colorCount <> 0 Then
                    ' calculate average value
                    retRGBs.Add(New Integer() {Math.Floor(cr / colorCount), Math.Floor(cg / colorCount), Math.Floor(cb / colorCount)})
                Else
                    ' An empty cluster gets half the average of the centers computed so far in
                    ' this pass. If it is the first cluster, avg returns {127,127,127}, so it
                    ' becomes {63,63,63}.
                    c3 = mid(avg(retRGBs)) 'Average
                    retRGBs.Add(c3) ' if no any colors was used, add average or "center" color
                End If
            Next idxList
            wasChanged = False
            ' Each cluster adds exactly one center to retRGBs. The check counts every old/new pair
            ' with identical RGB values, and a count below the number of centers marks the pass as
            ' changed.
            If retRGBs.Count <> idx2colorbase.Count Then
                wasChanged = True
            Else
                Dim matches As Integer = 0
                For i As Integer = 0 To idx2colorbase.Count - 1
                    c = idx2colorbase(i)
                    For ri = 0 To retRGBs.Count - 1
                        c3 = retRGBs(ri)
                        If c3(0) = c(0) And c3(1) = c(1) And c3(2) = c(2) Then matches += 1
                    Next ri
                Next i
                If matches < retRGBs.Count Then wasChanged = True
            End If

            ' Changed centers seed the next pass. There is no pass limit, so the loop runs until
            ' the centers stop moving.
            If wasChanged Then
                idx2colorbase = retRGBs
            Else
                Exit Do
            End If
        Loop

        Dim idxs As ArrayList, ci As Integer, red As Double, green As Double, blue As Double
        idxs = New ArrayList()
        ' make order of colors
        For ci = 0 To retRGBs.Count - 1
            rgb = retRGBs(ci)
            red = rgb(0)
            green = rgb(1)
            blue = rgb(2)
            ' Each channel is raised by 5% and capped at 255. For example, {200,100,250} becomes
            ' {210,105,255}.
            red *= 1.05
            If red > 255 Then red = 255
            green *= 1.05
            If green > 255 Then green = 255
            blue *= 1.05
            If blue > 255 Then blue = 255
            idxs.Add(Me.rgb2idx(New Integer() {Math.Floor(red), Math.Floor(green), Math.Floor(blue)}))
        Next ci
        If retRGBs.Count <> 0 Then
            ' Sorting the packed integers orders colors by red, then green, then blue. The stored
            ' result is the brightened, unpacked value rather than the original center.
            idxs.Sort()
            For ci = 0 To idxs.Count - 1
                retRGBs(ci) = idx2rgb(idxs(ci))
            Next ci
        End If
        Return retRGBs
    End Function

    ''' <summary>
    ''' The distance is the sum of absolute channel differences over the first three elements only.
    ''' For example, {0,0,0} to {10,20,30} is 60.
    ''' </summary>
    Private Function kdist(ByVal ref() As Integer, ByVal p() As Integer) As Integer
        Dim retDist As Integer
        For i As Integer = 0 To 2
            retDist = retDist + Math.Abs(ref(i) - p(i))
        Next i
        Return retDist
    End Function
    Private Function avg(ByVal rgbs As ArrayList) As Integer()
        Dim n As Integer = rgbs.Count, rs As Integer, gr As Integer, bl As Integer, rgb As Integer()
        ' An empty list falls back to mid-gray.
        If n <> 0 Then
            For Each rgb In rgbs
                rs += rgb(0)
                gr += rgb(1)
                bl += rgb(2)
            Next rgb
            Return New Integer() {Math.Floor(rs / n), Math.Floor(gr / n), Math.Floor(bl / n)}
        End If
        Return New Integer() {127, 127, 127}
    End Function
    ''' <summary>
    ''' Each channel is halved and floored, so {127,127,127} becomes {63,63,63}.
    ''' </summary>
    Private Function mid(ByVal q() As Integer) As Integer()
        Return New Integer() {Math.Floor(q(0) / 2), Math.Floor(q(1) / 2), Math.Floor(q(2) / 2)}
    End Function
End Class
