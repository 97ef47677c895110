Imports Crop_ET

''' <summary>The rules and branches that the window's tasks rest on.</summary>
Public Class RuleTests

    <Fact>
    Sub PenmanMonteith_RadiationAndVapourPressure_OnKnownDays()
        ' FAO-56 example 18: Uccle, 6 July, 50°48' N, 100 m, gives 3.9 mm/day.
        analyze_weather.latitude_deg = 50.8F : analyze_weather.altitude = 100
        analyze_weather_mean.latitude_deg = 50.8F : analyze_weather_mean.altitude = 100
        Dim et0 As Single, et0_mean As Single
        analyze_weather.ET0_PM_FAO(187, 21.5F, 12.3F, 22.07F, 2.078F, 1.409F, et0)
        analyze_weather_mean.ET0_PM_FAO(187, 21.5F, 12.3F, 22.07F, 2.078F, 1.409F, et0_mean)
        Assert.Equal(3.9, et0, 1)
        Assert.Equal(3.9, et0_mean, 1)
        ' FAO-56 example 8: 20° S on 3 September gives 32.2 MJ/m2/day.
        Assert.InRange(analyze_weather.RS_EXTRA(-20, 246), 31.7, 32.7)
        Assert.InRange(analyze_weather_mean.RS_EXTRA(-20, 246), 31.7, 32.7)
        Assert.Equal(0.617, analyze_weather.es(0), 3)
        Assert.Equal(2.34, analyze_weather_mean.es(20), 2)
    End Sub

    <Fact>
    Sub Runoff_CurveNumber()
        Dim pe As Single
        ' CN 80: S = 63.5 mm, so 30 mm of rain lose 3.7 mm.
        analyze_weather.RUNOFF(30, 80, pe)
        Assert.Equal(26.3, pe, 1)
        ' Below 0.2 S nothing runs off.
        analyze_weather.RUNOFF(10, 80, pe)
        Assert.Equal(10.0F, pe)
        analyze_weather.RUNOFF(30, 100, pe)
        Assert.Equal(0.0F, pe)
    End Sub

    <Fact>
    Sub Diames_DayOfYearToDayAndMonth()
        Dim day As Integer, month As Integer
        analyze_weather.diames(60, day, month)
        Assert.Equal({1, 3}, {day, month})
        analyze_weather.diames(0, day, month)
        Assert.Equal({1, 1}, {day, month})
        analyze_weather_mean.diames(365, day, month)
        Assert.Equal({31, 12}, {day, month})
        analyze_weather_mean.diames(32, day, month)
        Assert.Equal({1, 2}, {day, month})
    End Sub

    <Fact>
    Sub Normal01_LowerTailProbability()
        Dim p As Single
        analyze_weather.normal_01(0, p)
        Assert.Equal(0.5, p, 3)
        analyze_weather.normal_01(1.96F, p)
        Assert.Equal(0.975, p, 3)
        analyze_weather_mean.normal_01(-1, p)
        Assert.Equal(0.159, p, 3)
    End Sub

    <Fact>
    Sub Selectionsort_SortsOnlyTheRangeInPlace()
        Dim list As Single() = {9, 5, 3, 8, 1, 0}
        analyze_weather.Selectionsort(list, 1, 4)
        Assert.Equal({9.0F, 1, 3, 5, 8, 0}, list)
        list = {9, 5, 3, 8, 1, 0}
        analyze_weather_mean.Selectionsort(list, 1, 4)
        Assert.Equal({9.0F, 1, 3, 5, 8, 0}, list)
    End Sub

    <Fact>
    Sub CropWithoutBaseCycle_GetsDefaultRow()
        Dim f As crop_data = Open()
        f.ComboBox1.SelectedItem = "Alfalfa"
        Assert.Equal(1, f.cycle_dgv.RowCount)
        Assert.Equal({1.0, 12, 30, 45, 45, 30, 150}, {3, 4, 5, 6, 7, 8, 9}.Select(Function(c) Cell(f.cycle_dgv, c, 0)))
    End Sub

    <Fact>
    Sub PickingCropsManyTimes_StillListsCycles()
        Dim f As crop_data = Open()
        For Each crop As String In Enumerable.Repeat(f.ComboBox1.Items.Cast(Of String).ToList(), 3).SelectMany(Function(l) l)
            f.ComboBox1.SelectedItem = crop
        Next
        f.ComboBox1.SelectedItem = "Potato"
        Assert.Equal(2, f.cycle_dgv.RowCount)
    End Sub

    <Fact>
    Sub PatternSlots_HoldTheirCycleBaseTemperature()
        Dim f As crop_data = Open()
        For Each crop As String In {"Maize", "Wheat", "Potato"}
            f.ComboBox1.SelectedItem = crop
            ClickCell(f.cycle_dgv, 10, 0)
        Next
        Assert.Equal({10.0F, 0, 7}, {f.tbase(1), f.tbase(2), f.tbase(3)})
    End Sub

    <Fact>
    Sub PatternSlots_UseTheirCropsSalinityThresholdAndCurveNumbers()
        ' Barley alone, then third after Maize and Wheat, on the same weather and saline water.
        Dim seen As New List(Of Double())
        For Each crops As String() In {New String() {"Barley"}, New String() {"Maize", "Wheat", "Barley"}}
            Dim f As crop_data = Open()
            Dim weather As String = GenerateWeather(f, "Spain", "Madrid", 4)
            For Each crop As String In crops
                Pattern(f, crop)
            Next
            CalculateET(f, weather)
            ShowTab(f, 3)
            f.ecw_nad.Value = 6
            f.ec_i_nad.Value = 6
            f.Button8.PerformClick()
            Dim slot As Integer = crops.Length
            seen.Add({analyze_weather.sum_pe_cn_seasonb(slot, 1), analyze_weather.sum_pe_cn_seasonb(slot, 2), analyze_weather.sum_pe_cn_seasonb(slot, 3), Cell(f.result_dgv, 5, slot - 1)})
        Next
        Assert.Equal(seen(0), seen(1))
    End Sub

    <Fact>
    Sub SouthernHemisphere_ShiftsSowingMonthsBySix()
        Dim f As crop_data = Open()
        f.CheckBox1.Checked = True
        f.ComboBox1.SelectedItem = "Maize"
        ' April to May becomes October to November; December to January wraps to June to July.
        Assert.Equal({10.0, 11}, {Cell(f.cycle_dgv, 3, 0), Cell(f.cycle_dgv, 4, 0)})
        Assert.Equal({6.0, 7}, {Cell(f.cycle_dgv, 3, 1), Cell(f.cycle_dgv, 4, 1)})
    End Sub

    <Fact>
    Sub UsFormat_GeneratesAndReadsMonthFirstDates()
        Dim f As crop_data = Open()
        f.date_format_us_cb.Checked = True
        Dim weather As String = GenerateWeather(f, "Egypt", "Cairo", 2)
        Assert.StartsWith("12/31/2001,", File.ReadAllLines(Path.Combine("weather", weather)).Last())
        Pattern(f, "Cotton")
        CalculateET(f, weather)
        Assert.InRange(Cell(f.output, 3, 0), 1000, 1600)
        Assert.Equal("1/1-1/7,1/5", File.ReadAllLines("out_et0.csv")(1).Substring(0, 11))
    End Sub

    <Fact>
    Sub WeatherFromMidJanuary_FirstDateReadInTheChosenFormat()
        Dim f As crop_data = Open({"Madrid_gen.csv"})
        WriteWeather("Madrid_gen.csv", Function(day) 0, Function(day) 0)
        Dim file As String = Path.Combine("weather", "Madrid_gen.csv")
        IO.File.WriteAllLines(file, IO.File.ReadAllLines(file).Where(Function(line, k) k = 0 Or k > 14))
        Pattern(f, "Maize")
        ' The file starts on 15/01/2000, on a machine that reads dates month first.
        InCulture("en-US", Sub() CalculateET(f, "Madrid_gen.csv"))
        Assert.Equal(3, analyze_weather.n_years)
        Assert.True(Cell(f.output, 2, 0) > 0)
    End Sub

    <Fact>
    Sub YearsAlike_GiveSeasonsAlikeUsdaEffectiveRain()
        Dim f As crop_data = Open({"Madrid_gen.csv"})
        WriteWeather("Madrid_gen.csv", Function(day) 0, Function(day) If(day.Day Mod 6 = 0, 5, 0))
        Pattern(f, "Maize")
        CalculateET(f, "Madrid_gen.csv")
        Assert.True(analyze_weather.pree_usda_seasonb(1, 1) > 0)
        Assert.Equal(analyze_weather.pree_usda_seasonb(1, 1), analyze_weather.pree_usda_seasonb(1, 2), 1)
    End Sub

    <Fact>
    Sub CropCoefficientAndCover_RiseByEqualStepsFromInitialToMidSeason()
        For Each values As Single(,) In {analyze_weather_mean.kc_doy, analyze_weather.kc_doy, analyze_weather_mean.fp, analyze_weather.fp}
            Array.Clear(values, 0, values.Length)
        Next
        Dim f As crop_data = MaizeAtSevilla()
        ' Maize is sown on day 90 with Kc mid 1.2; mean weather keeps the 30 initial days.
        Assert.All(Enumerable.Range(91, 30), Sub(day) Assert.Equal(analyze_weather_mean.kc_doy(1, 91), analyze_weather_mean.kc_doy(1, day)))
        Dim midCover As Single = (1.2F - 0.3F) / f.k_fp(1)
        For Each arrays In {(kc:=analyze_weather_mean.kc_doy, fp:=analyze_weather_mean.fp), (kc:=analyze_weather.kc_doy, fp:=analyze_weather.fp)}
            Dim kc As Single(,) = arrays.kc, fp As Single(,) = arrays.fp
            Dim d As Integer = 91, rises As New List(Of Single)
            Do While kc(1, d + 1) >= kc(1, d)
                If kc(1, d + 1) > kc(1, d) Then rises.Add(kc(1, d + 1) - kc(1, d))
                d += 1
            Loop
            Assert.True(kc(1, 91) > 0)
            Assert.Equal(1.2, kc(1, d), 4)
            Assert.All(rises, Sub(r) Assert.Equal(rises(0), r, 4))
            ' The cover reaches the mid-season value on the last development day, and never passes it.
            Dim lastDevelopmentDay As Integer = Enumerable.Range(91, d - 90).First(Function(day) kc(1, day) > kc(1, d) - 0.0001)
            Assert.Equal(midCover, fp(1, lastDevelopmentDay), 4)
            Assert.All(Enumerable.Range(1, 366), Sub(day) Assert.True(fp(1, day) <= midCover + 0.0001))
        Next
    End Sub

    <Fact>
    Sub SeasonsPastNewYear_GiveNumbersOnShortSeries()
        Dim f As crop_data = Open()
        Dim weather As String = GenerateWeather(f, "Spain", "Madrid", 3)
        Pattern(f, "Wheat")
        Pattern(f, "Wheat")
        ShowTab(f, 0)
        f.Crop_info(1, 1).Value = 350
        f.Button2.PerformClick()
        CalculateET(f, weather)
        Assert.Equal(2, f.output.RowCount)
        Assert.All((From row In f.output.Rows.Cast(Of DataGridViewRow) From c In Enumerable.Range(1, 6) Select figure = CStr(row.Cells(c).Value)).ToList(),
                   Sub(figure) Assert.DoesNotContain("NaN", figure))
    End Sub

    <Fact>
    Sub SeasonPastNewYear_ReadsTheNewYearsWeather()
        Dim f As crop_data = Open({"Madrid_gen.csv"})
        ' Three years alike by day of year, but the third is 8 degrees warmer in its first half and 8
        ' cooler in its second, so season 3's stages differ from season 2's.
        WriteWeather("Madrid_gen.csv", Function(day) If(day.Year = 2002, If(day.Month <= 6, 8, -8), 0), Function(day) If(day.Day Mod 6 = 0, 5, 0))
        Array.Clear(analyze_weather.kc_doy, 0, analyze_weather.kc_doy.Length)
        Pattern(f, "Wheat")
        CalculateET(f, "Madrid_gen.csv")
        ' Season 2 grows faster after the new year: a shorter season yields less on about the same ET0.
        Assert.True(analyze_weather.yield_max(1, 2) < analyze_weather.yield_max(1, 1))
        Assert.True(analyze_weather.et0_seasonb(1, 2) > 0.9 * analyze_weather.et0_seasonb(1, 1))
        ' Season 2's Kc from sowing on day 304: once at its peak it only falls, to Kc end on the
        ' season's last day. The longer season 1 leaves its Kc on the days after.
        Dim kc As List(Of Single) = (From d In Enumerable.Range(305, 365) Select analyze_weather.kc_doy(1, (d - 1) Mod 365 + 1)).ToList()
        Dim peak As Integer = kc.IndexOf(kc.Max())
        Dim last As Integer = kc.FindIndex(peak, Function(k) k < f.kce(1) + 0.0001)
        Assert.All(Enumerable.Range(peak + 1, last - peak), Sub(d) Assert.True(kc(d) <= kc(d - 1)))
    End Sub

    <Fact>
    Sub WinterWheat_WeeklyRequirementBySeason_GridRowOfItsOwn()
        Dim f As crop_data = CropAtStation("Wheat", "Spain", "Madrid", 6)
        ' Each of the five seasons sown on day 304 needs water in mid-May, so its 20 % value does.
        Dim may As String() = File.ReadAllLines("out_dist_function_CWR_crop_ 1.csv").First(Function(l) l.StartsWith("13/5-19/5,")).Split(","c)
        Assert.True(Val(may(3)) > 0)
        ' A crop listed after it leaves its grid row as it was.
        Pattern(f, "Maize")
        CalculateET(f, "Madrid_gen.csv")
        Assert.Equal(Enumerable.Range(1, 6).Select(Function(c) Cell(f.output, c, 0)), Enumerable.Range(1, 6).Select(Function(c) Cell(f.output, c, 1)))
    End Sub

    <Fact>
    Sub WetDayShareOfEveryYear_RowLeachingFractionOfItsOwnWater()
        Dim f As crop_data = Open({"Sevilla_gen.csv"})
        ' Dry but for a wet April in the last of three years: maize's 30 initial days from 1 April.
        ' The second year is 6 degrees cooler, so its season grows long and needs more water than
        ' the mean one.
        WriteWeather("Sevilla_gen.csv", Function(day) If(day.Year = 2001, -6, 0), Function(day) If(day.Year = 2002 And day.Month = 4, 5, 0))
        Pattern(f, "Maize")
        CalculateET(f, "Sevilla_gen.csv")
        Assert.Equal(1 / 3, analyze_weather_mean.fw(1, 1), 4)
        ShowTab(f, 3)
        f.Button8.PerformClick()
        Dim applied As Double = (1 - f.app_loss_nad.Value / 100) * Cell(f.result_dgv, 2, 0)
        Assert.Equal(100 * (applied - Cell(f.result_dgv, 1, 0)) / applied, Cell(f.result_dgv, 9, 0), 0)
    End Sub

    <Fact>
    Sub CalculatingAgain_KeepsWeeklyRequirementAndIrrigatesTheLatestRows()
        Dim f As crop_data = MaizeAtSevilla()
        Dim weekly As String = File.ReadAllText("out_dist_function_CWR_crop_ 1.csv")
        f.Button20.PerformClick()
        Assert.Equal(weekly, File.ReadAllText("out_dist_function_CWR_crop_ 1.csv"))
        CalculateET(f, GenerateWeather(f, "USA", "Fresno", 3))
        f.output(6, 2).Value = 9000
        ShowTab(f, 3)
        f.Button8.PerformClick()
        Assert.Equal(9000.0, Cell(f.result_dgv, 4, 0))
    End Sub

    <Fact>
    Sub DepletingSoilWater_LowersRequirementByStoredWater()
        Dim f As crop_data = MaizeAtSevilla()
        f.deplete_cb.Checked = True
        f.Button20.PerformClick()
        ' The stored water is 70 % of maize's 1.5 m of roots times loam's 150 mm/m: 157.5 mm.
        Assert.InRange(Cell(f.output, 5, 0) - Cell(f.output, 5, 1), 156.5, 158.5)
        Assert.Equal(Cell(f.output, 2, 0), Cell(f.output, 2, 1))
    End Sub

    <Fact>
    Sub ZeroRequirement_GivesFullYieldAndBlankProductivity_AverageOfTheRows()
        Dim f As crop_data = Open()
        Dim weather As String = GenerateWeather(f, "Argentina", "Buenos Aires", 3)
        Pattern(f, "Wheat")
        ' A pattern crop whose cycle grid holds fewer rows than the pattern.
        Pattern(f, "Alfalfa")
        ShowTab(f, 2)
        f.soil_type_clb.SelectedIndex = 5
        f.deplete_cb.Checked = True
        CalculateET(f, weather)
        Assert.Equal(0.0, Cell(f.output, 5, 1))
        ShowTab(f, 3)
        f.Button8.PerformClick()
        Assert.Equal("Alfalfa", f.result_dgv(0, 1).Value)
        Assert.Equal({0.0, 0}, {Cell(f.result_dgv, 1, 1), Cell(f.result_dgv, 2, 1)})
        Assert.Equal(Cell(f.output, 6, 1), Cell(f.result_dgv, 5, 1))
        Assert.Equal({"", ""}, {f.result_dgv(3, 1).Value, f.result_dgv(11, 1).Value})
        Dim years As String()() = File.ReadAllLines("out_year_all_crops.csv").Skip(1).Select(Function(l) l.Split(","c)).ToArray()
        Assert.Equal({"Wheat", "Alfalfa", "Wheat", "Alfalfa"}, years.Select(Function(y) y(0)))
        ' The Average row applies the mean of the crop rows' water.
        Dim mean As Double = (Cell(f.result_dgv, 2, 0) + Cell(f.result_dgv, 2, 1)) / 2
        Assert.InRange(Cell(f.result_dgv, 2, 2), mean - 1, mean + 1)
        ' A year with no need yields that season's Ymax.
        Dim dry = Enumerable.Range(0, years.Length).Where(Function(k) Val(years(k)(2)) = 0).ToList()
        Assert.NotEmpty(dry)
        For Each k As Integer In dry
            Dim season As String() = File.ReadAllLines("out_year_crop" & Str(k Mod 2 + 1) & ".csv")(Val(years(k)(1))).Split(","c)
            Assert.InRange(Val(years(k)(4)), Val(season(5)) - 1, Val(season(5)) + 1)
        Next
    End Sub

    <Fact>
    Sub FrostClasses_OfTheFilesSeasons_EmptyWithoutSpread()
        Dim f As crop_data = Open({"Madrid_gen.csv"})
        ' Two seasons' first and last frosts on days that differ by season, on a machine whose
        ' decimal sign is a comma: both analyses give the same classes, in percent.
        WriteWeather("Madrid_gen.csv", Function(day) If(day.DayOfYear = 300 + 10 * (day.Year - 2000) Or day.DayOfYear = 330 + 20 * (day.Year - 2000), -25, 0), Function(day) 0)
        Pattern(f, "Maize")
        InCulture("es-ES", Sub() CalculateET(f, "Madrid_gen.csv"))
        Dim classes = From jul In Enumerable.Range(1, 3) From side In {1, 2} From c In Enumerable.Range(1, 10) Select jul, side, c
        Assert.All(classes, Sub(k)
                                Assert.Equal(analyze_weather_mean.xz(k.jul, k.side, k.c), analyze_weather.xz(k.jul, k.side, k.c), 3)
                                Assert.InRange(analyze_weather.xz(k.jul, k.side, k.c), 0, 100)
                                Assert.Equal(analyze_weather_mean.fecha(k.jul, k.side, k.c), analyze_weather.fecha(k.jul, k.side, k.c))
                            End Sub)
        ' First frosts on season days 66 and 76: the first class, days 56 to 59, is centred on 18 October.
        Assert.Equal(" 18/ 10", analyze_weather.fecha(1, 1, 1))
        Assert.Equal(Enumerable.Range(1, 31).Select(Function(t) analyze_weather_mean.zrisk(t, 1)), Enumerable.Range(1, 31).Select(Function(t) analyze_weather.zrisk(t, 1)))
        Assert.InRange(analyze_weather.xz(3, 1, 10), 99, 100)
        ' Frost on the same day of every season leaves no spread to fit.
        WriteWeather("Madrid_gen.csv", Function(day) If(day.DayOfYear = 340, -25, 0), Function(day) 0)
        f.Button20.PerformClick()
        Assert.All(classes, Sub(k) Assert.Equal({0F, 0F}, {analyze_weather_mean.xz(k.jul, k.side, k.c), analyze_weather.xz(k.jul, k.side, k.c)}))
    End Sub

    <Fact>
    Sub IrrigationOptimum_CountsTenBandsOfEveryCandidate()
        Dim f As crop_data = CropAtStation("Cotton", "Egypt", "Aswan", 3)
        ShowTab(f, 3)
        f.irrig_type_num_cb.SelectedIndex = 3
        f.Button8.PerformClick()
        Assert.Equal({10181.0, 29}, {Cell(f.result_dgv, 2, 0), Cell(f.result_dgv, 7, 0)})
    End Sub

End Class
