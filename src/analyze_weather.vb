' Reads a daily weather CSV, derives daily ET0 with ET0_PM_FAO, and turns the record into climate
' statistics and per-crop seasonal water and yield figures. Main fills the module-level arrays in
' a fixed order: day-of-year and weekly means, weekly precipitation deciles, and three passes of
' first and last cold-day class frequencies. It then builds a cold-risk curve, thermal-time stage
' lengths, daily Kc and fp, and season totals of ET, effective rain, water requirement and
' potential yield. output_out_stats reads nyear and the per-crop arrays to write CSV files, so it
' must run after Main has filled them. The file name, latitude, crop parameters and option boxes
' come from crop_data, and the helpers below read no module state besides latitude_deg, altitude,
' pi and ndm.
Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.IO

Module analyze_weather
    ''' <summary>
    ''' xz(pass, 1|2, class) holds the percentage of seasons per class for the first (1) and last
    ''' (2) qualifying cold day, with one pass per threshold in t_low and t_high.
    ''' </summary>
    Public xz(3, 20, 20) As Single
    ''' <summary>
    ''' Scratch array: Main copies one week's yearly precipitation totals into elements 1..nyear and
    ''' sorts them in place to read deciles.
    ''' </summary>
    Public U(100) As Single
    ''' <summary>
    ''' zrisk(col, row): col 1..31 stands for x from -30 to 0, and row 1..3 for the exponents 10, 20
    ''' and 30 in the risk curve.
    ''' </summary>
    Public zrisk(31, 3) As Single
    ''' <summary>
    ''' zdoy(week) is day 4 of each seven-day week, from 4 up to 361.
    ''' </summary>
    Public zdoy(55) As Single
    Public latitude_deg, altitude, kcmax, kcend, etm, sum_tt, Ue, ce, wd, wi, tp, sum_pe, p, pe, f1, dmf, kfp, sum_par, fswd As Single
    Public pe_usda, sum_pe_usda As Single

    Public pi As Single = 3.1415927
    ''' <summary>
    ''' Days per month for a common year, indexed 1..12 with index 0 as padding; diames and the
    ''' monthly precipitation loop walk it, so a leap day is never counted there.
    ''' </summary>
    Public ndm() As Integer = {0, 31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}

    Public doy, week_i, week_f, total_dur, week, nyear, doy_start, icount, n_years As Integer
    Public et0_med(52) As Single
    Public sd_et0(52) As Single
    ''' <summary>
    ''' pre_week(week, k) is the k-th decile (k = 1..9) of that week's precipitation total across
    ''' years.
    ''' </summary>
    Public pre_week(52, 10) As Single
    Public tem_med(52) As Single
    Public sd_tem(52) As Single
    ''' <summary>
    ''' pre_week_m(week) ends up as the mean weekly precipitation total over the averaged year plus
    ''' each calendar year.
    ''' </summary>
    Public pre_week_m(52) As Single
    ''' <summary>
    ''' fecha(pass, 1|2, class) holds " day/ month" labels for each class midpoint; Str puts a space
    ''' before each number.
    ''' </summary>
    Public fecha(3, 2, 20) As String
    ''' <summary>
    ''' ztt(crop, stage) is the number of degree-days that ends each of the four stages, summed from
    ''' day-of-year mean temperatures.
    ''' </summary>
    Public ztt(20, 4) As Single
    Public tmed_day(366) As Single
    ''' <summary>
    ''' fw(crop, stage) is a wet-day fraction (more than 2 of precipitation); stage 1 is overwritten
    ''' for each season inside the crop loop.
    ''' </summary>
    Public fw(20, 4) As Single
    Public et0_day(366) As Single
    ''' <summary>
    ''' kc_doy and fp are indexed by calendar day-of-year, so each season overwrites the previous
    ''' season's values.
    ''' </summary>
    Public kc_doy(20, 366) As Single
    Public et_doy(20, 366) As Single
    Public rs_day(366) As Single
    Public et_seasonb(20, 50) As Single
    Public yield_max(20, 50) As Single
    ''' <summary>
    ''' et_week(crop, week) sums daily ET0, not crop ET, over the crop's days in that week and is
    ''' rebuilt for each season.
    ''' </summary>
    Public et_week(50, 55) As Single
    Public fp(20, 366) As Single
    Public et0_seasonb(20, 50) As Single
    Public pree_seasonb(20, 50) As Single
    Public cwr_seasonb(20, 50) As Single
    Public pree_usda_seasonb(20, 90) As Single
    Public sum_pe_cn_seasonb(20, 90) As Single
    Public suma_rain(20, 90) As Single
    Public np(52) As Integer
    ''' <summary>
    ''' cwr_week(crop, season year, week) sums the positive daily differences of Kc·ET0 minus
    ''' effective rain.
    ''' </summary>
    Public cwr_week(9, 90, 52) As Single

    ''' <summary>
    ''' Later phases read the arrays that earlier phases fill: raw read, day-of-year means, weekly
    ''' statistics, deciles, season-shifted copy, cold passes, risk curve, thermal time, phenology,
    ''' crop loop, then output.
    ''' </summary>
    Sub Main()

        ' This Single doy hides the module-level Integer doy inside Main; a fractional value
        ' assigned to it, such as doy_i_med, is rounded only when it is passed to diames's Integer
        ' parameter.
        Dim doy As Single
        ' y(year, day, field): year 0 holds day-of-year means and years 1.. hold each calendar
        ' year; the fields used are 1 (passed as u2), 4 (passed as rs), 5 (summed as
        ' precipitation), 6 (passed as e), 7 tx, 8 tn, 10 ET0 and 11 the mean of tx and tn.
        Dim y(90, 366, 20) As Single
        ' Holds fields 1..10 of y re-indexed by season day, where season day 1 is calendar day hi.
        Dim y_seasonb(90, 366, 20) As Single
        Dim ti(90) As Single
        Dim tf(90) As Single
        Dim base_med, alt_med, base_sd, alt_sd As Single
        Dim et0_med_week_o(90, 52) As Single
        Dim rx_med(52) As Single
        Dim rx_sd(52) As Single
        Dim wdm, tmean, tm, rs2, rd_n As Single
        Dim frecuencia(2, 10) As Single
        Dim freu(2, 10) As Single
        Dim medix, sdx, doy_i_med, doy_f_med As Single
        Dim xt(2, 10) As Single
        Dim ii1, ii2 As Single
        Dim zr(3) As Single
        Dim risk_sd, risk_med, z1, z2, z3, z4 As Single
        Dim frec(2, 10) As Single
        Dim t_low(3) As Single
        Dim t_high(3) As Single
        Dim rmed, rsd, rm2, rd2, rinf, rsup, incr, ww, frmax, rminh_med, rminh_sd As Single
        Dim Tminh_med_year(100) As Single
        Dim rx_ret, kcr, rs_ret As Single
        Dim rs_rad_data_user(366) As Single
        Dim filename, lista, text_cult As String
        Dim year_f, year_i, year, n_rows, hi, nday_i, nps, dia, hf, jul, year2, week_d, y_i, y_f, jide, ncourse, it2, mes As Integer
        Dim ic, islc, i_cult_rot, ii, itest, n_test, row, col, i, i1, i2, [step], jj, k, dcount, week_r, ndis, day_i, n_et0, nwet As Integer
        Dim n_obs(52) As Integer
        Dim n_obs_tm(52) As Integer
        Dim np_day(366) As Integer
        Dim tx, tn, ea, rad, u2, et0d, rm_ret, pre_ret, catm_ret As Single
        Dim pre_acum_week(90, 52) As Single
        Dim pre_sum_week(90, 12) As Single
        Dim cam_ret(52) As Single
        Dim cav_ret(52) As Single
        Dim tem_med_week_o(100, 52) As Single
        Dim suma, et_acum, par_acum, rue_pot, hi_pot, et0_acum, CNIIm, Ia, S As Single
        Dim y_par1(10, 50, 4) As Single
        Dim depl_acum, pre_av, xdd, loose_acum, xm, tmed, x As Single
        Dim date_test2, date_test3 As Date

        filename = crop_data.weather_file

        '**********************************************************************************************
        'Defining many variables
        ue = crop_data.ue_soil
        ' ce feeds the initial crop-coefficient formula in the crop loop.
        ce = 3.5
        ' There are three cold thresholds, one per pass of the frost loop: tn in (-90, 0], (-90,
        ' -2] and (-90, -4]; the first-day test also accepts exactly -90.
        t_low(1) = -90
        t_high(1) = 0
        t_low(2) = -90
        t_high(2) = -2
        t_low(3) = -90
        t_high(3) = -4
        '**********************************************************************************************

        For doy = 1 To 366
            tmed_day(doy) = 0.0
            np_day(doy) = 0
            et0_day(doy) = 0.0
            rs_day(doy) = 0.0
        Next doy
        ' et_week's first index is the crop, so this clears rows 1..50 for every week.
        week = 1
        Do
            pre_week_m(week) = 0.0
            np(week) = 0
            For ii = 1 To 50
                et_week(ii, week) = 0.0
            Next ii
            week = week + 1
        Loop While week < 53
        ' Module arrays outlive a call, and the crop loop only adds to cwr_week, so it is cleared
        ' here.
        Array.Clear(cwr_week, 0, cwr_week.Length)

        ' The text is split on the platform newline, and element 0 is the header.
        Dim lines() As String = File.ReadAllText(filename).Split(New String() {Environment.NewLine}, StringSplitOptions.None)
        n_rows = lines.Length - 1

        lista = lines(1)
        ' Read in the chosen format, as the last row and every data row are.
        Dim date_test1 As Date = Date.ParseExact(lista.Split(","c)(0), If(crop_data.date_format_us_cb.Checked, "MM/dd/yyyy", "dd/MM/yyyy"), DateTimeFormatInfo.InvariantInfo)
        ' lines(n_rows - 1) is the last data row only when the file ends with a newline, which
        ' leaves an empty final element.
        lista = lines(n_rows - 1)
        Dim data() As String = lista.Split(","c)

        If crop_data.date_format_us_cb.Checked = True Then
            date_test2 = Date.ParseExact(data(0), "MM/dd/yyyy", DateTimeFormatInfo.InvariantInfo)
        Else
            date_test2 = Date.ParseExact(data(0), "dd/MM/yyyy", DateTimeFormatInfo.InvariantInfo)
        End If
        ' Years map to y indices as year - year_i + 1, so the first calendar year is 1 and index 0
        ' stays free for the means.
        year_i = date_test1.Year
        year_f = date_test2.Year
        nyear = year_f - year_i + 1
        y_i = year_i
        y_f = year_f
        n_years = y_f - y_i + 1

        latitude_deg = crop_data.lati_nad.Value
        altitude = crop_data.alti_nad.Value

        Using str As New StreamReader(filename)
            ' The first ReadLine skips the header and the second fetches the first data row.
            lista = str.ReadLine
            lista = str.ReadLine
            While (lista IsNot Nothing)

                Dim data1() As String = lista.Split(","c)
                n_rows = n_rows + 1

                If crop_data.date_format_us_cb.Checked = True Then
                    date_test3 = Date.ParseExact(data1(0), "MM/dd/yyyy", DateTimeFormatInfo.InvariantInfo)
                Else
                    date_test3 = Date.ParseExact(data1(0), "dd/MM/yyyy", DateTimeFormatInfo.InvariantInfo)
                End If
                year = date_test3.Year
                ' DayOfYear counts 29 February, so in leap years every day from then on sits one
                ' slot later than in common years.
                doy = date_test3.DayOfYear
                year = year - year_i + 1

                ' Column map: 1 goes to field 4, 2 to field 7, 3 to field 8, 4 to field 5, 5 to
                ' field 1 and 6 to field 6; ET0 is then computed from these same values.
                y(year, doy, 1) = Val(data1(5))
                u2 = y(year, doy, 1)
                y(year, doy, 4) = Val(data1(1))
                rad = y(year, doy, 4)
                y(year, doy, 5) = Val(data1(4))
                y(year, doy, 6) = Val(data1(6))
                ea = Val(data1(6))
                y(year, doy, 7) = Val(data1(2))
                tx = y(year, doy, 7)
                y(year, doy, 8) = Val(data1(3))
                tn = y(year, doy, 8)

                ET0_PM_FAO(doy, tx, tn, rad, u2, ea, et0d)
                y(year, doy, 10) = et0d
                y(year, doy, 11) = 0.5 * (tx + tn)

                'Accumulating data to compute daily averages
                tmed_day(doy) = tmed_day(doy) + y(year, doy, 11)
                np_day(doy) = np_day(doy) + 1
                et0_day(doy) = et0_day(doy) + et0d
                rs_day(doy) = rs_day(doy) + y(year, doy, 4)

                ' Sums field 5, the precipitation values; the total is averaged into y(0, doy, 5)
                ' below.
                rs_rad_data_user(doy) = rs_rad_data_user(doy) + y(year, doy, 5)

                lista = str.ReadLine
            End While
        End Using

        'Computing daily averages
        For doy = 1 To 366
            ' Each day-of-year mean divides by its record count; a day with none, such as day 366
            ' when no leap year is present, gets 0/0, which is NaN for Single.
            tmed_day(doy) = tmed_day(doy) / np_day(doy)
            et0_day(doy) = et0_day(doy) / np_day(doy)
            rs_day(doy) = rs_day(doy) / np_day(doy)
            y(0, doy, 10) = et0_day(doy)
            y(0, doy, 11) = tmed_day(doy)
            y(0, doy, 4) = rs_day(doy)
            y(0, doy, 5) = rs_rad_data_user(doy) / np_day(doy)
        Next doy

        'Computing for each year weekly values of tmed, et0 and pre
        For year2 = year_i - 1 To year_f

            ' The outer loop starts at year_i - 1, which gives index 0, so the averaged year also
            ' gets weekly values and counts in np and pre_week_m. Each year is cut into 52
            ' seven-day weeks, which leaves days 365 and 366 out.
            year = year2 - year_i + 1
            doy = 0
            rs_ret = 0.0

            week = 1
            Do
                rx_ret = 0.0
                rm_ret = 0.0
                catm_ret = 0.0
                n_et0 = 0
                For day_i = 1 To 7
                    doy = doy + 1
                    rm_ret = rm_ret + y(year, doy, 5)
                    rs_ret = rs_ret + y(year, doy, 5)
                    'Exclude the precipitation days with ET0 = 0 in average values of (ET0,TX,TN) due to reported values of precip>0 in holidays
                    If y(year, doy, 10) > 0.0 Then
                        rx_ret = rx_ret + y(year, doy, 10)
                        catm_ret = catm_ret + y(year, doy, 11)
                        n_et0 = n_et0 + 1
                    End If
                Next day_i
                ' A week with no day of positive ET0 keeps its earlier value in et0_med_week_o and
                ' tem_med_week_o, which is zero on first use.
                If n_et0 > 0 Then
                    et0_med_week_o(year, week) = rx_ret / n_et0
                    tem_med_week_o(year, week) = catm_ret / n_et0
                End If
                ' pre_acum_week keeps all precipitation, including the days left out of the ET0
                ' average.
                pre_acum_week(year, week) = rm_ret

                pre_week_m(week) = pre_week_m(week) + rm_ret
                np(week) = np(week) + 1

                ' These resets run once per year, which leaves the accumulators at zero for the
                ' statistics loops below.
                n_obs(week) = 0
                n_obs_tm(week) = 0
                rx_med(week) = 0.0
                rx_sd(week) = 0.0
                cam_ret(week) = 0.0
                cav_ret(week) = 0.0
                week = week + 1
            Loop While week < 53

        Next year2

        'Monthly averages of pre
        For year2 = year_i - 1 To year_f
            ' pre_sum_week(year, month) is the mean daily precipitation of each month, using
            ' common-year month lengths.
            year = year2 - year_i + 1
            doy = 0
            For ii = 1 To 12
                pre_ret = 0.0
                For day_i = 1 To ndm(ii)
                    doy = doy + 1
                    pre_ret = pre_ret + y(year, doy, 5)
                Next day_i
                pre_sum_week(year, ii) = pre_ret / ndm(ii)
            Next ii
        Next year2

        ' These loops start at index 1, so the averaged year is excluded, and weekly means at or
        ' below zero count as missing.
        For year2 = year_i To year_f
            year = year2 - year_i + 1
            For week = 1 To 52
                If tem_med_week_o(year, week) > 0.0 Then
                    n_obs_tm(week) = n_obs_tm(week) + 1
                    cam_ret(week) = cam_ret(week) + tem_med_week_o(year, week)
                    cav_ret(week) = cav_ret(week) + tem_med_week_o(year, week) ^ 2
                End If
            Next week
        Next year2
        For year2 = year_i To year_f
            year = year2 - year_i + 1
            For week = 1 To 52
                If et0_med_week_o(year, week) > 0.0 Then
                    n_obs(week) = n_obs(week) + 1
                    rx_med(week) = rx_med(week) + et0_med_week_o(year, week)
                    rx_sd(week) = rx_sd(week) + et0_med_week_o(year, week) ^ 2
                End If
            Next week
        Next year2

        For week = 1 To 52
            et0_med(week) = rx_med(week) / n_obs(week)
            ' The sample SD comes from sums as the population variance times n/(n-1), and Max(0,
            ' …) absorbs small negative rounding. Example: values 4 and 6 give mean 5, mean square
            ' 26 and variance 1, so the result is 1 × sqrt(2) ≈ 1.414.
            sd_et0(week) = Math.Sqrt(Math.Max(0, (rx_sd(week) / n_obs(week)) - (et0_med(week) ^ 2))) * Math.Sqrt(n_obs(week) / (n_obs(week) - 1))
            rx_med(week) = 0.0
            rx_sd(week) = 0.0
            tem_med(week) = cam_ret(week) / n_obs_tm(week)
            sd_tem(week) = Math.Sqrt(Math.Max(0, (cav_ret(week) / n_obs_tm(week)) - (tem_med(week) ^ 2))) * Math.Sqrt(n_obs_tm(week) / (n_obs_tm(week) - 1))
            rx_med(week) = 0.0
            rx_sd(week) = 0.0
            ' np also counts the averaged year, so this is a mean over nyear + 1 weekly totals.
            pre_week_m(week) = pre_week_m(week) / np(week)
        Next week

        nyear = year_f - year_i + 1
        For week = 1 To 52
            For year = 1 To nyear
                U(year) = pre_acum_week(year, week)
            Next year
            ' Sorts U(1..nyear) ascending in place.
            Selectionsort(U, 1, nyear)
            For itest = 1 To 9
                ' Decile k reads sorted element Int(k·nyear/10). With 20 years, k = 1 gives
                ' element 2 and k = 9 gives element 18. With fewer than ten years the low deciles
                ' read U(0), which this loop never fills.
                n_test = Int(itest / 10 * nyear)
                pre_week(week, itest) = U(n_test)
            Next itest
        Next week

        ' Each season joins calendar days hi to year end from one year with days 1..hf of the
        ' next, so the loop stops one year early. Example: a northern common year gives days
        ' 235..365 (131 days) plus days 1..234, for 365 season days.
        For year2 = year_i To year_f - 1
            year = year2 - year_i + 1
            hi = 235
            hf = 234
            ' Leap years are found by divisibility by four only.
            If Int(year2 / 4) = year2 / 4 Then
                nday_i = 366
            Else
                nday_i = 365
            End If

            ' South of the equator the season starts 180 days earlier, at day 55.
            If latitude_deg < 0 Then
                hi = hi - 180
                hf = hf - 180
            End If

            nps = 0

            For i1 = hi To nday_i
                nps = nps + 1
                For i2 = 1 To 10
                    y_seasonb(year, nps, i2) = y(year, i1, i2)
                Next i2
            Next i1

            For i1 = 1 To hf
                nps = nps + 1
                For i2 = 1 To 10
                    y_seasonb(year, nps, i2) = y(year + 1, i1, i2)
                Next i2
            Next i1

        Next year2

        ' The frost passes count seasons: one fewer than calendar years, as the last starts none.
        nyear = y_f - y_i
        jul = 1

        ' One pass per threshold jul. For each season, ti is the first and tf the last season day
        ' whose tn (field 8) falls in the threshold range, and both stay 0 when no day does.
        Do
            For year = 1 To nyear
                year2 = year + y_i - 1
                ti(year) = 0
                tf(year) = 0
                ' The season length follows the leap status of the season's first calendar year,
                ' which matches the copy above.
                If Int(year2 / 4) = year2 / 4 Then
                    nday_i = 366
                Else
                    nday_i = 365
                End If
                For i2 = 1 To nday_i
                    tmed = y_seasonb(year, i2, 8)
                    If tmed >= t_low(jul) And tmed <= t_high(jul) Then
                        ti(year) = i2
                        Exit For
                    End If
                Next i2
                For i2 = nday_i To 1 Step -1
                    tmed = y_seasonb(year, i2, 8)
                    If tmed > t_low(jul) And tmed <= t_high(jul) Then
                        tf(year) = i2
                        Exit For
                    End If
                Next i2
                ' Tminh_med_year keeps the lowest tn seen per season and is not reset between
                ' passes.
                For i2 = 1 To nday_i
                    tmed = y_seasonb(year, i2, 8)
                    If tmed < Tminh_med_year(year) Then
                        Tminh_med_year(year) = tmed
                    End If
                Next i2
            Next year
            rs2 = 0
            rd_n = 0
            rmed = 0
            rsd = 0
            rm2 = 0
            rd2 = 0
            rminh_med = 0
            rminh_sd = 0
            ' Only seasons with a qualifying first day enter the first-day and last-day sums,
            ' while the minimum-temperature sums take every season.
            For year = 1 To nyear
                If ti(year) <> 0 Then
                    rs2 = rs2 + 1
                    rmed = rmed + ti(year)
                    rm2 = rm2 + ti(year) ^ 2
                    rd_n = rd_n + 1
                    rsd = rsd + tf(year)
                    rd2 = rd2 + tf(year) ^ 2
                End If
                rminh_med = rminh_med + Tminh_med_year(year)
                rminh_sd = rminh_sd + Tminh_med_year(year) ^ 2
            Next year
            ' Mean and sample SD of the seasonal minima. Each pass gives the same values, and
            ' those left after the third pass feed the risk curve.
            ii1 = rminh_med / nyear
            ii2 = Math.Sqrt(rminh_sd / nyear - ii1 ^ 2) * Math.Sqrt(nyear / (nyear - 1))
            ' A mean and spread need at least two seasons with a qualifying day, and first and last
            ' days that differ between seasons; otherwise the classes are zeroed.
            If rs2 > 1 AndAlso rm2 / rs2 - (rmed / rs2) ^ 2 > 0 AndAlso rd2 / rd_n - (rsd / rd_n) ^ 2 > 0 Then
                base_med = rmed / rs2
                ' These are population SDs, unlike the weekly statistics.
                base_sd = Math.Sqrt(CSng((rm2 / rs2) - base_med ^ 2))
                alt_med = rsd / rd_n
                alt_sd = Math.Sqrt(CSng((rd2 / rd_n) - alt_med ^ 2))
                ncourse = 10

                For jide = 1 To 2
                    If jide = 1 Then
                        medix = base_med
                        sdx = base_sd
                    Else
                        medix = alt_med
                        sdx = alt_sd
                    End If

                    ' Builds ten equal classes over mean ± 3 SD. Example: mean 60 and SD 10 give
                    ' 30..90 in steps of 6, a first midpoint of 33 and z = -2.7.
                    rinf = medix - 3 * sdx
                    rsup = medix + 3 * sdx
                    incr = (rsup - rinf) / ncourse
                    ic = 0
                    ' With a Single step, rounding can produce an eleventh iteration, and the ic
                    ' test drops it.
                    For xm = rinf To rsup Step incr
                        ic = ic + 1
                        If ic <= ncourse Then
                            normal_01((xm + incr / 2 - medix) / sdx, ww)
                            ' Season day 1 is calendar day hi (235, or 55 south of the equator), so
                            ' the class midpoint plus hi - 1, wrapped past 365, is a calendar day.
                            it2 = Int(xm + incr / 2 + hi - 1)
                            If it2 > 365 Then it2 = it2 - 365
                            freu(jide, ic) = it2
                            doy = it2
                            diames(doy, dia, mes)
                            xt(jide, ic) = mes
                            frec(jide, ic) = dia
                            ' For first days the class value is the normal probability of having
                            ' reached the day by the midpoint; for last days it is the probability
                            ' that one still comes later. Scaling by rs2/nyear turns it into a
                            ' percent of all seasons: ww 0.5 with 18 of 20 seasons gives 45.
                            If jide = 1 Then
                                frmax = ww
                            Else
                                frmax = 1 - ww
                            End If
                            frecuencia(jide, ic) = frmax * rs2 / nyear * 100
                        End If
                    Next xm
                Next jide
                ' The mean first and last days are shifted by 233 into calendar days and wrapped
                ' after 365.
                doy_i_med = base_med + 233
                If doy_i_med > 365 Then
                    doy_i_med = doy_i_med - 365
                End If
                doy_f_med = alt_med + 233
                If doy_f_med > 365 Then
                    doy_f_med = doy_f_med - 365
                End If
                doy = doy_i_med
                diames(doy, dia, mes)
                doy = doy_f_med
                diames(doy, dia, mes)

            Else    'insufficient data
                ' With everything zeroed, the stored labels read " 0/ 0".
                doy_i_med = 0
                base_sd = 0
                doy_f_med = 0
                alt_sd = 0
                For jide = 1 To 2
                    For islc = 1 To 10
                        freu(jide, islc) = 0.0
                        frecuencia(jide, islc) = 0.0
                        frec(jide, islc) = 0.0
                        xt(jide, islc) = 0.0
                    Next islc
                Next jide
            End If

            ' Saves this pass's class percentages and labels under index jul before the next
            ' threshold.
            For islc = 1 To 10
                xz(jul, 1, islc) = frecuencia(1, islc)
                xz(jul, 2, islc) = frecuencia(2, islc)
                fecha(jul, 1, islc) = Str(frec(1, islc)) & "/" & Str(xt(1, islc))
                fecha(jul, 2, islc) = Str(frec(2, islc)) & "/" & Str(xt(2, islc))
            Next islc

            jul = jul + 1
        Loop While jul < 4
        ' Restores nyear to the number of calendar years for the crop loops.
        nyear = y_f - y_i + 1

        ' Fits a double-exponential curve from the mean ii1 and SD ii2 of the seasonal minima:
        ' scale = SD/1.283 and location = mean + 0.577·scale.
        risk_sd = ii2 / 1.283
        risk_med = ii1 + 0.577 * risk_sd
        col = 0

        For x = -30 To 0 'days
            row = 0
            col = col + 1
            For i = 10 To 30 Step 10  'probability 10 to 30% (each 10%)
                row = row + 1
                ' exp(-exp((x - location)/scale)) is the fitted chance that one season's minimum
                ' stays above x. Raising it to i and taking it from 1 gives the chance of at least
                ' one lower minimum in i seasons.
                zr(row) = 1 - Math.Exp(-Math.Exp((x - risk_med) / risk_sd)) ^ i
                zrisk(col, row) = zr(row)
            Next i
        Next x

        For week = 1 To 52
            ' Day 4 of week w is 4 + 7(w - 1), so week 1 gives 4 and week 52 gives 361.
            doy = 4 + (week - 1) * 7
            zdoy(week) = doy
        Next week

        text_cult = CStr(crop_data.ListBox7.SelectedItem)
        text_cult = text_cult.Substring(0, Len(text_cult) - 4)       'Do not take the last four characters

        ' Thermal-time targets come from day-of-year means: degrees above tbase are summed over
        ' each stage's nominal length, with stages following each other from the day after
        ' start_doy. Example: tbase 10 and a mean of 18 give 8 per day, or 240 for a 30-day stage.
        For i_cult_rot = 1 To crop_data.n_rotation

            doy_start = crop_data.start_doy(i_cult_rot)
            doy = doy_start
            For [step] = 1 To 4
                sum_tt = 0.0
                For zi As Integer = 1 To crop_data.zt([step], i_cult_rot)
                    doy = doy + 1
                    If tmed_day(doy) > crop_data.tbase(i_cult_rot) Then
                        sum_tt = sum_tt + tmed_day(doy) - crop_data.tbase(i_cult_rot)
                    End If
                    ' The wrap runs after the read, so day 366 is read once before the count
                    ' restarts at 1.
                    If doy > 365 Then doy = doy - 365
                Next zi
                ztt(i_cult_rot, [step]) = sum_tt
            Next [step]

        Next i_cult_rot

        ' fw is the share of day-year pairs with more than 2 of precipitation over each nominal
        ' stage, taken across all years.
        For i_cult_rot = 1 To crop_data.n_rotation

            doy_start = crop_data.start_doy(i_cult_rot)
            doy = doy_start
            For [step] = 1 To 4
                suma = 0.0
                nwet = 0
                For zi As Integer = 1 To crop_data.zt([step], i_cult_rot)
                    doy = doy + 1
                    For year = 1 To nyear
                        If y(year, doy, 5) > 2.0 Then
                            suma = suma + 1
                        End If
                        nwet = nwet + 1
                    Next year
                    If doy > 365 Then doy = doy - 365
                Next zi
                fw(i_cult_rot, [step]) = suma / nwet
            Next [step]

            ' For each year, a stage lasts until that year's daily degree-days exceed the stage
            ' target. The day count goes into y_par1(crop, year, stage), and any surplus is
            ' dropped because the sum restarts at zero.
            For year = 1 To nyear

                doy = doy_start
                [step] = 1
                sum_tt = 0.0
                dcount = 0
                year2 = year
                Do
                    doy = doy + 1
                    ' Here the wrap comes before the read, so day 366 is skipped, and the year
                    ' index stops at nyear.
                    If doy > 365 Then
                        doy = doy - 365
                        year2 = Math.Min(year2 + 1, nyear)
                    End If
                    xdd = y(year2, doy, 11) - crop_data.tbase(i_cult_rot)
                    If xdd < 0.0 Then xdd = 0.0
                    sum_tt = sum_tt + xdd
                    dcount = dcount + 1
                    If sum_tt > ztt(i_cult_rot, [step]) Then
                        sum_tt = 0.0
                        y_par1(i_cult_rot, year, [step]) = dcount
                        dcount = 0
                        [step] = [step] + 1
                    End If
                    If [step] = 5 Then Exit Do
                Loop

            Next year

        Next i_cult_rot

        For ii = 1 To crop_data.n_rotation

            ' The curve number comes from the crop's table entry and the soil's hydrologic group
            ' and is then adjusted: CN 80 gives Ia = 66.5, S = 66.5 and CNIIm = (80 + 66.5)/2 =
            ' 73.25.
            CNIIm = crop_data.CN2(crop_data.n_crop_rot(ii), crop_data.HYDRO_GROUP(crop_data.soil_type_clb.SelectedIndex + 1))
            Ia = -4.7 + 0.89 * CNIIm
            S = Max(0.0, Ia)
            CNIIm = 0.5 * (CNIIm + S)

            ' wdm is the maximum root depth times the soil value times 0.7, and it is subtracted
            ' when the deplete option is checked.
            wdm = crop_data.zr_max(ii) * crop_data.ihd(crop_data.soil_type_clb.SelectedIndex + 1) * 0.7

            doy_start = crop_data.start_doy(ii)
            doy = doy_start
            ' Int floors, so start day 100 falls in week Int(100/7) + 1 = 15.
            week_i = Int(doy / 7) + 1
            kcmax = crop_data.kcm(ii)
            kcend = crop_data.kce(ii)
            z1 = crop_data.zt(1, ii)
            z2 = crop_data.zt(2, ii)
            z3 = crop_data.zt(3, ii)
            z4 = crop_data.zt(4, ii)
            total_dur = z1 + z2 + z3 + z4
            week_f = Int((doy + total_dur - 1) / 7) + 1
            If week_f > 52 Then week_f = week_f - 52

            sum_pe = 0.0
            For week = 1 To 52
                sum_pe = sum_pe + pre_week_m(week)
            Next week

            ' Climatological effective rain: each whole week's mean precipitation is scaled by 4,
            ' run through a two-piece linear rule and scaled back, and weeks that come out
            ' negative add nothing. Example: 10 gives p = 40 and (24 - 10)/4 = 3.5; 25 gives p =
            ' 100 and (80 - 24)/4 = 14.
            sum_pe = 0.0
            week = week_i - 1
            For week_d = 1 To Int(total_dur / 7)
                week = week + 1
                If week > 52 Then
                    week = week - 52
                End If
                p = 4.0 * pre_week_m(week)
                If p < 70.0 Then
                    pe = (0.6 * p - 10.0) / 4.0
                Else
                    pe = (0.8 * p - 24.0) / 4.0
                End If
                If pe > 0.0 Then sum_pe = sum_pe + pe
            Next week_d

            ' Column 0 of pree_seasonb holds this climatological value for the crop.
            pree_seasonb(ii, 0) = sum_pe

            kfp = crop_data.k_fp(ii)
            ' Slot 0 of y_par1 keeps the nominal stage lengths.
            y_par1(ii, 0, 1) = z1
            y_par1(ii, 0, 2) = z2
            y_par1(ii, 0, 3) = z3
            y_par1(ii, 0, 4) = z4

            ' The last calendar year is left out because a season may run into the following year.
            For year = 1 To nyear - 1
                year2 = year
                ' A crop lasting exactly 365 days uses the nominal stage lengths. total_dur is
                ' reassigned below, so from the second year on this test compares the previous
                ' year's length.
                If total_dur = 365 Then
                    For k = 1 To 4
                        y_par1(ii, year2, k) = y_par1(ii, 0, k)
                    Next k
                End If
                z1 = y_par1(ii, year2, 1)
                z2 = y_par1(ii, year2, 2)
                z3 = y_par1(ii, year2, 3)
                z4 = y_par1(ii, year2, 4)

                total_dur = z1 + z2 + z3 + z4
                ndis = Int(total_dur / 7.0)

                doy = doy_start
                tmean = 0.0
                nwet = 0
                ' Over stage 1, tmean becomes the mean daily ET0 (field 10) and fw(ii, 1) the
                ' share of days with more than 2 of precipitation.
                For zi As Single = 1 To z1
                    doy = doy + 1
                    If doy > 365 Then
                        doy = doy - 365
                        year2 = year2 + 1
                    End If
                    tmean = tmean + y(year2, doy, 10) / z1
                    If y(year2, doy, 5) > 2.0 Then
                        nwet = nwet + 1
                    End If
                Next zi
                fw(ii, 1) = nwet / z1

                ' The initial Kc comes from the mean ET0, the wet-day interval wi, ue and ce.
                ' Example: fw 0.2 gives wi = 1/(0.2·0.8) = 6.25; with tmean 4, ue 9 and ce 3.5, tp
                ' = 0, f1 = 3.5 and tm = (2 + 9 + 3.5·1.871)/6.25/4 ≈ 0.70. When f1 is 0 or less,
                ' tm is 1.
                If (ce > tmean) Then
                    tp = (ce / tmean) ^ 2
                Else
                    tp = 0.0
                End If
                wd = 1.0
                ' An fw of 0 or 1 would divide by zero here, so the next two lines set wi to 30
                ' and 1 instead.
                If fw(ii, 1) <> 0 And fw(ii, 1) <> 1 Then wi = 1 / fw(ii, 1) / (1 - fw(ii, 1))
                If fw(ii, 1) = 0.0 Then wi = 30.0
                If fw(ii, 1) = 1.0 Then wi = 1.0
                f1 = wi - (wd - 0.5) - ue / tmean - tp
                If f1 > 0.0 Then
                    tm = ((wd - 0.5) * tmean + ue + ce * Math.Sqrt(wi - (wd - 0.5) - ue / tmean - tp)) / wi / tmean
                Else
                    tm = 1.0
                End If

                doy = doy_start
                year2 = year
                ' Sets daily Kc and fp per stage: stage 1 is flat at tm with fp 0.1, stage 2 rises
                ' linearly to kcmax, stage 3 is flat at kcmax and stage 4 falls linearly to kcend.
                ' Stage 2 starts from kcr, which only stage 1 sets. Example: tm 0.7, kcmax 1.2, z2
                ' 20 and day 10 give 0.95.
                For jj = 1 To 4   'estimating (Kc,fp) each step
                    For ik As Single = 1 To y_par1(ii, year, jj)  'days of any step
                        doy = doy + 1
                        If doy > 365 Then
                            doy = doy - 365
                            year2 = year2 + 1
                        End If
                        If jj = 1 Then
                            fp(ii, doy) = 0.1
                            kcr = tm
                            kc_doy(ii, doy) = kcr
                        ElseIf jj = 4 Then
                            kc_doy(ii, doy) = kcmax - (ik / z4) * (kcmax - kcend)
                            ' In stages 3 and 4, fp follows Kc as (Kc - 0.3)/k_fp; stage 2 ramps
                            ' to the same end value starting from 0.1.
                            fp(ii, doy) = ((kc_doy(ii, doy) - 0.3) / crop_data.k_fp(ii))
                        ElseIf jj = 3 Then
                            kc_doy(ii, doy) = kcmax
                            fp(ii, doy) = ((kc_doy(ii, doy) - 0.3) / crop_data.k_fp(ii))
                        Else
                            kc_doy(ii, doy) = kcr + (ik / z2) * (kcmax - kcr)
                            fp(ii, doy) = 0.1 + (ik / z2) * ((kcmax - 0.3) / crop_data.k_fp(ii) - 0.1)
                        End If
                    Next ik
                Next jj

                'Estimating cumulative values of ET,P,I and peff (CN method) for full period

                doy_start = crop_data.start_doy(ii)
                ' A second walk over the same season days sums the water and radiation terms.
                year2 = year
                doy = doy_start
                et_acum = 0.0
                par_acum = 0.0
                sum_par = 0.0
                et0_acum = 0.0
                depl_acum = 0.0
                pre_av = 0.0
                ' week_r is computed from doy_start - 1, so it can differ from week_i: start day
                ' 98 gives week_r 14 and week_i 15.
                week_r = Int((doy_start - 1) / 7) + 1

                icount = 0
                suma_rain(ii, year2) = 0.0
                loose_acum = 0.0
                ' Clears this crop's weekly ET0 sums, including week 0, which day 1 maps to.
                For week = 0 To 53
                    et_week(ii, week) = 0.0
                Next week

                For jj = 1 To 4   'estimating (ET,pre) each step
                    For ik As Single = 1 To y_par1(ii, year, jj)  'days of any step
                        doy = doy + 1
                        icount = icount + 1
                        If doy > 365 Then
                            doy = doy - 365
                            year2 = year2 + 1
                        End If
                        ' Int floors negative values, so day 1 gives Int(-1/7) + 1 = 0, days 2 to
                        ' 8 give week 1 and day 365 gives week 52.
                        week = Int((doy - 2) / 7) + 1
                        et_doy(ii, doy) = kc_doy(ii, doy) * y(year2, doy, 10)
                        et_week(ii, week) = et_week(ii, week) + y(year2, doy, 10)
                        et_acum = et_acum + et_doy(ii, doy)
                        et0_acum = et0_acum + y(year2, doy, 10)
                        ' par_acum weights 0.45 of field 4 by fp, while sum_par is the unweighted
                        ' total.
                        par_acum = par_acum + 0.45 * y(year2, doy, 4) * fp(ii, doy)
                        sum_par = sum_par + 0.45 * y(year2, doy, 4)
                        pe = 0.0
                        ' Effective rain comes from the curve-number routine only on days with
                        ' precipitation; pe stays 0 on other days.
                        If y(year2, doy, 5) > 0.0 Then
                            RUNOFF(y(year2, doy, 5), CNIIm, pe)
                            loose_acum = loose_acum + y(year2, doy, 5)
                        End If
                        depl_acum = depl_acum + pe
                        suma_rain(ii, year) = suma_rain(ii, year) + y(year2, doy, 5)
                        ' Only positive daily deficits are added, so a wet day never lowers a
                        ' week's requirement.
                        If kc_doy(ii, doy) * y(year2, doy, 10) - pe > 0.0 Then
                            cwr_week(ii, year, week) = cwr_week(ii, year, week) + kc_doy(ii, doy) * y(year2, doy, 10) - pe
                        End If
                    Next ik
                Next jj

                ' Counts the whole weeks in the season's days.
                ndis = Int(icount / 7.0)
                doy = doy_start
                week = week_r - 1
                ' pre_av totals the weekly requirements over the season's weeks, starting at
                ' week_r and wrapping after 52.
                For week_d = 1 To ndis
                    week = week + 1
                    If week > 52 Then
                        week = week - 52
                    End If
                    If cwr_week(ii, year, week) < 0.0 Then cwr_week(ii, year, week) = 0.0
                    pre_av = pre_av + cwr_week(ii, year, week)
                Next week_d
                week = week_r - 1
                For week_d = 1 To ndis
                    week = week + 1
                    If week > 52 Then
                        week = week - 52
                    End If
                    ' With the deplete option, each week is scaled by (pre_av - wdm)/pre_av, so
                    ' when pre_av exceeds wdm the weeks together drop by wdm: pre_av 400 and wdm
                    ' 80 scale each week by 0.8. Weeks floor at zero, and a pre_av of 0 gives 0/0.
                    If crop_data.deplete_cb.Checked = True Then
                        cwr_week(ii, year, week) = cwr_week(ii, year, week) * (pre_av - wdm) / pre_av
                        If cwr_week(ii, year, week) < 0.0 Then cwr_week(ii, year, week) = 0.0
                    End If
                Next week_d

                sum_pe = 0.0
                sum_pe_usda = 0.0
                ' A cubic in wdm, capped at 1: wdm 75 gives 0.53 + 0.87 - 0.503 + 0.098 ≈ 0.995.
                fswd = 0.53 + 0.0116 * wdm - 0.00008943 * wdm ^ 2.0 + 0.0000002321 * wdm ^ 3.0
                If fswd > 1 Then fswd = 1

                week = week_i - 1
                For week_d = 1 To Int(total_dur / 7)
                    week = week + 1
                    If week > 52 Then week = week - 52
                    ' Both weekly values are scaled by 4 for the formula, and the result is
                    ' divided by 4. etm uses this season's summed ET0, while p is the
                    ' climatological weekly mean.
                    etm = 4.0 * et_week(ii, week)
                    p = 4.0 * pre_week_m(week)
                    pe_usda = fswd * (1.25 * p ^ 0.824 - 2.93) * 10.0 ^ (etm * 0.000955) / 4.0
                    If pe_usda > 0.0 Then sum_pe_usda = sum_pe_usda + pe_usda
                Next week_d
                pree_usda_seasonb(ii, year) = sum_pe_usda

                et_seasonb(ii, year) = et_acum
                et0_seasonb(ii, year) = et0_acum

                rue_pot = crop_data.rue_pot(ii)
                hi_pot = crop_data.hi_pot(ii) / 100

                ' The season requirement is crop ET minus curve-number effective rain, less wdm
                ' with the deplete option, floored at zero.
                cwr_seasonb(ii, year) = et_acum - depl_acum
                sum_pe_cn_seasonb(ii, year) = depl_acum
                If crop_data.deplete_cb.Checked = True Then cwr_seasonb(ii, year) = cwr_seasonb(ii, year) - wdm
                If cwr_seasonb(ii, year) < 0.0 Then cwr_seasonb(ii, year) = 0.0

                dmf = crop_data.dry(ii)
                ' A zero dry-matter fraction falls back to 0.5, so the division below never uses
                ' zero.
                If dmf = 0.0 Then dmf = 0.5
                ' Example: rue 3, a harvest index of 50 (0.5), dmf 0.5 and par_acum 900 give
                ' 3·0.5/0.5·900·10 = 27000.
                yield_max(ii, year) = rue_pot * hi_pot / dmf * par_acum * 10

            Next year

        Next ii
        output_out_stats()

    End Sub

    ''' <summary>
    ''' For each crop, writes two CSV files into the current directory from the season arrays that
    ''' Main filled; seasons run from 1 to nyear - 1.
    ''' </summary>
    Sub output_out_stats()

        Dim wk1 As String
        Dim bb(90) As Single
        Dim freg(52, 10) As Single
        Dim Nobs2 As Single
        Dim freq_p(9) As Single
        Dim fechai, fechaf, fechap As Date
        Dim fi, ff As Integer
        Dim posmed, nc As Integer

        ' The number of seasons, one fewer than calendar years.
        Nobs2 = nyear - 1
        Dim z As Integer
        For z = 1 To crop_data.n_rotation
            ' Str puts a space before the number, so crop 1 is written to "out_year_crop 1.csv".
            wk1 = CurDir() & "\" & "out_year_crop" & Str(z) & ".csv"
            Using wk2 As New StreamWriter(wk1)
                wk2.WriteLine(crop_data.vs(196) & "," & "ET0 mm,ET mm,Pe(CN) mm, CWR mm,Ymax kg/ha" & "," & "PRE mm")
                For year As Integer = 1 To nyear - 1
                    ' The columns are season, ET0, ET, curve-number effective rain, requirement,
                    ' 0.75 × yield_max and season rain, each rounded.
                    wk2.WriteLine(Str(year) & "," & Str(Math.Round(et0_seasonb(z, year))) & "," & Str(Math.Round(et_seasonb(z, year))) & "," & Str(Math.Round(sum_pe_cn_seasonb(z, year))) & "," & Str(Math.Round(cwr_seasonb(z, year))) & "," & Str(Math.Round(0.75 * yield_max(z, year))) & "," & Str(Math.Round(suma_rain(z, year))))
                Next year

            End Using 'wk2

            wk1 = CurDir() & "\" & "out_dist_function_CWR_crop_" & Str(z) & ".csv"
            Using wk3 As New StreamWriter(wk1)
                wk3.WriteLine(crop_data.vs(195) & "," & crop_data.vs(195) & "," & "10%" & "," & "20%" & "," & "30%" & "," & "40%" & "," & "50%" & "," & "60%" & "," & "70%" & "," & "80%" & "," & "90%")
                For week = 1 To 52
                    ' Week w covers days 7w - 6 to 7w. The labels come from a fixed leap reference
                    ' year, and fechap is the fifth day of the week.
                    fi = (week - 1) * 7 + 1
                    ff = (week - 1) * 7 + 7
                    fechai = New Date(2000, 1, 1).AddDays(fi - 1)
                    fechaf = New Date(2000, 1, 1).AddDays(ff - 1)
                    fechap = New Date(2000, 1, 1).AddDays(fi - 1 + 4) 'Start in Wed
                    ' A Single loop index can serve as an array index because Option Strict is
                    ' Off.
                    For year As Single = 1 To Nobs2
                        bb(year) = cwr_week(z, year, week)
                    Next year
                    ' bb is sorted in place because the array reference is what gets passed.
                    Selectionsort(bb, 1, Nobs2)
                    For nc = 1 To 9
                        ' Uses the same decile pick as for precipitation: with 19 seasons, the 10%
                        ' value is element 1 and the 90% value is element 17.
                        posmed = Int(nc / 10.0 * Nobs2)
                        freg(week, nc) = bb(posmed)
                    Next nc
                    ' Weeks whose 90% value is zero are not written.
                    If freg(week, 9) > 0 Then
                        If crop_data.date_format_us_cb.Checked = True Then
                            wk3.WriteLine(fechai.Month & "/" & fechai.Day & "-" & fechaf.Month & "/" & fechaf.Day & "," & fechap.Month & "/" & fechap.Day & "," & Str(Math.Round(freg(week, 1))) & "," & Str(Math.Round(freg(week, 2))) & "," & Str(Math.Round(freg(week, 3))) & "," & Str(Math.Round(freg(week, 4))) & "," & Str(Math.Round(freg(week, 5))) & "," & Str(Math.Round(freg(week, 6))) & "," & Str(Math.Round(freg(week, 7))) & "," & Str(Math.Round(freg(week, 8))) & "," & Str(Math.Round(freg(week, 9))))
                        Else
                            wk3.WriteLine(fechai.Day & "/" & fechai.Month & "-" & fechaf.Day & "/" & fechaf.Month & "," & fechap.Day & "/" & fechap.Month & "," & Str(Math.Round(freg(week, 1))) & "," & Str(Math.Round(freg(week, 2))) & "," & Str(Math.Round(freg(week, 3))) & "," & Str(Math.Round(freg(week, 4))) & "," & Str(Math.Round(freg(week, 5))) & "," & Str(Math.Round(freg(week, 6))) & "," & Str(Math.Round(freg(week, 7))) & "," & Str(Math.Round(freg(week, 8))) & "," & Str(Math.Round(freg(week, 9))))
                        End If
                    End If
                Next week

                ' The final row holds deciles of the whole-season requirement and has an empty
                ' second column.
                For year As Single = 1 To Nobs2
                    bb(year) = cwr_seasonb(z, year)
                Next year
                Selectionsort(bb, 1, Nobs2)
                For nc = 1 To 9
                    posmed = Int(nc / 10.0 * Nobs2)
                    freq_p(nc) = bb(posmed)
                Next nc
                wk3.WriteLine(crop_data.vs(196) & "," & "," & Str(Math.Round(freq_p(1))) & "," & Str(Math.Round(freq_p(2))) & "," & Str(Math.Round(freq_p(3))) & "," & Str(Math.Round(freq_p(4))) & "," & Str(Math.Round(freq_p(5))) & "," & Str(Math.Round(freq_p(6))) & "," & Str(Math.Round(freq_p(7))) & "," & Str(Math.Round(freq_p(8))) & "," & Str(Math.Round(freq_p(9))))
            End Using 'wk3
        Next z

    End Sub

    ''' <summary>
    ''' Returns in FDD the standard normal cumulative probability at XV, using a fifth-degree
    ''' polynomial in T1 times the normal density. The tail is computed on |XV| and flipped for
    ''' negative values. Example: XV = 0 gives T1 = 1, a coefficient sum of 1.2533, a density of
    ''' 0.3989, XK = 0.5 and FDD = 0.5.
    ''' </summary>
    Sub normal_01(ByVal XV As Single, ByRef FDD As Single)
        Dim A1, A2, A3, A4, A5, P, T1, Y, XK As Single
        A1 = 0.31938154
        A2 = -0.35656378
        A3 = 1.7814779
        A4 = -1.8212559
        A5 = 1.3302745
        P = 0.2316419

        T1 = 1 / (1 + (P * Math.Abs(XV)))
        Y = (1.0 / (Math.Sqrt(2.0 * 3.1416)) * Math.Exp(-(XV ^ 2.0) / 2.0))
        XK = (A1 * T1 + A2 * T1 ^ 2.0 + A3 * T1 ^ 3.0 + A4 * T1 ^ 4.0 + A5 * T1 ^ 5.0) * Y
        If (XV < 0.0) Then XK = 1 - XK
        FDD = 1 - XK
    End Sub

    ''' <summary>
    ''' A rational approximation that returns the z whose upper-tail probability is qv: positive for
    ''' qv below 0.5 and negated above it. qv = 0.5 gives t ≈ 1.1774 and a ratio of about the same
    ''' size, so Z ≈ 0.
    ''' </summary>
    Function invnormal(ByVal qv As Single)
        'Inverse of the normal distribution
        Dim co(2), C(2) As Single
        Dim t, Z As Single
        co(0) = 2.515517 : co(1) = 0.802853 : co(2) = 0.010328
        C(0) = 1.432788 : C(1) = 0.189269 : C(2) = 0.001308
        If qv <= 0.5 Then
            t = Math.Sqrt(Math.Log(1.0 / qv ^ 2.0))
        Else
            t = Math.Sqrt(Math.Log(1.0 / (1 - qv) ^ 2.0))
        End If
        Z = t - (co(0) + co(1) * t + co(2) * t ^ 2.0) / (1 + C(0) * t + C(1) * t ^ 2.0 + C(2) * t ^ 3.0)
        If qv > 0.5 Then Z = -Z
        invnormal = Z
    End Function

    ''' <summary>
    ''' Walks ndm day by day until the count reaches DOY, leaving DIA and MES on that day, with DOY
    ''' 0 treated as 1. Example: DOY 60 passes 31 + 28 = 59, so DIA is 1 and MES is 3. A DOY above
    ''' 365 lets both loops finish, which leaves MES at 13.
    ''' </summary>
    Sub diames(ByVal DOY As Integer, ByRef DIA As Integer, ByRef MES As Integer)
        Dim DF As Integer
        If DOY = 0 Then
            DF = 1
        Else
            DF = DOY
        End If

        Dim contador As Integer
        contador = 0
        For MES = 1 To 12
            For DIA = 1 To ndm(MES)
                contador = contador + 1
                If DF = contador Then Exit Sub
            Next DIA
        Next MES
    End Sub

    ''' <summary>
    ''' Computes daily ET0 from a radiation term and a wind-driven vapour-pressure-deficit term,
    ''' combined through the slope delta and L and divided by lambda to give a water depth.
    ''' </summary>
    Sub ET0_PM_FAO(ByVal DOY As Integer, ByVal tx As Single, ByVal tn As Single, ByVal rs As Single, ByVal u2 As Single, ByVal e As Single, ByRef et0_pm As Single)
        'FAO-56 EQUATION
        Dim L, zh As Single
        Dim tm, ed, pc, lambda, rn1, rn2, red As Single

        ' zh inverts rs = Ra(0.25 + 0.5·zh) and is clamped to 0..1; for example, rs at half of Ra
        ' gives zh = 0.5.
        zh = ((rs / RS_EXTRA(latitude_deg, DOY)) - 0.25) / 0.5
        zh = Max(zh, 0.0)
        zh = Min(zh, 1.0)

        tm = 0.5 * (tx + tn)
        ' ed is the mean of es at tx and tn minus the actual e.
        ed = 0.5 * (es(tx) + es(tn)) - e

        lambda = 2.5 - (0.002361 * tm)
        pc = 101.3 - (0.0115 * altitude)
        L = 0.000646 * (1 + 0.000946 * tm) * pc
        ' Outgoing longwave comes from the mean of the fourth powers of tx and tn in kelvin,
        ' reduced by humidity (red) and by cloud (0.9·zh + 0.1).
        rn2 = (0.00000000245) * (((273 + tx) ^ 4) + ((273 + tn) ^ 4))
        red = 0.34 - (0.14 * e ^ 0.5)
        zh = (0.9 * zh) + 0.1

        ' Net radiation is shortwave after 0.23 reflection minus net longwave.
        rn1 = (1 - 0.23) * rs - rn2 * red * zh

        et0_pm = ((delta(tm) * rn1) + (0.5 * ed * u2)) / (delta(tm) + (L * (1 + (0.332 * u2)))) / lambda
    End Sub

    ''' <summary>
    ''' Sums 48 half-hour steps, each using the hour angle at the step's end and the elevation sine
    ''' wsr. atan(cos/sin) returns the zenith angle when wsr is positive and a negative value below
    ''' the horizon, so only daylight steps are added. A flux of 1370 W/m², scaled by eccentricity
    ''' and cos zenith, is multiplied by 1800 s per step.
    ''' </summary>
    Function RS_EXTRA(ByVal latitude_deg As Single, ByVal day As Integer) As Single
        'Calculates the extraterrestrial radiation (MJ/m2.day) at latitude 'latitude' (in deg) and day 'day' (1..365)
        'integrating throughout the day from sunrise to sunset
        Dim h, dt As Single
        Dim decl, latitude, solsum, wsr, cosz, re2, re3, ha5 As Single
        dt = 0.5  'Integration interval (hour)
        decl = declination(latitude_deg, day)           'Earth declination (rad)
        latitude = latitude_deg * pi / 180              'Latitude (rad)
        solsum = 0.0
        re3 = 360.0 * day * pi / (365.0 * 180.0)        'Angle of earth orbit around the sun (rad)
        For h = dt / 2.0 To 24.0 - dt / 2.0 Step dt

            ha5 = (h + dt / 2.0 - 12.0) * 15.0 * pi / 180.0
            wsr = (Math.Sin(latitude) * Math.Sin(decl)) + (Math.Cos(latitude) * Math.Cos(decl) * Math.Cos(ha5))      'Sinus of the solar elevation
            cosz = Math.Atan(CSng(Math.Sqrt(1.0 - wsr ^ 2.0)) / wsr)              'Zenith angle (rad)
            If cosz > 0.0 Then                         'Summing radiation while there is light ..
                re2 = 1370.0 * (1.0 + 0.033 * Math.Cos(re3)) * Math.Cos(cosz)
                solsum = solsum + re2 * 3600.0 * dt
            End If

        Next h
        RS_EXTRA = solsum / 1000000.0
    End Function

    ''' <summary>
    ''' A seven-term Fourier series in js, the orbit angle, which is 0 on day 1.
    ''' </summary>
    Function declination(ByVal latitude_deg As Single, ByVal day As Integer) As Single
        'Calculates earth solar declination (rad)
        Dim js, j2s, j3s As Single
        js = (2 * pi * (day - 1)) / 365      'angle of earth orbit (rad)
        j2s = 2 * js
        j3s = 3 * js
        declination = 0.006918 - (0.399912 * Math.Cos(js)) + (0.070257 * Math.Sin(js)) - (0.006758 * Math.Cos(j2s)) + (0.000907 * Math.Sin(j2s)) - (0.002697 * Math.Cos(j3s)) + (0.00148 * Math.Sin(j3s))
    End Function

    'find min between two values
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
    ''' A quartic in ta gives Pa, which is divided by 1000, so at 0 °C es is 0.6174 kPa.
    ''' </summary>
    Function es(ByVal ta As Single) As Single
        'Computes the saturation water pressure es (kPa) at the given
        'temperature (ta; degrees Celsius)
        'FAO-56
        Dim A1, A2, A3, a4, a5 As Single
        A1 = 617.4
        A2 = 42.22
        A3 = 1.675
        a4 = 0.01408
        a5 = 0.0005818
        es = (A1 + (A2 * ta) + (A3 * ta ^ 2.0) + (a4 * ta ^ 3.0) + (a5 * ta ^ 4.0)) / 1000.0    '(kPa)

    End Function

    ''' <summary>
    ''' The term-by-term derivative of es's polynomial, so delta(0) = 0.04222 kPa per °C.
    ''' </summary>
    Function delta(ByVal ta As Single) As Single
        'Computes the slope of the saturation water pressure at the given
        'temperature (ta; degrees Celsius)
        Dim A1, A2, A3, a4 As Single
        A1 = 42.22
        A2 = 1.675
        A3 = 0.01408
        a4 = 0.0005818
        delta = (A1 + (2 * A2 * ta) + (3 * A3 * ta ^ 2.0) + (4 * a4 * ta ^ 3.0)) / 1000.0    '(kPa) = (Pa / Celsius) / 1000
    End Function

    ''' <summary>
    ''' Ascending selection sort of list(MIN..max): each pass finds the smallest remaining value and
    ''' swaps it into place. ByVal passes the array reference, so the caller's array ends up sorted,
    ''' and when max ≤ MIN nothing changes.
    ''' </summary>
    Sub Selectionsort(ByVal list() As Single, ByVal MIN As Integer, ByVal max As Integer)
        Dim index, position, h As Integer
        Dim swap As Single
        For index = MIN To max - 1
            swap = list(index)
            position = index
            For h = index + 1 To max
                If list(h) < swap Then
                    swap = list(h)
                    position = h
                End If
            Next

            list(position) = list(index)
            list(index) = swap
        Next

    End Sub

    ''' <summary>
    ''' Retention S comes from cn, runoff occurs only when rain exceeds 0.2·S, and effective rain is
    ''' rain minus runoff. Example: cn 80 gives S = 63.5, and rain 30 gives Q = 17.3²/80.8 ≈ 3.70,
    ''' leaving 26.3 effective. A cn of 100 or more makes all rain runoff.
    ''' </summary>
    Sub RUNOFF(ByVal precip_soil As Single, ByVal cn As Single, ByRef precip_eff As Single)
        Dim S, Q As Single

        'Estimating the water retention (S) parameter and runoff (Q) using USDA curve number method
        If cn < 100.0 Then
            S = 254.0 * (100.0 / cn - 1.0)    'Retention
            Dim a As Single = precip_soil - 0.2 * S
            If a > 0.0 Then
                Q = (a * a) / (precip_soil + 0.8 * S)    'Runoff
            Else
                Q = 0.0
            End If
        Else
            Q = precip_soil
        End If

        'Effective precipitation
        precip_eff = precip_soil - Q
        ' Keeps effective rain from exceeding the rain itself.
        If precip_eff > precip_soil Then precip_eff = precip_soil

    End Sub

End Module
