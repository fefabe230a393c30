Option Explicit On
Option Strict On
Imports System.Globalization
Imports System.Runtime.InteropServices

''' <summary>
''' Holds no state, so every result depends only on the arguments.
''' </summary>
Public Module AngleHelper
    '''<summary>Convert degrees to radians.</summary>
    '''<param name="degrees">Angle in degrees.</param>
    '''<returns>Angle in radians.</returns>
    Public Function ToRadians(ByVal degrees As Double) As Double
        Return degrees * (Math.PI / 180.0)
    End Function

    '''<summary>Convert radians to degrees.</summary>
    '''<param name="radians">Angle in radians.</param>
    '''<returns>Angle in degrees.</returns>
    Public Function ToDegrees(ByVal radians As Double) As Double
        Return radians * (180.0 / Math.PI)
    End Function

    '''<summary>Convert degrees to hours.</summary>
    '''<param name="degrees">Angle in degrees.</param>
    '''<returns>Angle in hours.</returns>
    Public Function DegreesToHours(ByVal degrees As Double) As Double
        ' 360 degrees over 24 hours gives 15 degrees per hour.
        Return degrees * (1.0 / 15.0)
    End Function

    '''<summary>Convert hours to degrees.</summary>
    '''<param name="hours">Angle in hours.</param>
    '''<returns>Angle in degrees.</returns>
    Public Function HoursToDegrees(ByVal hours As Double) As Double
        Return hours * 15.0
    End Function

    '''<summary>Convert radians to hours.</summary>
    '''<param name="radians">Angle in radians.</param>
    '''<returns>Angle in hours.</returns>
    Public Function RadiansToHours(ByVal radians As Double) As Double
        ' Pi radians is 12 hours, hence the factor 12/pi.
        Return radians * (12.0 / Math.PI)
    End Function

    '''<summary>Convert hours to radians.</summary>
    '''<param name="hours">Angle in hours.</param>
    '''<returns>Angle in radians.</returns>
    Public Function HoursToRadians(ByVal hours As Double) As Double
        Return hours * (Math.PI / 12.0)
    End Function

    '''<summary>Convert a fraction of a day to hours.</summary>
    '''<param name="days">Time in days.</param>
    '''<returns>Time in hours.</returns>
    Public Function DayFractionToHours(ByVal days As Double) As Double
        Return days * 24.0
    End Function

    '''<summary>Convert hours to a fraction of a day.</summary>
    '''<param name="hours">Time in hours.</param>
    '''<returns>Time in days.</returns>
    Public Function HoursToDayFraction(ByVal hours As Double) As Double
        Return hours * (1.0 / 24.0)
    End Function

    '''<summary>Put a value in the range 0 to 1.</summary>
    '''<param name="value">Value.</param>
    '''<returns>Fractional part of the value.</returns>
    Public Function NormalizeUnit(ByVal value As Double) As Double
        ' reduce to between 0 and 1
        Dim x As Double = (value / 1.0)
        ' Floor-based remainder lands in [0, 1) for finite input, where Mod would keep the sign:
        ' -0.25 gives 0.75. Infinity gives NaN because Infinity minus Floor(Infinity) is NaN.
        Dim y As Double = 1.0 * (x - Math.Floor(x))
        If y < 0 Then y = 1.0 + y
        Return y
    End Function

    '''<summary>Put an angle in degrees in the range 0&deg; - 180&deg;.</summary>
    '''<param name="degrees">Angle in degrees.</param>
    '''<returns>Angle in degrees.</returns>
    Public Function NormalizeHalfCircle(ByVal degrees As Double) As Double
        ' reduce to between 0 and 180
        Dim x As Double = (degrees / 180.0)
        ' Same floor remainder scaled to 180: -30 gives x = -1/6, Floor -1, so 180 * 5/6 = 150.
        Dim y As Double = 180.0 * (x - Math.Floor(x))
        If y < 0 Then y = 180.0 + y
        Return y
    End Function

    '''<summary>Put an angle in degrees in the range ±180&deg;.</summary>
    '''<param name="degrees">Angle in degrees.</param>
    '''<returns>Angle in degrees.</returns>
    Public Function NormalizeSignedDegrees(ByVal degrees As Double) As Double
        ' reduce to between -180 and +180
        Dim x As Double = (degrees / 360.0)
        ' y starts in [0, 360), and anything above 180 is moved down by a full turn, so the result
        ' is in (-180, 180]: -450 gives x = -1.25, y = 270, returned as -90.
        Dim y As Double = 360.0 * (x - Math.Floor(x))
        If y < -180 Then
            y += 360.0
        ElseIf y > 180 Then
            y -= 360.0
        End If
        Return y
    End Function

    '''<summary>Put an angle in radians in the range ±π radians.</summary>
    '''<param name="radians">Angle in radians.</param>
    '''<returns>Angle in radians.</returns>
    Public Function NormalizeSignedRadians(ByVal radians As Double) As Double
        ' reduce to between -pi and +pi
        Dim x As Double = (0.5 * radians / Math.PI)
        ' Same reduction in radians, with the period 2pi and the result in (-pi, pi].
        Dim y As Double = 2.0 * Math.PI * (x - Math.Floor(x))
        If y < -Math.PI Then
            y += 2.0 * Math.PI
        ElseIf y > Math.PI Then
            y -= 2.0 * Math.PI
        End If
        Return y
    End Function

    '''<summary>Put an angle in degrees in the range 0&deg; - 360&deg;.</summary>
    '''<param name="degrees">Angle in degrees.</param>
    '''<returns>Angle in degrees.</returns>
    Public Function NormalizeDegrees(ByVal degrees As Double) As Double
        ' reduce to between 0 and 360
        Dim x As Double = (degrees / 360.0)
        ' 725 gives x = 2.0139 and y = 5; -10 gives y = 350.
        Dim y As Double = 360.0 * (x - Math.Floor(x))
        If y < 0 Then
            y = 360.0 + y
        End If
        Return y
    End Function

    '''<summary>Put an angle in radians in the range 0 - 2π radians.</summary>
    '''<param name="radians">Angle in radians.</param>
    '''<returns>Angle in radians.</returns>
    Public Function NormalizeRadians(ByVal radians As Double) As Double
        ' reduce to between 0 and +2pi
        Dim x As Double = (0.5 * radians / Math.PI)
        ' Radian form of NormalizeDegrees, result in [0, 2pi).
        Dim y As Double = 2.0 * Math.PI * (x - Math.Floor(x))
        If y < 0.0 Then
            y = 2.0 * Math.PI + y
        End If
        Return y
    End Function

    '''<summary>Reduce a time value to be between 0 and 24 hours.</summary>
    '''<param name="hours">Number of hours.</param>
    '''<returns>Number of hours.</returns>
    '''<remarks>This function takes &lt;tt&gt;Infinity&lt;/tt&gt; or &lt;tt&gt;NaN&lt;/tt&gt; to be
    '''an error and returns those arguments unmodified.</remarks>
    Public Function NormalizeHours(ByVal hours As Double) As Double
        ' reduce to between 0 and 24 hours
        If Double.IsInfinity(hours) OrElse Double.IsNaN(hours) Then
            Return hours
        End If
        ' Unlike the angle reducers, Infinity and NaN are returned unchanged by the check above.
        ' The result is in [0, 24): -1 gives 23, 24 gives 0.
        Dim x As Double = (hours / 24.0)
        Dim y As Double = 24.0 * (x - Math.Floor(x))
        If y < 0.0 Then y += 24.0
        Return y
    End Function

    '''<summary>Reduce a time value to be between <i>baseHours</i> and <i>baseHours</i> + 24 hours.</summary>
    '''<param name="hours">Number of hours.</param>
    '''<param name="baseHours">Number of hours.</param>
    '''<returns>Number of hours.</returns>
    Public Function NormalizeHoursFrom(ByVal hours As Double, ByVal baseHours As Double) As Double
        ' Result is in [baseHours, baseHours + 24): hours 1 and base 22 give NormalizeHours(-21) =
        ' 3, then 25.
        Return AngleHelper.NormalizeHours(hours - baseHours) + baseHours
    End Function

    '''<summary>Reduce a time value to be above <i>baseHours</i> and up to <i>baseHours</i> + 24 hours.</summary>
    '''<param name="hours">Number of hours.</param>
    '''<param name="baseHours">Number of hours.</param>
    '''<returns>Number of hours.</returns>
    Public Function NormalizeHoursFromPositive(ByVal hours As Double, ByVal baseHours As Double) As Double
        ' Result is in (baseHours, baseHours + 24], except that hours equal to baseHours gives
        ' baseHours, because a zero difference is returned as 0.
        Return AngleHelper.NormalizeHoursPositive(hours - baseHours) + baseHours
    End Function

    '''<summary>Reduce a time value toward the range (0, 24] hours.</summary>
    '''<param name="hours">Number of hours.</param>
    '''<returns>Number of hours.</returns>
    '''<remarks>This function takes &lt;tt&gt;Infinity&lt;/tt&gt; or &lt;tt&gt;NaN&lt;/tt&gt; to be
    '''an error and returns those arguments unmodified.</remarks>
    Public Function NormalizeHoursPositive(ByVal hours As Double) As Double
        ' reduce to between 0 and 24 hours, not including 0 but just
        If Double.IsInfinity(hours) OrElse Double.IsNaN(hours) Then
            Return hours
        End If
        ' Zero is the one input that comes back as 0; every other whole multiple of 24 maps to 24.
        If hours = 0.0 Then Return 0.0
        Dim x As Double = (hours / 24.0)
        Dim y As Double = 24.0 * (x - Math.Floor(x))
        ' 48 gives y = 0, which becomes 24; -24 also becomes 24.
        If y <= 0.0 Then y += 24.0
        Return y
    End Function

    '''<summary>Truncate a time value to between 0 and 24 hours.</summary>
    '''<param name="hours">Number of hours.</param>
    '''<returns>Number of hours.</returns>
    '''<remarks>This function takes &lt;tt&gt;Infinity&lt;/tt&gt; or &lt;tt&gt;NaN&lt;/tt&gt; to be
    '''an error and returns those arguments unmodified.</remarks>
    Public Function ClampHours(ByVal hours As Double) As Double
        ' truncate to between 0 and 24 hours
        If Double.IsInfinity(hours) OrElse Double.IsNaN(hours) Then
            Return hours
        End If
        ' Clamps instead of wrapping: 25 gives 24 and -1 gives 0.
        hours = If(hours > 24.0, 24.0, hours)
        hours = If(hours < 0.0, 0.0, hours)
        Return hours
    End Function

    '''<summary>Truncate a time value to between <i>baseHours</i> and <i>baseHours</i> + 24 hours.</summary>
    '''<param name="hours">Number of hours.</param>
    '''<param name="baseHours">Number of hours.</param>
    '''<returns>Number of hours.</returns>
    '''<remarks>This function takes &lt;tt&gt;Infinity&lt;/tt&gt; or &lt;tt&gt;NaN&lt;/tt&gt; to be
    '''an error and returns those arguments unmodified.</remarks>
    Public Function ClampHoursRange(ByVal hours As Double, ByVal baseHours As Double) As Double
        ' truncate to between baseHours and baseHours + 24 hours
        If Double.IsInfinity(hours) OrElse Double.IsNaN(hours) Then
            Return hours
        End If
        ' The upper bound is applied first and then the lower one.
        hours = If(hours > baseHours + 24.0, baseHours + 24.0, hours)
        hours = If(hours < baseHours, baseHours, hours)
        Return hours
    End Function

    ' =========================
    ' = Conversion to strings =
    ' =========================

    '''<summary>Convert a date and a time of day to a date and time string.</summary>
    '''<param name="dateValue">Date.</param>
    '''<param name="hours">Time (in hours).</param>
    '''<returns>String (DD MMM YYYY HH:MM).</returns>
    Public Function FormatDateHoursMinutes(ByVal dateValue As Date, ByVal hours As Double) As String
        ' The day shift goes into the date part, so the time part is called with showDay False and
        ' does not repeat it as a suffix.
        Return AngleHelper.FormatDate(dateValue, hours) + Space(1) + AngleHelper.FormatHoursMinutesWithDay(hours, False)
    End Function

    '''<summary>Convert a time to a time string.</summary>
    '''<param name="hours">Time (in hours).</param>
    '''<returns>String (HH:MM).</returns>
    '''<remarks>If <i>hours</i> is &lt;tt&gt;NaN&lt;/tt&gt;, the time is invalid.</remarks>
    Public Function FormatHoursMinutes(ByVal hours As Double) As String
        Return AngleHelper.FormatHoursMinutesWithDay(hours, False)
    End Function

    '''<summary>Convert a time to a time string.</summary>
    '''<param name="hours">Time (in hours).</param>
    '''<returns>String (HH:MM).</returns>
    '''<remarks>If <i>hours</i> is &lt;tt&gt;NaN&lt;/tt&gt;, the time is invalid.</remarks>
    Public Function FormatHhMm(ByVal hours As Double) As String
        If Double.IsNaN(hours) OrElse Double.IsInfinity(hours) OrElse hours > 24.0 OrElse hours < 0 Then
            Return "__:__"
        End If
        ' Input above 24 or below 0 shows the placeholder instead of being wrapped. Exactly 24
        ' shows as 24:00.
        Dim h As Integer = CInt(Math.Floor(hours))
        ' CInt rounds to the nearest integer, so minutes are rounded: 10.2575 h gives 15.45 min,
        ' shown as 10:15.
        Dim m As Integer = CInt((hours - h) * 60.0)
        If m = 60 Then h += 1 : m = 0
        Return h.ToString("00", CultureInfo.InvariantCulture) + ":" + m.ToString("00", CultureInfo.InvariantCulture)
    End Function

    Public Function FormatHoursMinutesWithDay(ByVal hours As Double, ByVal showDay As Boolean) As String
        Dim st As String = ""
        If Double.IsNaN(hours) Then Return "__:__"
        If Double.IsPositiveInfinity(hours) Then Return "++:++"
        If Double.IsNegativeInfinity(hours) Then Return "--:--"
        Dim days As Integer
        ' Whole days are removed first: 26 gives days = 1 and 02:00. CInt raises OverflowException
        ' when the day count is past the Int32 range.
        If hours >= 24.0 Then
            days = CInt(Math.Floor(hours / 24.0))
            hours -= days * 24.0
            If showDay Then
                If days <= 1 Then
                    st = " on following day"
                Else
                    st = " on next " + days.ToString() + "days"
                End If
            End If
        ElseIf hours < 0.0 Then
            ' Rounds the day count up, so that the hours end up
            ' non-negative: -1 gives days = 1 and 23:00.
            days = CInt(Math.Ceiling(hours / -24.0))
            hours += days * 24.0
            If showDay Then
                If days <= 1 Then
                    st = " on preceding day"
                Else
                    st = " on previous " + days.ToString() + "days"
                End If
            End If
        End If
        ' Hours here are the folded value, not the argument.
        Dim h As Integer = CInt(Math.Floor(hours))
        Dim m As Integer = CInt((hours - h) * 60.0)
        If m = 60 Then h += 1 : m = 0
        Return h.ToString("00", CultureInfo.InvariantCulture) + ":" + m.ToString("00", CultureInfo.InvariantCulture) + st
    End Function

    '''<summary>Convert a date and a time of day to a date and time string.</summary>
    '''<param name="dateValue">Date.</param>
    '''<param name="hours">Time (in hours).</param>
    '''<returns>String (DD MMM YYYY HH:MM:SS).</returns>
    '''<remarks>If <i>hours</i> is &lt;tt&gt;NaN&lt;/tt&gt;, the time is invalid.</remarks>
    Public Function FormatDateHmsWithDay(ByVal dateValue As Date, ByVal hours As Double) As String
        Return AngleHelper.FormatDate(dateValue, hours) + Space(1) + AngleHelper.FormatHmsWithDay(hours, False)
    End Function

    '''<summary>Convert a time to a time string.</summary>
    '''<param name="hours">Time (in hours).</param>
    '''<returns>String (HH:MM:SS).</returns>
    '''<remarks>If <i>hours</i> is &lt;tt&gt;NaN&lt;/tt&gt;, the time is invalid.</remarks>
    Public Function FormatHmsNoDaySuffix(ByVal hours As Double) As String
        Return AngleHelper.FormatHmsWithDay(hours, False)
    End Function

    '''<summary>Convert a time to a time string.</summary>
    '''<param name="hours">Time (in hours).</param>
    '''<returns>String (HH:MM:SS).</returns>
    '''<remarks>If <i>hours</i> is &lt;tt&gt;NaN&lt;/tt&gt;, the time is invalid.</remarks>
    Public Function FormatHms(ByVal hours As Double) As String
        If Double.IsNaN(hours) OrElse Double.IsInfinity(hours) OrElse hours > 24.0 OrElse hours < 0 Then
            Return "__:__:__"
        End If
        Dim h As Integer = CInt(Math.Floor(hours))
        ' Minutes are floored so that seconds keep the rest, and CInt rounds the seconds: 1.5125 h
        ' gives 30.75 min, shown as 01:30:45.
        Dim m As Integer = CInt(Math.Floor((hours - h) * 60.0))
        Dim s As Integer = CInt((((hours - h) * 60.0) - m) * 60.0)
        If s = 60 Then m += 1 : s = 0
        If m = 60 Then h += 1 : m = 0
        Return h.ToString("00", CultureInfo.InvariantCulture) _
            + ":" + m.ToString("00", CultureInfo.InvariantCulture) _
            + ":" + s.ToString("00", CultureInfo.InvariantCulture)
    End Function

    Public Function FormatHmsWithDay(ByVal hours As Double, ByVal showDay As Boolean) As String
        Dim st As String = ""
        If Double.IsNaN(hours) Then Return "__:__:__"
        If Double.IsPositiveInfinity(hours) Then Return "++:++:++"
        If Double.IsNegativeInfinity(hours) Then Return "--:--:--"
        Dim days As Integer
        If hours >= 24.0 Then
            days = CInt(Math.Floor(hours / 24.0))
            hours -= days * 24.0
            If showDay Then
                If days <= 1 Then
                    st = " on following day"
                Else
                    st = " on next " + days.ToString() + "days"
                End If
            End If
        ElseIf hours < 0.0 Then
            days = CInt(Math.Ceiling(hours / -24.0))
            hours += days * 24.0
            If showDay Then
                If days <= 1 Then
                    st = " on preceding day"
                Else
                    st = " on previous " + days.ToString() + "days"
                End If
            End If
        End If
        ' Same split as FormatHms, applied after the day folding above.
        Dim h As Integer = CInt(Math.Floor(hours))
        Dim m As Integer = CInt(Math.Floor((hours - h) * 60.0))
        Dim s As Integer = CInt((((hours - h) * 60.0) - m) * 60.0)
        If s = 60 Then m += 1 : s = 0
        If m = 60 Then h += 1 : m = 0
        Return h.ToString("00", CultureInfo.InvariantCulture) _
            + ":" + m.ToString("00", CultureInfo.InvariantCulture) _
            + ":" + s.ToString("00", CultureInfo.InvariantCulture) + st
    End Function

    '''<summary>Convert a date and a time of day to a date and time string.</summary>
    '''<param name="dateValue">Date.</param>
    '''<param name="hours">Time (in hours).</param>
    '''<returns>String (DD MMM YYYY HH:MM:SS.SSS).</returns>
    '''<remarks>If <i>hours</i> is &lt;tt&gt;NaN&lt;/tt&gt;, the time is invalid.</remarks>
    Public Function FormatDateHmsFractional(ByVal dateValue As Date, ByVal hours As Double) As String
        Return AngleHelper.FormatDate(dateValue, hours) + Space(1) + AngleHelper.FormatHmsFractionalWithDay(hours, False)
    End Function

    '''<summary>Convert a time to a time string.</summary>
    '''<param name="hours">Time (in hours).</param>
    '''<returns>String (HH:MM:SS.SSS).</returns>
    '''<remarks>If <i>hours</i> is &lt;tt&gt;NaN&lt;/tt&gt;, the time is invalid.</remarks>
    Public Function FormatHmsFractionalNoDaySuffix(ByVal hours As Double) As String
        Return AngleHelper.FormatHmsFractionalWithDay(hours, False)
    End Function

    '''<summary>Convert a time to a time string.</summary>
    '''<param name="hours">Time (in hours).</param>
    '''<returns>String (HH:MM:SS.SSS).</returns>
    '''<remarks>If <i>hours</i> is &lt;tt&gt;NaN&lt;/tt&gt;, the time is invalid.</remarks>
    Public Function FormatHmsFractional(ByVal hours As Double) As String
        If Double.IsNaN(hours) OrElse Double.IsInfinity(hours) OrElse hours > 24.0 OrElse hours < 0 Then
            Return "__:__:__.___"
        End If
        Dim h As Integer = CInt(Math.Floor(hours))
        Dim m As Integer = CInt(Math.Floor((hours - h) * 60.0))
        ' Seconds stay fractional, and the "00.000" format rounds them to milliseconds.
        Dim s As Double = (((hours - h) * 60.0) - m) * 60.0
        Return h.ToString("00", CultureInfo.InvariantCulture) _
            + ":" + m.ToString("00", CultureInfo.InvariantCulture) _
            + ":" + s.ToString("00.000", CultureInfo.InvariantCulture)
    End Function

    Public Function FormatHmsFractionalWithDay(ByVal hours As Double, ByVal showDay As Boolean) As String
        Dim st As String = ""
        If Double.IsNaN(hours) Then Return "__:__:__.___"
        If Double.IsPositiveInfinity(hours) Then Return "++:++:++.+++"
        If Double.IsNegativeInfinity(hours) Then Return "--:--:--.---"
        Dim days As Integer
        If hours >= 24.0 Then
            days = CInt(Math.Floor(hours / 24.0))
            hours -= days * 24.0
            If showDay Then
                If days <= 1 Then
                    st = " on following day"
                Else
                    st = " on next " + days.ToString() + "days"
                End If
            End If
        ElseIf hours < 0.0 Then
            days = CInt(Math.Ceiling(hours / -24.0))
            hours += days * 24.0
            If showDay Then
                If days <= 1 Then
                    st = " on preceding day"
                Else
                    st = " on previous " + days.ToString() + "days"
                End If
            End If
        End If
        Dim h As Integer = CInt(Math.Floor(hours))
        Dim m As Integer = CInt(Math.Floor((hours - h) * 60.0))
        ' Same split as FormatHmsFractional, applied after the day folding.
        Dim s As Double = (((hours - h) * 60.0) - m) * 60.0
        Return h.ToString("00", CultureInfo.InvariantCulture) _
            + ":" + m.ToString("00", CultureInfo.InvariantCulture) _
            + ":" + s.ToString("00.000", CultureInfo.InvariantCulture) + st
    End Function

    '''<summary>Convert a date and a time of day to a date string.</summary>
    '''<param name="dateValue">Date.</param>
    '''<param name="hours">Time (in hours) added to the date.</param>
    '''<returns>String (DD MMM YYYY).</returns>
    '''<remarks>If <i>hours</i> is &lt;tt&gt;NaN&lt;/tt&gt;, the date is invalid.</remarks>
    Private Function FormatDate(ByVal dateValue As Date, ByVal hours As Double) As String
        Dim st As String = ""
        If Double.IsNaN(hours) Then
            st = "__ ___ ____"
        ElseIf Double.IsPositiveInfinity(hours) Then
            st = "++ +++ ++++"
        ElseIf Double.IsNegativeInfinity(hours) Then
            st = "-- --- ----"
        Else
            ' The time of day in dateValue is dropped, and the hours are added from midnight, so
            ' hours of 26 show the following date and -1 the preceding one.
            Dim x As Date = dateValue.Date
            st = x.AddHours(hours).ToString("dd MMM yyyy", CultureInfo.InvariantCulture)
        End If
        Return st
    End Function

    Public Function FormatDegrees(ByVal degrees As Double) As String
        ' Uses the current culture's decimal separator, while FormatDms defaults to the invariant
        ' culture.
        Return FormatDegreesCore(degrees, CultureInfo.CurrentCulture, 2)
    End Function

    Public Function FormatDegreesWithProvider(ByVal degrees As Double, ByVal provider As IFormatProvider) As String
        Return FormatDegreesCore(degrees, provider, 2)
    End Function

    Public Function FormatDegreesPrecision(ByVal degrees As Double, ByVal decimals As Integer) As String
        Return FormatDegreesCore(degrees, CultureInfo.CurrentCulture, decimals)
    End Function

    Public Function FormatDegreesCore(ByVal degrees As Double, ByVal provider As IFormatProvider, ByVal decimals As Integer) As String
        If Double.IsNaN(degrees) OrElse Double.IsInfinity(degrees) Then
            Return "---" + ChrW(176)
        End If
        ' The angle is always shown in [0, 360): -90 is printed as 270.
        degrees = AngleHelper.NormalizeDegrees(degrees)
        Dim sb As New Text.StringBuilder
        Dim i As Integer
        For i = 0 To decimals - 1
            sb.Append("0"c)
        Next
        ' Three integer digits, then one zero per decimal: 5.5 with 2 decimals gives "005.50" and
        ' the degree sign. A decimals value of zero or less adds no zeros.
        Dim fmt As String = "000." + sb.ToString()
        Return degrees.ToString(fmt, provider) + ChrW(176)
    End Function

    Public Function FormatDms(ByVal degrees As Double) As String
        ' Invariant culture, so the seconds separator is always a point whatever the user's
        ' locale.
        Return FormatDmsCore(degrees, CultureInfo.InvariantCulture, 2)
    End Function

    Public Function FormatDmsWithProvider(ByVal degrees As Double, ByVal provider As IFormatProvider) As String
        Return FormatDmsCore(degrees, provider, 2)
    End Function

    Public Function FormatDmsPrecision(ByVal degrees As Double, ByVal decimals As Integer) As String
        Return FormatDmsCore(degrees, CultureInfo.InvariantCulture, decimals)
    End Function

    Public Function FormatDmsCore(ByVal degrees As Double, ByVal provider As IFormatProvider, ByVal decimals As Integer) As String
        If Double.IsNaN(degrees) OrElse Double.IsInfinity(degrees) Then
            Return "---" + ChrW(176)
        End If
        degrees = AngleHelper.NormalizeDegrees(degrees)

        ' extract integer and fractional parts of degrees
        Dim d As Double = CInt(Math.Floor(Math.Abs(degrees)))
        ' d and m hold whole numbers in Double variables, so that the carry steps below can
        ' compare them with 60.
        Dim m As Double = CInt(Math.Floor((Math.Abs(degrees) - d) * 60))

        ' round the seconds value to required precision
        Dim s As Double = Math.Round((((Math.Abs(degrees) - d) * 60) - m) * 60, decimals)

        ' if seconds value rounds to 60, increment minutes
        If s = 60 Then
            ' Rounding can push the seconds to 60. With 10.999999 and 2 decimals, m = 59 and s =
            ' 59.9964, which rounds to 60.00, so this gives m = 60 and then d = 11.
            m += 1 : s = 0
        End If

        ' if minutes value is now 60, increment degrees
        If m = 60 Then
            d += 1 : m = 0
        End If

        ' create the seconds format string: "00" + "." + ...
        Dim sb As New Text.StringBuilder()
        Dim i As Integer
        For i = 0 To (decimals - 1)
            sb.Append("0"c)
        Next
        ' Math.Round above accepts decimals only from 0 to 15 and raises
        ' ArgumentOutOfRangeException otherwise.
        Dim fmt As String = "00." + sb.ToString()

        ' construct the answer
        Return d.ToString("000", provider) + ChrW(176) + " " + m.ToString("00", provider) + "' " _
            + s.ToString(fmt, provider) + """"
    End Function

    Public Function TryParseAngle(ByVal text As String, <Out()> ByRef value As Double) As Boolean
        ' Minutes and seconds are limited to 0-59 by the patterns. A degree sign, a colon or a
        ' space separates the fields, and leading whitespace is not accepted.
        Dim pDeg As New Text.RegularExpressions.Regex("^(?<deg>[-+]?\d+(?:\.\d*)?)\s*°?$")
        Dim pDegMin As New Text.RegularExpressions.Regex("^(?<deg>[-+]?\d+)\s*[°: ]\s*(?<min>[0-5]?\d(?:\.\d*)?)\s*'?$")
        Dim pDegMinSec As New Text.RegularExpressions.Regex("^(?<deg>[-+]?\d+)\s*[°: ]\s*(?<min>[0-5]?\d)\s*[': ]\s*(?<sec>[0-5]?\d(?:\.\d*)?)\s*""?$")
        Dim p As Text.RegularExpressions.Match
        ' A failed parse leaves NaN in value as well as returning False. A Nothing text makes
        ' Regex.Match throw.
        value = Double.NaN

        ' try degrees format
        p = pDeg.Match(text)
        If p.Success Then
            ' Invariant culture, so only a point is accepted as the decimal separator, and "12."
            ' is a valid angle.
            value = Convert.ToDouble(p.Groups("deg").Value, System.Globalization.CultureInfo.InvariantCulture)
            Return True
        End If

        ' try degrees and minutes format
        p = pDegMin.Match(text)
        If p.Success Then
            ' "12 30" gives 12.5.
            value = Convert.ToDouble(p.Groups("deg").Value, System.Globalization.CultureInfo.InvariantCulture) + If(p.Groups("deg").Value.StartsWith("-", StringComparison.Ordinal), -1.0, 1.0) * Convert.ToDouble(p.Groups("min").Value, System.Globalization.CultureInfo.InvariantCulture) / 60.0
            Return True
        End If

        ' try degrees, minutes, and seconds format
        p = pDegMinSec.Match(text)
        If p.Success Then
            ' "12:30:36" gives 12 + 0.5 + 0.01 = 12.51.
            value = Convert.ToDouble(p.Groups("deg").Value, System.Globalization.CultureInfo.InvariantCulture) + If(p.Groups("deg").Value.StartsWith("-", StringComparison.Ordinal), -1.0, 1.0) * (Convert.ToDouble(p.Groups("min").Value, System.Globalization.CultureInfo.InvariantCulture) / 60.0 + Convert.ToDouble(p.Groups("sec").Value, System.Globalization.CultureInfo.InvariantCulture) / 3600.0)
            Return True
        End If

        Return False
    End Function
End Module
