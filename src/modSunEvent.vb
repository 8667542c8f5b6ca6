''' <summary>
''' Computes sunrise or sunset times, optionally using a twilight threshold, for a date and
''' position. SunRise and SunSet pass an event code to SunEvent. SunEvent samples the sun's altitude
''' over 24 hours through SinAltSun and fits parabolas with quad to find threshold crossings. It
''' returns an HHMM string or a marker, which the public functions turn back into a Date on the
''' input's calendar day.
''' </summary>
Module modSunEvent
    Public Function SunRise(ByVal dDate As Date, ByVal nLat As Double,
                                         ByVal nlong As Double) As Date
        Return SunRise(dDate, nLat, nlong, False)
    End Function

    Public Function SunRise(ByVal dDate As Date, ByVal nLat As Double,
                                         ByVal nlong As Double, ByVal lBegTwi As Boolean) As Date
        Dim cTime As String
        ' CInt(True) is -1 in VB, so the code is 2 with twilight and 1 without, selecting alt(2)
        ' or alt(1). SunEvent takes longitude before latitude, and tz 0 makes its hours count from
        ' 0h UT.
        cTime = SunEvent(dDate.Year, dDate.Month, dDate.Day,
                                   0, nlong, nLat, 1 + Math.Abs(CInt(lBegTwi)))
        ' No rise ("----") or sun below all day ("....") gives noon; sun above all day ("****")
        ' gives midnight.
        If cTime = "...." Or cTime = "----" Then
            SunRise = dDate.Date.AddHours(12)
        ElseIf cTime = "****" Then
            SunRise = dDate.Date
        Else
            ' For example, "0642" gives 06:42 on dDate's calendar day; dDate's own time of day is
            ' dropped.
            SunRise = dDate.Date.
                AddHours(Val(Mid(cTime, 1, 2))).
                AddMinutes(Val(Mid(cTime, 3, 2)))
        End If
    End Function

    Public Function SunSet(ByVal dDate As Date, ByVal nLat As Double,
                                        ByVal nlong As Double) As Date
        Return SunSet(dDate, nLat, nlong, False)
    End Function

    Public Function SunSet(ByVal dDate As Date, ByVal nLat As Double,
                                        ByVal nlong As Double, ByVal lEndTwi As Boolean) As Date
        Dim cTime As String
        cTime = SunEvent(dDate.Year, dDate.Month, dDate.Day,
                                   0, nlong, nLat, -1 - Math.Abs(CInt(lEndTwi)))
        If cTime = "...." Or cTime = "----" Then
            SunSet = dDate.Date.AddHours(12)
        ElseIf cTime = "****" Then
            ' With the sun above all day, the set is placed at the day's last second, mirroring
            ' SunRise's midnight.
            SunSet = dDate.Date.AddHours(23).
                AddMinutes(59).AddSeconds(59)
        Else
            SunSet = dDate.Date.
                    AddHours(Val(Mid(cTime, 1, 2))).
                    AddMinutes(Val(Mid(cTime, 3, 2)))
        End If
    End Function

    ''' <summary>
    ''' A positive EventType asks for a rise and a negative one for a set. Its absolute value
    ''' indexes alt, so it must be 1 to 4. "----" means the requested event is absent while the
    ''' other occurs.
    ''' </summary>
    Private Function SunEvent(ByVal year As Integer, ByVal month As Integer,
             ByVal day As Integer, ByVal tz As Double, ByVal glong As Double,
             ByVal glat As Double, ByVal EventType As Integer) As String
        Dim deg2rad As Double
        Dim t0 As Double, sglat As Double, cglat As Double
        Dim i As Double
        Dim flag As Integer
        Dim result As String, sinAlt As Double
        Dim EventSearch As Integer
        Dim ZFlagRise As Integer, ZFlagSet As Integer
        Dim sNoEvent As String
        Dim h0 As Double, h1 As Double, h2 As Double, hSet As Double
        Dim quadr As Integer, x1 As Double, x2 As Double, xe As Double, ye As Double
        Dim sAbove As String, sBelow As String
        Dim alt(5) As Double
        result = ""
        deg2rad = 0.0174532925
        sAbove = "****"
        sBelow = "...."
        sNoEvent = "----"
        ' Altitudes are compared as sines, which avoids an arcsine; alt(0) and alt(5) stay zero.
        alt(1) = Math.Sin(deg2rad * -0.833)
        alt(2) = Math.Sin(deg2rad * -6)
        alt(3) = Math.Sin(deg2rad * -12)
        alt(4) = Math.Sin(deg2rad * -18)


        sglat = Math.Sin(deg2rad * glat)
        cglat = Math.Cos(deg2rad * glat)
        t0 = mjd(year, month, day) - tz / 24
        EventSearch = Math.Abs(EventType)
        flag = 0
        x1 = 0
        x2 = 0
        xe = 0
        ye = 0
        ZFlagSet = 0
        ZFlagRise = 0
        quadr = 0
        i = 1
        ' Altitude at hour 0 relative to the threshold; when no crossing occurs, its sign picks
        ' "****" or "....".
        sinAlt = SinAltSun(t0, i - 1, glong, cglat, sglat) - alt(EventSearch)

        If sinAlt > 0 Then
            quadr = 1
        End If

        ' Scans two-hour windows centred on hours 1, 3, ... 23, sampled at i-1, i and i+1,
        ' covering hours 0 to 24. The scan stops early once both a rise and a set are found.
        Do While i < 25 And (ZFlagRise = 0 Or ZFlagSet = 0)
            h1 = SinAltSun(t0, i, glong, cglat, sglat) - alt(EventSearch)
            h2 = SinAltSun(t0, i + 1, glong, cglat, sglat) - alt(EventSearch)
            Call quad(sinAlt, h1, h2, flag, x1, x2, xe, ye)

            If flag = 1 Then
                ' One crossing: starting below means rising. For example, i = 5 and x1 = 0.7 give
                ' 5.7 hours, which is 05:42.
                If sinAlt < 0 Then
                    h0 = i + x1
                    ZFlagRise = 1
                Else
                    hSet = i + x1
                    ZFlagSet = 1
                End If

            End If

            If flag = 2 Then
                ' Two crossings: a negative vertex means the sun dips below in between, so it sets
                ' at x1 and rises at x2.
                If ye < 0 Then
                    h0 = i + x2
                    hSet = i + x1
                Else
                    h0 = i + x1
                    hSet = i + x2
                End If

                ZFlagRise = 1
                ZFlagSet = 1
            End If
            ' The last sample of this window becomes the first sample of the next window, which
            ' starts at hour i+1.
            sinAlt = h2
            i = i + 2
        Loop

        If ZFlagRise = 1 Or ZFlagSet = 1 Then
            If ZFlagRise = 1 Then
                If EventType > 0 Then
                    result = hrsmin(h0)
                End If
            Else
                If EventType > 0 Then
                    result = sNoEvent
                End If
            End If

            If ZFlagSet = 1 Then
                If EventType < 0 Then
                    result = hrsmin(hSet)
                End If
            Else
                If EventType < 0 Then
                    result = sNoEvent
                End If
            End If

        ElseIf quadr = 1 Then
            result = sAbove
        Else
            result = sBelow
        End If

        SunEvent = result

    End Function
    ''' <summary>
    ''' January and February count as months 13 and 14 of the prior year. For 2000-01-01: a = 4 - 19
    ''' + 499 = 484, so 729635 - 679004 + 484 + 428 + 1 = 51544.
    ''' </summary>
    Private Function mjd(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer) As Double
        Dim a As Double

        If month <= 2 Then
            month = month + 12
            year = year - 1
        End If

        a = Fix(year / 400) - Fix(year / 100) + Fix(year / 4)
        mjd = 365 * year - 679004 + a + Fix(30.6001 * (month + 1)) + day

    End Function

    ''' <summary>
    ''' Fix truncates toward zero, so frac(-1.25) is -0.25.
    ''' </summary>
    Private Function frac(ByVal x As Double) As Double
        frac = x - Fix(x)

    End Function

    ''' <summary>
    ''' Wraps to [0, 360): -30 gives 330, and 725 gives 5.
    ''' </summary>
    Private Function range(ByVal x As Double) As Double
        Dim res As Double, i As Double
        res = x / 360
        i = 360 * (res - Fix(res))

        If i < 0 Then
            i = i + 360
        End If

        range = i

    End Function

    Private Function hrsmin(ByVal T As Double) As String
        Dim w As Double, m As Double

        w = Fix(T)
        ' Rounds to the nearest minute. 6.5 gives "0630", but 6.999 gives "0660", which the
        ' callers still read as 07:00.
        m = Fix((T - w) * 60 + 0.5)
        hrsmin = Format(w, "00") & Format(m, "00")

    End Function

    Private Function lmst(ByVal mjd As Double, ByVal glong As Double) As Double
        Dim d As Double, t As Double
        d = mjd - 51544.5
        t = d / 36525
        ' The sidereal angle for days since MJD 51544.5 is wrapped, divided by 15 and offset by
        ' longitude/15. The result may exceed 24, which the cosine in SinAltSun absorbs.
        lmst = (range(280.46061837 + 360.98564736629 * d + 0.000387933 * t * t - t * t * t / 38710000)) / 15 + (glong / 15)

    End Function

    Private Sub minisun(ByVal T As Double, ByRef ra As Double, ByRef dec As Double)
        Dim pi2 As Double, coseps As Double, sineps As Double, Mm As Double
        Dim lm As Double, sinlm As Double, cosdec As Double, coslm As Double, Y As Double, sindec As Double

        pi2 = 6.283185307
        coseps = 0.91748
        sineps = 0.39778
        Mm = pi2 * frac(0.993133 + 99.997361 * T)
        lm = pi2 * frac(0.7859453 + Mm / pi2 + (6191.2 * T + (6893 * Math.Sin(Mm) + 72 * Math.Sin(2 * Mm))) / 1296000)
        sinlm = Math.Sin(lm)
        coslm = Math.Cos(lm)
        Y = coseps * sinlm
        sindec = sineps * sinlm
        cosdec = Math.Sqrt(1 - sindec * sindec)
        dec = (360 / pi2) * Math.Atan(sindec / cosdec)
        ' Doubling the half-angle arctangent gives right ascension in hours within (-12, 12);
        ' adding 24 moves negatives into [0, 24).
        ra = (48 / pi2) * Math.Atan(Y / (coslm + cosdec))
        If ra < 0 Then ra = ra + 24

    End Sub

    ''' <summary>
    ''' Fits a parabola through x = -1, 0, 1 and sets nz to the number of roots inside [-1, 1]. If
    ''' only z2 is inside, it is copied to z1. With no positive discriminant, nz is 0 and z1 and z2
    ''' keep their prior values.
    ''' </summary>
    Private Sub quad(ByVal ym As Double, ByVal yz As Double, ByVal yp As Double,
        ByRef nz As Integer, ByRef z1 As Double, ByRef z2 As Double, ByRef xe As Double, ByRef Ye As Double)

        Dim axe As Double, bxe As Double, cxe As Double, dis As Double, dx As Double

        nz = 0

        axe = 0.5 * (ym + yp) - yz
        bxe = 0.5 * (yp - ym)
        cxe = yz
        xe = (-1 * bxe) / (2 * axe)
        Ye = (axe * xe + bxe) * xe + cxe
        dis = bxe * bxe - 4 * axe * cxe

        If dis > 0 Then
            ' Half the distance between the two roots.
            dx = 0.5 * Math.Sqrt(dis) / Math.Abs(axe)
            z1 = xe - dx
            z2 = xe + dx

            If Math.Abs(z1) <= 1 Then
                nz = nz + 1
            End If

            If Math.Abs(z2) <= 1 Then
                nz = nz + 1
            End If

            If z1 < -1 Then
                z1 = z2
            End If

        End If

    End Sub

    ''' <summary>
    ''' Uses sin(alt) = sin(lat)sin(dec) + cos(lat)cos(dec)cos(tau); the caller precomputes the
    ''' latitude's sine and cosine.
    ''' </summary>
    Private Function SinAltSun(ByVal mjd0 As Double, ByVal hour As Double,
                               ByVal glong As Double, ByVal cglat As Double,
                               ByVal sglat As Double) As Double
        Dim deg2rad As Double
        Dim ra As Double, dec As Double, t As Double, tau As Double

        deg2rad = 0.0174532925
        t = mjd0 + hour / 24
        Call minisun((t - 51544.5) / 36525, ra, dec)
        ' Hour angle in degrees.
        tau = 15 * (lmst(t, glong) - ra)
        SinAltSun = sglat * Math.Sin(deg2rad * dec) + cglat * Math.Cos(deg2rad * dec) * Math.Cos(deg2rad * tau)

    End Function

End Module
