' Stand-in for the outside daily weather generator that Button18 writes out and runs: the real
' one can't be had. Same contract: started with no arguments in the current directory, it reads
' input.dat and the monthly file it names and writes <station>_gen.csv beside them, one line a
' day for the whole years asked, from 1 January. Dates are MM/dd/yyyy when this file runs as
' climasg.exe and dd/MM/yyyy under any other name (climasg_int.exe).
Module climasg

    Const first_year As Integer = 2000
    ' Share of the monthly mean radiation that a wet day receives.
    Const wet_radiation As Double = 0.6

    Dim rnd As New Random(1234)

    Sub Main()
        Dim input() As String = File.ReadAllLines("input.dat")
        Dim mon_file As String = Trim(input(0))
        Dim n_years As Integer = Val(input(1))
        Dim sd_f As Double = Val(input(2))
        Dim delta_t As Double = Val(input(3))
        Dim rain_factor As Double = Val(input(4))

        ' Month rows: month, Tmax, Tmin, rain mm/month, rain days, Rs, u2, ea.
        Dim x(12, 7) As Double
        Dim lines() As String = File.ReadAllLines(mon_file)
        For k As Integer = 2 To 13
            Dim f() As String = lines(k).Split(","c)
            Dim m As Integer = Val(f(0))
            For c As Integer = 1 To 7
                x(m, c) = Val(f(c))
            Next
        Next

        Dim us As Boolean = Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location).ToLower() = "climasg.exe"
        Dim date_format As String = If(us, "MM/dd/yyyy", "dd/MM/yyyy")
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim station As String = mon_file.Substring(0, mon_file.Length - "_mon.csv".Length)

        Dim out As New Text.StringBuilder()
        out.AppendLine("date,Rs,Tmax,Tmin,Rain,U2,ea")
        Dim day As New DateTime(first_year, 1, 1)
        Do While day.Year < first_year + n_years
            Dim m As Integer = day.Month
            Dim p_wet As Double = Math.Min(1, x(m, 4) / DateTime.DaysInMonth(day.Year, m))
            Dim anomaly As Double = sd_f * normal()
            Dim tmax As Double = x(m, 1) + delta_t + anomaly
            Dim tmin As Double = x(m, 2) + delta_t + anomaly
            Dim rain As Double = 0
            Dim rs As Double
            If x(m, 4) > 0 AndAlso rnd.NextDouble() < p_wet Then
                ' Exponential amounts whose mean is the monthly rain over the rain days.
                rain = -Math.Log(1 - rnd.NextDouble()) * x(m, 3) * rain_factor / x(m, 4)
                rs = x(m, 5) * wet_radiation
            Else
                ' Dry days get the rest, so the month keeps its mean radiation.
                rs = x(m, 5) * If(p_wet < 1, (1 - wet_radiation * p_wet) / (1 - p_wet), 1)
            End If
            Dim u2 As Double = Math.Max(0.1, x(m, 6) * (1 + 0.2 * normal()))
            Dim ea As Double = Math.Min(x(m, 7) * (1 + 0.1 * normal()), 0.6108 * Math.Exp(17.27 * tmin / (tmin + 237.3)))
            out.AppendLine(String.Join(",", day.ToString(date_format, inv), rs.ToString("0.00", inv), tmax.ToString("0.0", inv),
                                       tmin.ToString("0.0", inv), rain.ToString("0.0", inv), u2.ToString("0.00", inv), ea.ToString("0.000", inv)))
            day = day.AddDays(1)
        Loop
        File.WriteAllText(station + "_gen.csv", out.ToString())
    End Sub

    ' Standard normal deviate (Box-Muller).
    Function normal() As Double
        Return Math.Sqrt(-2 * Math.Log(1 - rnd.NextDouble())) * Math.Cos(2 * Math.PI * rnd.NextDouble())
    End Function

End Module
