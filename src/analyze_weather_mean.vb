' Reads a daily weather CSV and works out a reference evapotranspiration (ET0) value for each
' record with ET0_PM_FAO, which relies on RS_EXTRA, declination, es and delta. It then builds
' per-day-of-year means across years, weekly means and standard deviations of ET0 and mean
' temperature, and weekly rainfall deciles. It also derives frost-date probability classes for
' three thresholds, Gumbel risks for low minimum temperatures, and, for each crop in the rotation,
' phase thermal time, wet-day frequency, daily Kc and cover, seasonal ET, effective rainfall,
' water requirement and maximum yield. All results live in the module's public arrays, so Main
' must run before output_cli_stats writes its two CSV files or any other code reads them.
Imports System.Globalization

Module analyze_weather_mean

    ''' <summary>
    ''' Shared scalars: latitude_deg and altitude are read by ET0_PM_FAO and RS_EXTRA, so Main sets
    ''' them before the reading loop; the rest are working values of the per-crop section of Main.
    ''' </summary>
    Public latitude_deg As Single, altitude As Single, kcmax As Single, kcend As Single, etm As Single
    Public sum_tt As Single, Ue As Single, ce As Single, wd As Single, wi As Single, tp As Single
    Public sum_pe As Single, p As Single, pe As Single, f1 As Single, dmf As Single, kfp As Single
    Public sum_par As Single, fswd As Single, pe_usda As Single, sum_pe_usda As Single

    Public doy As Integer, week_i As Integer, week_f As Integer, total_dur As Integer
    Public week As Integer
    Public doy_start As Integer

    ''' <summary>
    ''' xz(threshold, side, class) holds frost probabilities in percent, with side 1 for first frost
    ''' and side 2 for last frost. zrisk(iz, j) holds Gumbel risks for minimum temperatures -30..0
    ''' (31 rows) and spans of 10, 20 and 30 years, and zdoy holds the centre day of each week.
    ''' </summary>
    Public xz(3, 20, 20) As Single, U(100) As Single, zrisk(31, 3) As Single, zdoy(55) As Single
    ''' <summary>
    ''' Weekly arrays are indexed 1..52; pre_week(week, j) holds the rainfall at decile j/10 for j =
    ''' 1..9.
    ''' </summary>
    Public et0_med(52) As Single, sd_et0(52) As Single, pre_week(52, 10) As Single
    Public tem_med(52) As Single, sd_tem(52) As Single, pre_week_m(52) As Single
    ''' <summary>
    ''' Text labels "day/month" matching the frost probability classes in xz.
    ''' </summary>
    Public fecha(3, 2, 20) As String
    ''' <summary>
    ''' Days per month with index 0 unused; February is fixed at 28, so diames always maps day
    ''' numbers onto a 365-day year.
    ''' </summary>
    Public ndm() As Integer = {0, 31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
    Public pi As Single = 3.1415927
    ''' <summary>
    ''' Daily arrays are indexed by day of year 1..366; ztt and fw are indexed (crop, phase 1..4).
    ''' </summary>
    Public ztt(20, 4) As Single, tmed_day(366) As Single, fw(20, 4) As Single, et0_day(366) As Single
    Public kc_doy(20, 366) As Single, et_doy(20, 366) As Single, rs_day(366) As Single
    ''' <summary>
    ''' Seasonal result arrays are indexed by crop j; Main fills only column 0.
    ''' </summary>
    Public et_season(20, 50) As Single, yield_max(20, 50) As Single, et_week(50, 55) As Single
    Public fp(20, 366) As Single, et0_season(20, 50) As Single, pree_season(20, 50) As Single, cwr_season(20, 50) As Single
    Public pree_usda_season(20, 90) As Single
    ''' <summary>
    ''' Number of years that added a weekly rain total, used to turn pre_week_m into a mean.
    ''' </summary>
    Public np(52) As Integer


    Sub Main()
        Dim dayn As Single
        ' rs_x(year index, day of year, variable) holds the raw data, with year index 0 reserved
        ' for the all-years daily means. Variables: 1 is file column 5 (passed as wind u2), 4 is
        ' column 1 (radiation), 5 is column 4 (rainfall), 6 is column 6 (vapour pressure), 7 and 8
        ' are columns 2 and 3 (max and min temperature), 10 is ET0 and 11 is mean temperature.
        ' hy_x holds variables 1..10 reordered into hydrological years.
        Dim rs_x(90, 366, 20) As Single, hy_x(90, 366, 20) As Single
        Dim doy_first(90) As Single, doy_last(90) As Single
        Dim mean_first As Single, mean_last As Single, sd_first As Single, sd_last As Single
        Dim et0_w(90, 52) As Single, sum_et0(52) As Single, sum2_et0(52) As Single
        Dim d_store As Single, et0_ini As Single, kc_ini As Single, n_first As Single, n_last As Single
        Dim prob(2, 10) As Single, doy_class(2, 10) As Single, mon_class(2, 10) As Single, day_class(2, 10) As Single
        Dim mean_x As Single, sd_x As Single, doy_mean_first As Single, doy_mean_last As Single
        Dim tmin_mean As Single, tmin_sd As Single, risk_p(3) As Single, g_alpha As Single, g_u As Single
        Dim l_ini As Single, l_dev As Single, l_mid As Single, l_late As Single
        Dim t_low(3) As Single, t_up(3) As Single
        Dim sum_first, sum_last, sum2_first, sum2_last, x_low, x_high, x_step, fdd, px, sum_tmin, sum2_tmin As Single
        Dim tmin_y(100) As Single
        Dim et0_m As Single, kc_ini_x As Single, rsm As Single
        Dim pp_day(366) As Single
        Dim FILE_IN2 As String, line As String, name_i As String
        Dim yr_last, yr_first, yrx, nl, doy_s, total_days_year, ii, dia, days_next, nqq, yr, iw As Integer
        Dim year11, year22, ncm, side, n_class, doy_c, mes, j, k As Integer
        Dim nn_w(52) As Integer, iz As Integer, iv As Integer
        Dim nt_w(52) As Integer, xcont(366) As Integer
        Dim n_days As Integer, jt As Integer
        Dim tmx As Single, tmn As Single, ea As Single, rsv As Single, u2 As Single, ET0_PM As Single, pre_m As Single
        Dim pp_w(90, 52) As Single, pp_m(90, 12) As Single
        Dim tm As Single
        Dim sum_tm(52) As Single, sum2_tm(52) As Single, tm_w(100, 52) As Single
        Dim n_wet As Single, sum_et As Single, sum_ipar As Single, rue As Single, hi As Single, sum_et0s As Single
        Dim Lines() As String, d As DateTime, d1 As DateTime, day_sel As DateTime

        ' ce is a fixed value that feeds only the initial Kc calculation further down.
        FILE_IN2 = crop_data.weather_file
        Ue = crop_data.ue_soil
        ce = 3.5
        'umbrales de temperatura para las heladas
        t_low(1) = -90 : t_up(1) = 0
        ' With -90 as the lower bound, each frost test in practice means a minimum temperature at
        ' or below t_up, so the three thresholds are 0, -2 and -4.
        t_low(2) = -90 : t_up(2) = -2
        t_low(3) = -90 : t_up(3) = -4

        ' Per-day sums across years start at zero here and are later divided by xcont, the number
        ' of years with a record on that day of year.
        For dayn = 1 To 366 : tmed_day(dayn) = 0 : xcont(dayn) = 0 : et0_day(dayn) = 0 : rs_day(dayn) = 0 : Next dayn

        ' Weekly rain sums and their year counts are reset, together with et_week, which the crop
        ' loop adds to day by day.
        For week = 1 To 52 : pre_week_m(week) = 0 : np(week) = 0
            For j = 1 To 50 : et_week(j, week) = 0 : Next j
        Next week

        ' The whole file is read only to find the first and last dates. Lines(1) is the first row
        ' after the header, and Lines(nl - 1) is the last data row when the text ends with a line
        ' break, because Split then leaves an empty final element.
        Lines = System.IO.File.ReadAllText(FILE_IN2).Split(New String() {Environment.NewLine}, StringSplitOptions.None)
        nl = Lines.Length - 1
        line = Lines(1)
        ' The checkbox picks month-first or day-first dates, and the invariant culture keeps
        ' parsing independent of system settings.
        d = DateTime.ParseExact(line.Split(","c)(0), If(crop_data.date_format_us_cb.Checked, "MM/dd/yyyy", "dd/MM/yyyy"), DateTimeFormatInfo.InvariantInfo)
        line = Lines(nl - 1)
        Dim s13() As String = line.Split(","c)

        If crop_data.date_format_us_cb.Checked = True Then
            d1 = DateTime.ParseExact(s13(0), "MM/dd/yyyy", DateTimeFormatInfo.InvariantInfo)
        Else
            d1 = DateTime.ParseExact(s13(0), "dd/MM/yyyy", DateTimeFormatInfo.InvariantInfo)
        End If
        ' Years are indexed from 1 as year - yr_first + 1; a file spanning 2001 to 2010 gives ncm
        ' = 10.
        yr_first = d.Year : yr_last = d1.Year
        ncm = yr_last - yr_first + 1
        year11 = yr_first
        year22 = yr_last
        analyze_weather.n_years = year22 - year11 + 1

        latitude_deg = crop_data.lati_nad.Value
        altitude = crop_data.alti_nad.Value

        ' The second pass streams the file and skips the header with the first ReadLine. Each
        ' record is stored under its year index and day of year, so in leap years the days after
        ' 28 February sit one slot later than in common years.
        Using sr As New IO.StreamReader(FILE_IN2)
            line = sr.ReadLine()
            line = sr.ReadLine()
            While Not line Is Nothing
                Dim s As String() = line.Split(","c)
                nl = nl + 1
                If crop_data.date_format_us_cb.Checked = True Then
                    day_sel = DateTime.ParseExact(s(0), "MM/dd/yyyy", DateTimeFormatInfo.InvariantInfo)
                Else
                    day_sel = DateTime.ParseExact(s(0), "dd/MM/yyyy", DateTimeFormatInfo.InvariantInfo)
                End If
                yrx = day_sel.Year : dayn = day_sel.DayOfYear

                yrx = yrx - yr_first + 1

                ' Val reads a leading number with "." as the decimal separator and returns 0 for
                ' text that does not start with a number, so a blank field is stored as 0.
                rs_x(yrx, dayn, 1) = Val(s(5))
                u2 = rs_x(yrx, dayn, 1)

                rs_x(yrx, dayn, 4) = Val(s(1))
                rsv = rs_x(yrx, dayn, 4)

                rs_x(yrx, dayn, 5) = Val(s(4))
                rs_x(yrx, dayn, 6) = Val(s(6))
                ea = Val(s(6))
                rs_x(yrx, dayn, 7) = Val(s(2))
                tmx = rs_x(yrx, dayn, 7)
                rs_x(yrx, dayn, 8) = Val(s(3))
                tmn = rs_x(yrx, dayn, 8)

                ' ET0 depends on the module-level latitude_deg and altitude, which are already set
                ' above.
                Call ET0_PM_FAO(dayn, tmx, tmn, rsv, u2, ea, ET0_PM)
                rs_x(yrx, dayn, 10) = ET0_PM
                rs_x(yrx, dayn, 11) = 0.5 * (tmx + tmn)

                ' The per-day sums across years become the climatological daily means after the
                ' loop.
                tmed_day(dayn) = tmed_day(dayn) + rs_x(yrx, dayn, 11)
                xcont(dayn) = xcont(dayn) + 1
                et0_day(dayn) = et0_day(dayn) + ET0_PM
                rs_day(dayn) = rs_day(dayn) + rs_x(yrx, dayn, 4)
                pp_day(dayn) = pp_day(dayn) + rs_x(yrx, dayn, 5)

                line = sr.ReadLine()
            End While
        End Using

        ' When xcont is 0, for example day 366 in a file with no leap year, the Single division
        ' gives NaN instead of raising an error.
        For dayn = 1 To 366
            tmed_day(dayn) = tmed_day(dayn) / xcont(dayn)
            et0_day(dayn) = et0_day(dayn) / xcont(dayn)
            rs_day(dayn) = rs_day(dayn) / xcont(dayn)
            ' Year index 0 of rs_x keeps the mean day so it can be addressed like any other year.
            rs_x(0, dayn, 10) = et0_day(dayn)
            rs_x(0, dayn, 11) = tmed_day(dayn)
            rs_x(0, dayn, 4) = rs_day(dayn)
        Next dayn


        ' Weeks are fixed 7-day blocks from 1 January, so 52 weeks cover days 1..364. Rain is
        ' summed over all 7 days, while ET0 and temperature are averaged only over days whose ET0
        ' is above 0.
        For yr = yr_first To yr_last
            yrx = yr - yr_first + 1
            dayn = 0
            rsm = 0
            week = 1
            Do
                et0_m = 0 : pre_m = 0 : tm = 0
                k = 0
                For j = 1 To 7
                    dayn = dayn + 1
                    pre_m = pre_m + rs_x(yrx, dayn, 5)    'pluviometria durante todo el año
                    rsm = rsm + rs_x(yrx, dayn, 5)
                    If rs_x(yrx, dayn, 10) > 0 Then
                        et0_m = et0_m + rs_x(yrx, dayn, 10)
                        tm = tm + rs_x(yrx, dayn, 11)
                        k = k + 1
                    End If
                Next j
                ' In a single-line If, both assignments after Then are conditional. A week with no
                ' positive ET0 day leaves et0_w and tm_w at 0, and the later > 0 tests treat that
                ' week as missing.
                If k > 0 Then et0_w(yrx, week) = et0_m / k : tm_w(yrx, week) = tm / k
                pp_w(yrx, week) = pre_m
                'PRE_Week_m = acumulado semana media
                pre_week_m(week) = pre_week_m(week) + pre_m : np(week) = np(week) + 1
                'iniciamos los calculos
                nn_w(week) = 0 : nt_w(week) = 0 : sum_et0(week) = 0 : sum2_et0(week) = 0 : sum_tm(week) = 0 : sum2_tm(week) = 0

                week = week + 1
            Loop Until week > 52
        Next yr
        'pluviometria media diaria de cada mes
        For yr = yr_first To yr_last
            ' pp_m(year, month) holds the mean daily rainfall of each month: the month total
            ' divided by its ndm length, with days counted from 1 January.
            yrx = yr - yr_first + 1
            dayn = 0
            For iv = 1 To 12
                pre_m = 0
                For j = 1 To ndm(iv)
                    dayn = dayn + 1
                    pre_m = pre_m + rs_x(yrx, dayn, 5)
                Next j
                pp_m(yrx, iv) = pre_m / ndm(iv)
            Next iv
        Next yr

        'calculo medias aritmeticas y varianzas de Tmed para todos los años
        For yr = yr_first To yr_last
            yrx = yr - yr_first + 1
            For week = 1 To 52
                ' A week whose mean temperature is 0 or below is left out of the statistics in the
                ' same way as a missing week.
                If tm_w(yrx, week) > 0 Then
                    nt_w(week) = nt_w(week) + 1
                    sum_tm(week) = sum_tm(week) + tm_w(yrx, week)
                    sum2_tm(week) = sum2_tm(week) + tm_w(yrx, week) ^ 2
                End If
            Next week
        Next yr

        'calculo medias aritmeticas y varianzas de ET0 para todos los años
        For yr = yr_first To yr_last
            yrx = yr - yr_first + 1
            For week = 1 To 52
                If et0_w(yrx, week) > 0 Then
                    nn_w(week) = nn_w(week) + 1
                    sum_et0(week) = sum_et0(week) + et0_w(yrx, week)
                    sum2_et0(week) = sum2_et0(week) + et0_w(yrx, week) ^ 2
                End If
            Next week
        Next yr
        ' Mean and sample standard deviation come from E[x²] - mean² with the factor n/(n-1);
        ' Max(0, …) absorbs small negative rounding. Example: weekly values 4 and 6 give a mean of
        ' 5, E[x²] = 26 and a variance of 1; times 2/1 this gives sd = √2 ≈ 1.41.
        For week = 1 To 52
            et0_med(week) = sum_et0(week) / nn_w(week)
            sd_et0(week) = Math.Sqrt(Math.Max(0, sum2_et0(week) / nn_w(week) - et0_med(week) ^ 2)) * Math.Sqrt(nn_w(week) / (nn_w(week) - 1))
            sum_et0(week) = 0 : sum2_et0(week) = 0
            tem_med(week) = sum_tm(week) / nt_w(week)
            sd_tem(week) = Math.Sqrt(Math.Max(0, sum2_tm(week) / nt_w(week) - tem_med(week) ^ 2)) * Math.Sqrt(nt_w(week) / (nt_w(week) - 1))
            sum_et0(week) = 0 : sum2_et0(week) = 0
            ' After this line pre_week_m holds the mean weekly rainfall across years rather than
            ' the sum.
            pre_week_m(week) = pre_week_m(week) / np(week)
        Next week

        'precipitacion: percentil 10, 20, etc
        ncm = yr_last - yr_first + 1
        week = 1
        Do
            ' U receives each year's total for this week; once sorted in ascending order, element
            ' Int(j/10 × ncm) is taken as decile j. With 10 years, j = 1 reads U(1) and j = 9
            ' reads U(9); with 25 years, j = 1 reads U(Int(2.5)) = U(2).
            For yrx = 1 To ncm
                U(yrx) = pp_w(yrx, week)
            Next yrx

            'ordering rainday from smallest to largest
            Call Selectionsort(U, 1, ncm)

            For j = 1 To 9
                ii = Int(j / 10 * ncm)
                pre_week(week, j) = U(ii)
            Next j
            week = week + 1
        Loop Until week > 52

        'organizamos los datos como años hidrológicos
        For yr = yr_first To yr_last - 1
            ' A hydrological year starts on day 235 (day 55 south of the equator), runs to the end
            ' of the year and then continues into the next year up to day 234 (or 54). For 365
            ' days this gives 131 + 234 = 365 entries, which is why the loop stops one year before
            ' yr_last.
            yrx = yr - yr_first + 1
            doy_s = 235
            days_next = 234
            ' Leap years are detected by divisibility by 4 alone.
            If Int(yr / 4) = yr / 4 Then
                total_days_year = 366
            Else
                total_days_year = 365
            End If
            If latitude_deg < 0 Then
                doy_s = doy_s - 180
                days_next = days_next - 180
            End If

            ii = 0
            For dia = doy_s To total_days_year
                ii = ii + 1
                ' Only variables 1..10 are copied; mean temperature (11) is not needed for the
                ' frost analysis.
                For iv = 1 To 10
                    hy_x(yrx, ii, iv) = rs_x(yrx, dia, iv)
                Next iv
            Next dia

            For dia = 1 To days_next
                ii = ii + 1
                For iv = 1 To 10
                    hy_x(yrx, ii, iv) = rs_x(yrx + 1, dia, iv)
                Next iv
            Next dia
        Next yr

        'primera y ultima helada de cada año hidrológico
        ncm = year22 - year11
        ' Each threshold nqq repeats the whole frost analysis, and ncm now counts hydrological
        ' years, one fewer than calendar years.
        For nqq = 1 To 3
            For yrx = 1 To ncm
                yr = yrx + year11 - 1
                doy_first(yrx) = 0
                doy_last(yrx) = 0
                If Int(yr / 4) = yr / 4 Then
                    total_days_year = 366
                Else
                    total_days_year = 365
                End If
                ' The forward scan finds the first day whose minimum temperature lies within the
                ' threshold band, and the backward scan finds the last. A year with no such day
                ' keeps 0 for both, and the length of the year follows the year in which the
                ' hydrological year starts.
                For ii = 1 To total_days_year
                    tmn = hy_x(yrx, ii, 8)
                    If tmn >= t_low(nqq) And tmn <= t_up(nqq) Then
                        doy_first(yrx) = ii
                        Exit For
                    End If
                Next ii
                For ii = total_days_year To 1 Step -1
                    tmn = hy_x(yrx, ii, 8)
                    If tmn > t_low(nqq) And tmn <= t_up(nqq) Then
                        doy_last(yrx) = ii
                        Exit For
                    End If
                Next ii
                ' tmin_y starts at 0 and is not reset, so a year whose minimum never drops below 0
                ' records 0, and each nqq pass arrives at the same values.
                For ii = 1 To total_days_year
                    tmn = hy_x(yrx, ii, 8)
                    If tmn < tmin_y(yrx) Then
                        tmin_y(yrx) = tmn
                    End If
                Next ii
            Next yrx

            n_first = 0
            n_last = 0
            sum_first = 0
            sum_last = 0
            sum2_first = 0
            sum2_last = 0
            sum_tmin = 0
            sum2_tmin = 0
            For yrx = 1 To ncm
                ' Only years with a first frost enter the date statistics; because a first frost
                ' implies a last frost in the same scan, n_last always equals n_first.
                If doy_first(yrx) <> 0 Then
                    n_first = n_first + 1
                    sum_first = sum_first + doy_first(yrx)
                    sum2_first = sum2_first + doy_first(yrx) ^ 2
                    n_last = n_last + 1
                    sum_last = sum_last + doy_last(yrx)
                    sum2_last = sum2_last + doy_last(yrx) ^ 2
                End If
                sum_tmin = sum_tmin + tmin_y(yrx)
                sum2_tmin = sum2_tmin + tmin_y(yrx) ^ 2
            Next yrx
            ' The annual minimum temperature gets a sample standard deviation with the n/(n-1)
            ' factor, while the frost-date deviations below use the plain population form.
            tmin_mean = sum_tmin / ncm
            tmin_sd = Math.Sqrt(sum2_tmin / ncm - tmin_mean ^ 2) * Math.Sqrt(ncm / (ncm - 1))
            ' Classes need frost dates that differ between years; else they stay empty.
            If n_first > 1 AndAlso sum2_first / n_first - (sum_first / n_first) ^ 2 > 0 AndAlso sum2_last / n_last - (sum_last / n_last) ^ 2 > 0 Then
                mean_first = sum_first / n_first
                sd_first = sum2_first / n_first - mean_first ^ 2
                sd_first = Math.Sqrt(sd_first)
                mean_last = sum_last / n_last
                sd_last = sum2_last / n_last - mean_last ^ 2
                sd_last = Math.Sqrt(sd_last)
                ' Ten classes span mean ± 3 sd. Example: mean 60 and sd 10 give x_low 30, x_high
                ' 90 and a step of 6, so class 1 is centred on 33, which is z = -2.7.
                n_class = 10
                For side = 1 To 2
                    If side = 1 Then
                        mean_x = mean_first
                        sd_x = sd_first
                    Else
                        mean_x = mean_last
                        sd_x = sd_last
                    End If
                    x_low = mean_x - 3 * sd_x
                    x_high = mean_x + 3 * sd_x
                    x_step = (x_high - x_low) / n_class
                    ii = 0
                    ' With a Single counter and a fractional step, rounding can add an extra pass
                    ' at x_high; the ii <= n_class test keeps it to ten classes.
                    For xc As Single = x_low To x_high Step x_step
                        ii = ii + 1
                        If ii <= n_class Then
                            ' fdd is the normal probability of falling at or below the class
                            ' centre. For first frost it is the chance of frost by that date, and
                            ' for last frost 1 - fdd is the chance of frost after it. Both are
                            ' scaled by the share of years with frost: z = 0 with frost in 8 of 10
                            ' years gives 0.5 × 0.8 × 100 = 40 %.
                            normal_01((xc + x_step / 2 - mean_x) / sd_x, fdd)
                            ' doy_s still holds the hydrological start day from the loop above
                            ' (235, or 55 south of the equator), which is hydrological day 1.
                            ' Adding doy_s - 1 turns the class day back into a calendar day.
                            doy_c = Int(xc + x_step / 2 + doy_s - 1)
                            ' Days past 365 wrap into the next calendar year; for example,
                            ' hydrological day 150 north gives 150 + 234 = 384, which becomes 19.
                            If doy_c > 365 Then
                                doy_c = doy_c - 365
                            End If
                            doy_class(side, ii) = doy_c
                            dayn = doy_c
                            diames(dayn, dia, mes)
                            mon_class(side, ii) = mes
                            day_class(side, ii) = dia
                            If side = 1 Then
                                px = fdd
                            Else
                                px = 1 - fdd
                            End If
                            prob(side, ii) = px * n_first / ncm * 100
                        End If
                    Next xc
                Next side
                ' The mean frost dates are shifted to calendar days and wrapped past 365 in the
                ' same way.
                doy_mean_first = mean_first + 233
                If doy_mean_first > 365 Then
                    doy_mean_first = doy_mean_first - 365
                End If
                doy_mean_last = mean_last + 233
                If doy_mean_last > 365 Then
                    doy_mean_last = doy_mean_last - 365
                End If
                dayn = doy_mean_first
                diames(dayn, dia, mes)
                dayn = doy_mean_last
                diames(dayn, dia, mes)
            Else
                ' Zeroed classes make xz read 0 and fecha read " 0/ 0" for this threshold.
                doy_mean_first = 0
                sd_first = 0
                doy_mean_last = 0
                sd_last = 0
                For side = 1 To 2
                    For ii = 1 To 10
                        doy_class(side, ii) = 0
                        day_class(side, ii) = 0
                        mon_class(side, ii) = 0
                        prob(side, ii) = 0
                    Next ii
                Next side
            End If
            ' Str puts a leading space before non-negative numbers, so a label looks like " 21/
            ' 10".
            For ii = 1 To 10
                xz(nqq, 1, ii) = prob(1, ii)
                xz(nqq, 2, ii) = prob(2, ii)
                fecha(nqq, 1, ii) = Str(day_class(1, ii)) & "/" & Str(mon_class(1, ii))
                fecha(nqq, 2, ii) = Str(day_class(2, ii)) & "/" & Str(mon_class(2, ii))
            Next ii
        Next nqq

        'riesgo de temperaturas minimas (distribucion de Gumbel)
        g_alpha = tmin_sd / 1.283
        ' The Gumbel parameters for minima come from the moments: g_alpha = sd / 1.283 (about
        ' π/√6) and g_u = mean + 0.577 × g_alpha (about Euler's constant).
        g_u = tmin_mean + 0.577 * g_alpha
        iz = 0
        ' Each risk is 1 - [exp(-exp((t - u)/α))]^ny, the chance that within ny years the annual
        ' minimum falls to t or lower at least once. Example: mean -5 and sd 2.566 give α = 2 and
        ' u ≈ -3.85; at t = -10 with ny = 10 this gives 1 - 0.955^10 ≈ 0.37.
        For tmn = -30 To 0
            j = 0
            iz = iz + 1
            ' Spans of 10, 20 and 30 years fill columns j = 1..3 of zrisk.
            For ny As Integer = 10 To 30 Step 10
                j = j + 1
                risk_p(j) = 1 - Math.Exp(-Math.Exp((tmn - g_u) / g_alpha)) ^ ny
                zrisk(iz, j) = risk_p(j)
            Next ny
        Next tmn

        For week = 1 To 52
            ' The week centre is its fourth day: 4, 11, 18 and so on.
            dayn = 4 + (week - 1) * 7
            zdoy(week) = dayn
        Next week

        name_i = crop_data.ListBox7.SelectedItem
        name_i = name_i.Substring(0, Len(name_i) - 4)

        'tiempo termico de cada fase
        For j = 1 To crop_data.n_rotation
            ' Degree-days above tbase are added up from the mean daily temperatures over each
            ' phase in turn, starting the day after start_doy. Example: with tbase 10, a mean of
            ' 14 adds 4 and a mean of 8 adds nothing. The day index is advanced before it is read
            ' and wrapped after, so it can reach 366 before returning to the start of the year.
            doy_start = crop_data.start_doy(j)
            dayn = doy_start
            For ii = 1 To 4
                sum_tt = 0
                For jd As Integer = 1 To crop_data.zt(ii, j)
                    dayn = dayn + 1
                    If tmed_day(dayn) > crop_data.tbase(j) Then
                        sum_tt = sum_tt + tmed_day(dayn) - crop_data.tbase(j)
                    End If
                    If dayn > 365 Then
                        dayn = dayn - 365
                    End If
                Next jd
                ztt(j, ii) = sum_tt
            Next ii
        Next j

        'frecuencia de dias con lluvia en cada fase
        For j = 1 To crop_data.n_rotation
            ' fw is the fraction of (day, year) pairs in the phase with more than 2 mm of rain;
            ' for example, 3 wet pairs out of 20 give 0.15.
            doy_start = crop_data.start_doy(j)
            dayn = doy_start
            For ii = 1 To 4
                n_wet = 0
                n_days = 0
                For jd As Integer = 1 To crop_data.zt(ii, j)
                    dayn = dayn + 1
                    For yrx = 1 To yr_last - yr_first + 1
                        If rs_x(yrx, dayn, 5) > 2 Then
                            n_wet = n_wet + 1
                        End If
                        n_days = n_days + 1
                    Next yrx
                    If dayn > 365 Then
                        dayn = dayn - 365
                    End If
                Next jd
                fw(j, ii) = n_wet / n_days
            Next ii
        Next j

        For j = 1 To crop_data.n_rotation
            ' Stored water is 70 % of zr_max × ihd for the selected soil.
            d_store = crop_data.zr_max(j) * crop_data.ihd(crop_data.soil_type_clb.SelectedIndex + 1) * 0.7
            doy_start = crop_data.start_doy(j)
            dayn = doy_start
            ' week_i is the week of the start day, and week_f is the week of the last season day,
            ' wrapped past 52.
            week_i = Int(dayn / 7) + 1
            kcmax = crop_data.kcm(j)
            kcend = crop_data.kce(j)
            l_ini = crop_data.zt(1, j)
            l_dev = crop_data.zt(2, j)
            l_mid = crop_data.zt(3, j)
            l_late = crop_data.zt(4, j)
            total_dur = l_ini + l_dev + l_mid + l_late
            week_f = Int((dayn + total_dur - 1) / 7) + 1
            If week_f > 52 Then
                week_f = week_f - 52
            End If

            'precipitacion efectiva
            sum_pe = 0
            ' This first effective-rainfall estimate scales mean weekly rain to four weeks,
            ' applies a two-part linear rule, divides by 4 again and drops negative results.
            ' Example: 10 mm per week gives p = 40 and pe = (24 - 10)/4 = 3.5, while 20 mm per
            ' week gives p = 80 and pe = (64 - 24)/4 = 10. Only whole weeks count, so 100 days
            ' gives 14 weeks.
            Dim n_wk As Integer = Int(total_dur / 7)
            week = week_i - 1
            For iw = 1 To n_wk
                week = week + 1
                If week > 52 Then
                    week = week - 52
                End If
                p = 4 * pre_week_m(week)
                If p < 70 Then
                    pe = (0.6 * p - 10) / 4
                Else
                    pe = (0.8 * p - 24) / 4
                End If
                If pe > 0 Then
                    sum_pe = sum_pe + pe
                End If
            Next iw
            pree_season(j, 0) = sum_pe
            kfp = crop_data.k_fp(j)

            'kc inicial
            dayn = doy_start
            ' et0_ini is the mean ET0 over the initial phase, built by adding each day's value
            ' divided by the phase length.
            et0_ini = 0
            For jd As Integer = 1 To crop_data.zt(1, j)
                dayn = dayn + 1
                et0_ini = et0_ini + et0_day(dayn) / crop_data.zt(1, j)
                If dayn > 365 Then dayn = dayn - 365
            Next jd
            ' tp is added only when ce is larger than the mean ET0 of the initial phase.
            If ce > et0_ini Then
                tp = (ce / et0_ini) ^ 2
            Else
                tp = 0
            End If
            wd = 1
            ' wi = 1/(fw(1 - fw)) gives the wetting interval in days: fw = 0.2 gives 1/0.2/0.8 =
            ' 6.25. With no wet days, 30 is used instead.
            If fw(j, 1) <> 0 Then
                wi = 1 / fw(j, 1) / (1 - fw(j, 1))
            Else
                wi = 30
            End If
            ' When the square-root argument f1 is not positive, kc_ini falls back to 1.
            f1 = wi - (wd - 0.5) - Ue / et0_ini - tp
            If f1 > 0 Then
                kc_ini = ((wd - 0.5) * et0_ini + Ue + ce * Math.Sqrt(wi - (wd - 0.5) - Ue / et0_ini - tp)) / wi / et0_ini
            Else
                kc_ini = 1
            End If

            'kc y fraccion de cobertura diarios
            dayn = doy_start
            For ii = 1 To 4
                For jd As Integer = 1 To crop_data.zt(ii, j)
                    dayn = dayn + 1
                    If ii = 1 Then
                        fp(j, dayn) = 0.1
                        kc_ini_x = kc_ini
                        kc_doy(j, dayn) = kc_ini
                    ElseIf ii = 4 Then
                        kc_doy(j, dayn) = kcmax - jd / l_late * (kcmax - kcend)
                        fp(j, dayn) = (kc_doy(j, dayn) - 0.3) / crop_data.k_fp(j)
                    ElseIf ii = 3 Then
                        kc_doy(j, dayn) = kcmax
                        fp(j, dayn) = (kc_doy(j, dayn) - 0.3) / crop_data.k_fp(j)
                    Else
                        kc_doy(j, dayn) = kc_ini_x + jd / l_dev * (kcmax - kc_ini_x)
                        fp(j, dayn) = 0.1 + jd / l_dev * ((kcmax - 0.3) / crop_data.k_fp(j) - 0.1)
                    End If
                    If dayn > 365 Then
                        dayn = dayn - 365
                    End If
                Next jd
            Next ii

            ' Seasonal totals: daily ET is Kc × ET0, summed by week into et_week and over the
            ' season, alongside season ET0, 0.45 of radiation times fp (sum_ipar) and 0.45 of
            ' radiation (sum_par).
            doy_start = crop_data.start_doy(j)
            dayn = doy_start
            sum_et = 0
            sum_ipar = 0
            sum_par = 0
            sum_et0s = 0
            For ii = 1 To 4
                For jt = 1 To crop_data.zt(ii, j)
                    dayn = dayn + 1
                    ' Int(dayn/7) + 1 places day 7 in week 2 and reaches 53 near the end of the
                    ' year, which et_week's size of 55 allows.
                    week = Int(dayn / 7) + 1
                    et_doy(j, dayn) = kc_doy(j, dayn) * et0_day(dayn)
                    et_week(j, week) = et_week(j, week) + et_doy(j, dayn)
                    sum_et = sum_et + et_doy(j, dayn)
                    sum_et0s = sum_et0s + et0_day(dayn)
                    sum_ipar = sum_ipar + 0.45 * rs_day(dayn) * fp(j, dayn)
                    sum_par = sum_par + 0.45 * rs_day(dayn)
                    If dayn > 365 Then
                        dayn = dayn - 365
                    End If
                Next jt
            Next ii
            sum_pe = 0
            sum_pe_usda = 0
            'precipitacion efectiva (USDA)
            fswd = 0.53 + 0.0116 * d_store - 0.00008943 * d_store ^ 2 + 0.0000002321 * d_store ^ 3
            ' fswd is a cubic in d_store capped at 1; for example, d_store 75 gives 0.53 + 0.87 -
            ' 0.503 + 0.098 ≈ 0.995.
            If fswd > 1 Then
                fswd = 1
            End If
            ' The USDA-style effective rainfall uses four-week values of rain and crop ET, then
            ' divides by 4; negative results are dropped. Example: with fswd 1, weekly rain 10 (p
            ' = 40) and weekly ET 30 (etm = 120), the result is (1.25 × 20.9 - 2.93) × 10^0.115 /
            ' 4 ≈ 7.5.
            Dim n_wk2 As Integer = Int(total_dur / 7)
            week = week_i - 1
            For iw = 1 To n_wk2
                week = week + 1
                If week > 52 Then
                    week = week - 52
                End If
                etm = 4 * et_week(j, week)
                p = 4 * pre_week_m(week)
                pe_usda = fswd * (1.25 * p ^ 0.824 - 2.93) * 10 ^ (etm * 0.000955) / 4
                If pe_usda > 0 Then
                    sum_pe_usda = sum_pe_usda + pe_usda
                End If
            Next iw
            pree_usda_season(j, 0) = sum_pe_usda
            et_season(j, 0) = sum_et
            et0_season(j, 0) = sum_et0s
            rue = crop_data.rue_pot(j)
            hi = crop_data.hi_pot(j) / 100
            ' The water requirement is season ET minus USDA effective rain, minus stored soil
            ' water when the depletion box is ticked, floored at 0; for example, 500 - 120 - 80 =
            ' 300.
            cwr_season(j, 0) = sum_et - pree_usda_season(j, 0)
            If crop_data.deplete_cb.Checked Then
                cwr_season(j, 0) = cwr_season(j, 0) - d_store
            End If
            If cwr_season(j, 0) < 0 Then
                cwr_season(j, 0) = 0
            End If
            ' A dry-matter value of 0 would divide the yield by zero, so 0.5 is used instead.
            dmf = crop_data.dry(j)
            If dmf = 0 Then
                dmf = 0.5
            End If
            ' Example: rue 2, hi 0.4, dmf 0.85 and sum_ipar 800 give 2 × 0.4 / 0.85 × 800 × 10 ≈
            ' 7529.
            yield_max(j, 0) = rue * hi / dmf * sum_ipar * 10
        Next j
        ' Output runs last because it reads the weekly arrays filled above.
        output_cli_stats()

    End Sub

    ''' <summary>
    ''' Writes two CSV files to the current directory: weekly mean ET0 with its SD, and the weekly
    ''' rainfall deciles from 10 % to 90 %. Each row is labelled with the week's date range and a
    ''' centre date in the chosen date order. The labels are built in the leap year 2000, so from
    ''' day 60 on they fall one day earlier than in a common year.
    ''' </summary>
    Sub output_cli_stats()
        Dim wk As Integer, doy_i As Integer, doy_f As Integer
        Dim d1 As DateTime, d2 As DateTime, d3 As DateTime

        Using sw As New IO.StreamWriter(CurDir() & "\" & "out_et0.csv")
            sw.WriteLine(crop_data.vs(195) & "," & crop_data.vs(195) & "," & "ET0 mm/" & crop_data.vs(194) & "," & "SD ET0 mm/" & crop_data.vs(194))
            For wk = 1 To 52
                ' Week wk covers days (wk - 1) × 7 + 1 to + 7, and d3 is its fifth day; week 1
                ' gives 1/1-7/1 and 5/1.
                doy_i = (wk - 1) * 7 + 1 : doy_f = (wk - 1) * 7 + 7
                Dim yr As Integer = 2000
                d1 = New DateTime(yr, 1, 1).AddDays(doy_i - 1)
                d2 = New DateTime(yr, 1, 1).AddDays(doy_f - 1)
                d3 = New DateTime(yr, 1, 1).AddDays((doy_i - 1) + 4)
                doy = 4 + (wk - 1) * 7
                If crop_data.date_format_us_cb.Checked Then
                    ' Str prefixes non-negative numbers with a space, and ET0 values are rounded
                    ' to two decimals.
                    sw.WriteLine(d1.Month & "/" & d1.Day & "-" & d2.Month & "/" & d2.Day & "," & d3.Month & "/" & d3.Day & "," & Str(Math.Round(et0_med(wk), 2)) & "," & Str(Math.Round(sd_et0(wk), 2)))
                Else
                    sw.WriteLine(d1.Day & "/" & d1.Month & "-" & d2.Day & "/" & d2.Month & "," & d3.Day & "/" & d3.Month & "," & Str(Math.Round(et0_med(wk), 2)) & "," & Str(Math.Round(sd_et0(wk), 2)))
                End If
            Next
        End Using
        Using sw As New IO.StreamWriter(CurDir() & "\" & "out_dist_function_rain.csv")
            sw.WriteLine(crop_data.vs(195) & "," & crop_data.vs(195) & "," & "10%" & "," & "20%" & "," & "30%" & "," & "40%" & "," & "50%" & "," & "60%" & "," & "70%" & "," & "80%" & "," & "90%")
            For wk = 1 To 52
                doy_i = (wk - 1) * 7 + 1 : doy_f = (wk - 1) * 7 + 7
                Dim yr As Integer = 2000
                d1 = New DateTime(yr, 1, 1).AddDays(doy_i - 1)
                d2 = New DateTime(yr, 1, 1).AddDays(doy_f - 1)
                d3 = New DateTime(yr, 1, 1).AddDays((doy_i - 1) + 4)
                doy = 4 + (wk - 1) * 7
                If crop_data.date_format_us_cb.Checked Then
                    ' Rain deciles are rounded to whole millimetres; Math.Round rounds halves to
                    ' the even number.
                    sw.WriteLine(d1.Month & "/" & d1.Day & "-" & d2.Month & "/" & d2.Day & "," & d3.Month & "/" & d3.Day & "," & Str(Math.Round(pre_week(wk, 1))) & "," & Str(Math.Round(pre_week(wk, 2))) & "," & Str(Math.Round(pre_week(wk, 3))) & "," & Str(Math.Round(pre_week(wk, 4))) & "," & Str(Math.Round(pre_week(wk, 5))) & "," & Str(Math.Round(pre_week(wk, 6))) & "," & Str(Math.Round(pre_week(wk, 7))) & "," & Str(Math.Round(pre_week(wk, 8))) & "," & Str(Math.Round(pre_week(wk, 9))))
                Else
                    sw.WriteLine(d1.Day & "/" & d1.Month & "-" & d2.Day & "/" & d2.Month & "," & d3.Day & "/" & d3.Month & "," & Str(Math.Round(pre_week(wk, 1))) & "," & Str(Math.Round(pre_week(wk, 2))) & "," & Str(Math.Round(pre_week(wk, 3))) & "," & Str(Math.Round(pre_week(wk, 4))) & "," & Str(Math.Round(pre_week(wk, 5))) & "," & Str(Math.Round(pre_week(wk, 6))) & "," & Str(Math.Round(pre_week(wk, 7))) & "," & Str(Math.Round(pre_week(wk, 8))) & "," & Str(Math.Round(pre_week(wk, 9))))
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Returns in FDD the standard normal probability of a value at or below XV, using a
    ''' fifth-order polynomial in Tt times the normal density. That product is the upper tail for
    ''' |XV|, reflected for negative XV. Example: XV = 0 gives Tt = 1, a coefficient sum of 1.2533
    ''' and × 0.3989 = 0.5, so FDD = 0.5.
    ''' </summary>
    Sub normal_01(ByVal XV As Single, ByRef FDD As Single)
        Dim x0 As Single = 0.31938154
        Dim x1 As Single = -0.35656378
        Dim x2 As Single = 1.7814779
        Dim x3 As Single = -1.8212559
        Dim x4 As Single = 1.3302745
        Dim Vp As Single = 0.2316419
        Dim Tt As Single
        Dim ZZp As Single
        Dim FD As Single
        Tt = 1 / (1 + Vp * Math.Abs(XV))
        ZZp = 1.0 / Math.Sqrt(2 * 3.1416) * Math.Exp(-(XV ^ 2) / 2)
        FD = (x0 * Tt + x1 * Tt ^ 2 + x2 * Tt ^ 3 + x3 * Tt ^ 4 + x4 * Tt ^ 5) * ZZp
        If XV < 0 Then FD = 1 - FD
        FDD = 1 - FD
    End Sub

    ''' <summary>
    ''' Rational approximation of the normal quantile: t = √ln(1/q²) uses the smaller tail, and the
    ''' sign flips above 0.5. Values up to 0.5 return the x with an upper-tail probability of qv; qv
    ''' = 0.5 gives t ≈ 1.177 and x ≈ 0. Declared without As, the result is returned as Object.
    ''' </summary>
    Function invnormal(ByVal qv As Single)
        Dim p0 As Single = 2.515517
        Dim p1 As Single = 0.802853
        Dim p2 As Single = 0.010328
        Dim q0 As Single = 1.432788
        Dim q1 As Single = 0.189269
        Dim q2 As Single = 0.001308

        Dim t As Single
        Dim x As Single
        If qv <= 0.5 Then
            t = Math.Sqrt(Math.Log(1.0 / qv ^ 2))
        Else
            t = Math.Sqrt(Math.Log(1.0 / (1 - qv) ^ 2))
        End If
        x = t - ((p0 + p1 * t + p2 * t ^ 2) / (1 + q0 * t + q1 * t ^ 2 + q2 * t ^ 3))
        If qv > 0.5 Then
            x = -x
        End If
        Return x
    End Function

    ''' <summary>
    ''' Converts a day of year to day and month by walking ndm, so it always assumes a 365-day year.
    ''' Day 0 is treated as 1, and day 60 gives 1 March. A value above 365 leaves the loop with MES
    ''' = 13 and DIA = 32, since the For counter ends one past 31.
    ''' </summary>
    Sub diames(ByVal DOY As Integer, ByRef DIA As Integer, ByRef MES As Integer)
        If DOY = 0 Then
            DOY = 1
        End If
        Dim i As Integer
        Dim Ti As Integer
        Dim ac As Integer
        Dim j As Integer
        ac = 0
        j = 1
        Do
            Ti = ndm(j)
            For i = 1 To Ti
                ac = ac + 1
                If DOY = ac Then
                    GoTo Salida
                End If
            Next i
            j = j + 1
        Loop While j <= 12
Salida:
        MES = j
        DIA = i

    End Sub
    ''' <summary>
    ''' Daily ET0 from daily temperatures, radiation rs in MJ per square metre, wind u2 and actual
    ''' vapour pressure e. The first step inverts rs = (0.25 + 0.5 r) × extraterrestrial radiation
    ''' to get a sunshine ratio r, clamped to 0..1.
    ''' </summary>
    Sub ET0_PM_FAO(ByVal DOY As Integer, ByVal tx As Single, ByVal tn As Single, _
                   ByVal rs As Single, ByVal u2 As Single, ByVal e As Single, _
                   ByRef et0_pm As Single)

        ' Calculation of reference crop evapotranspiration by the
        ' Penman-Monteith method as recommended by FAO
        Dim Ra As Single = (rs / RS_EXTRA(latitude_deg, DOY) - 0.25) / 0.5
        Ra = Max(Ra, 0)
        Ra = Min(Ra, 1)
        Dim tmed As Single = 0.5 * (tx + tn)
        Dim a As Single, b As Single, c As Single, Rnl As Single, Branc1 As Single, Rn As Single
        ' The vapour pressure deficit averages the saturation pressures at max and min temperature
        ' rather than using the one at the mean.
        Dim DEn11 As Single = 0.5 * (es(tx) + es(tn)) - e  'Déficit de presión de vapor

        ' a is the latent-heat term that turns energy into water depth, b is an altitude-based
        ' pressure, and c is the psychrometric term derived from them.
        a = 2.5 - 0.002361 * tmed
        b = 101.3 - 0.0115 * altitude
        c = 0.000646 * (1 + 0.000946 * tmed) * b
        'radiación neta de onda larga
        Rnl = 0.00000000245 * ((273 + tx) ^ 4 + (273 + tn) ^ 4)
        ' Branc1 is the humidity factor of net long-wave radiation, and Ra is reused as the cloud
        ' factor 0.9 r + 0.1.
        Branc1 = 0.34 - 0.14 * e ^ 0.5
        Ra = 0.9 * Ra + 0.1
        'radiación neta
        Rn = 0.77 * rs - Rnl * Branc1 * Ra
        ' 0.77 × rs is the net short-wave part, and the final division by a gives ET0 as a depth
        ' of water.
        et0_pm = (delta(tmed) * Rn + 0.5 * DEn11 * u2) / (delta(tmed) + c * (1 + 0.332 * u2)) / a

    End Sub

    ''' <summary>
    ''' Integrates extraterrestrial radiation over the day in half-hour steps and returns MJ per
    ''' square metre. The cosine of the solar zenith comes from latitude, declination and hour
    ''' angle. When the sun is below the horizon, alpha is negative, Atan gives a negative beta and
    ''' the step is skipped. phi = 360 × day × π / 65700 is the day angle 2π day/365.
    ''' </summary>
    Function RS_EXTRA(ByVal latitude_deg As Single, ByVal day As Integer) As Single
        Dim ksc As Single = 0.5
        Dim o2 As Single, phi As Single, delta As Single, omega As Single, alpha As Single, beta As Single, Rn As Single
        Dim rs_0 As Single
        ' Computing solar declination (FAO)
        delta = declination(latitude_deg, day)
        ' Latitude in radians
        o2 = latitude_deg * pi / 180
        rs_0 = 0
        phi = 360.0 * day * pi / 65700
        ' The step of 0.5 is exact in binary, so the Single counter gives exactly 48 steps.
        For hr As Single = ksc / 2 To 24 - ksc / 2 Step ksc
            ' Hour angle
            omega = (hr + ksc / 2.0 - 12) * 15 * pi / 180
            alpha = Math.Sin(o2) * Math.Sin(delta) + Math.Cos(o2) * Math.Cos(delta) * Math.Cos(omega)
            beta = Math.Atan(CSng(Math.Sqrt(1 - alpha ^ 2)) / alpha)
            If Not (beta <= 0.0) Then
                ' 1370 W per square metre is the solar constant, corrected for the Earth–Sun
                ' distance; W × 3600 × 0.5 s gives J per half hour.
                Rn = 1370 * (1 + 0.033 * Math.Cos(phi)) * Math.Cos(beta)
                rs_0 = rs_0 + Rn * 3600.0 * ksc
            End If
        Next hr
        RS_EXTRA = rs_0 / 1000000.0
    End Function
    ''' <summary>
    ''' Fourier series of solar declination in the day angle d = 2π(day - 1)/365.
    ''' </summary>
    Function declination(ByVal latitude_deg As Single, ByVal day As Integer) As Single
        Dim d As Single, o1 As Single, o1_2 As Single
        d = 2 * pi * (day - 1) / 365
        o1 = 2 * d
        o1_2 = 3 * d
        declination = 0.006918 - (0.399912 * Math.Cos(d)) + (0.070257 * Math.Sin(d)) - (0.006758 * Math.Cos(o1)) + (0.000907 * Math.Sin(o1)) - (0.002697 * Math.Cos(o1_2)) + (0.00148 * Math.Sin(o1_2))
        ' Solar declination in radians, day of the year (1...365 days)
    End Function


    ''' <summary>
    ''' Single-valued Min and Max, which the unqualified calls in ET0_PM_FAO resolve to.
    ''' </summary>
    Function Min(ByVal ZZ1 As Single, ByVal ZZ2 As Single) As Single
        If ZZ1 < ZZ2 Then
            Min = ZZ1
        Else
            Min = ZZ2
        End If
    End Function

    Function Max(ByVal ZZ1 As Single, ByVal ZZ2 As Single) As Single
        If ZZ1 < ZZ2 Then
            Max = ZZ2
        Else
            Max = ZZ1
        End If
    End Function

    ''' <summary>
    ''' Fourth-order polynomial in °C, divided by 1000 to give kPa; 20 °C gives 2337.5/1000 ≈ 2.34
    ''' kPa.
    ''' </summary>
    Function es(ByVal ta As Single) As Single
        ' This function returns the saturation vapour pressure (es)

        Dim a0 As Single = 617.4
        Dim a1 As Single = 42.22
        Dim a2 As Single = 1.675
        Dim a3 As Single = 0.01408
        Dim a4 As Single = 0.0005818
        es = (a0 + a1 * ta + a2 * Math.Pow(ta, 2) + a3 * Math.Pow(ta, 3) + a4 * Math.Pow(ta, 4)) / 1000

    End Function

    ''' <summary>
    ''' The exact derivative of the es polynomial, so the two stay consistent; 20 °C gives
    ''' 144.7/1000 ≈ 0.145 kPa per °C.
    ''' </summary>
    Function delta(ByVal ta As Single) As Single
        Dim a1 As Single = 42.22
        Dim a2 As Single = 1.675
        Dim a3 As Single = 0.01408
        Dim a4 As Single = 0.0005818
        delta = (a1 + 2 * a2 * ta + 3 * a3 * Math.Pow(ta, 2) + 4 * a4 * Math.Pow(ta, 3)) / 1000
        ' This function returns the slope of the saturation vapour pressure
    End Function


    ' rutina para ordenar un array de números
    Sub Selectionsort(ByVal list() As Single, ByVal MIN As Integer, ByVal max As Integer)
        ' Selection sort in ascending order over positions MIN..max inclusive. The array argument
        ' is a reference, so ByVal still sorts the caller's array (U) in place. Because the test
        ' is a strict <, equal values never displace the first minimum found.
        Dim i, J As Integer
        Dim Temp As Single
        Dim indice As Integer
        ' Advance the position through the entire list
        For i = MIN To max - 1
            ' Find the index of the minimum element in the list
            Temp = list(i)

            ' If no smaller element is found, indice stays at i and the swap writes the element
            ' onto itself.
            indice = i
            For J = i + 1 To max
                If list(J) < Temp Then
                    Temp = list(J)
                    indice = J
                End If
            Next J

            ' Swap the minimum element with the current element
            list(indice) = list(i)
            list(i) = Temp
        Next i
    End Sub
End Module
