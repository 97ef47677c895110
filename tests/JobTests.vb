Imports Crop_ET

''' <summary>One test for each task of the main window, driven as a user drives it.</summary>
Public Class JobTests

    ''' <summary>
    ''' With a single empty file in weather/, the start-up lists are checked against exactly that
    ''' file name, ten crops, four countries and four irrigation methods.
    ''' </summary>
    <Fact>
    Sub Start_LoadsCropsCountriesWeatherFilesAndTexts()
        Dim f As crop_data = Open({"Madrid_gen.csv"})
        Assert.Equal(4, f.TabControl1.TabPages.Count)
        Assert.Equal(10, f.ComboBox1.Items.Count)
        Assert.Contains("Maize", f.ComboBox1.Items.Cast(Of String))
        Assert.Equal({"Argentina", "Egypt", "Spain", "USA"}, f.ComboBox2.Items.Cast(Of String))
        Assert.Equal({"Madrid_gen.csv"}, f.ListBox7.Items.Cast(Of String))
        Assert.Equal("Generate weather", f.TabPage9.Text)
        Assert.Equal("Proceed", f.Button2.Text)
        Assert.Equal({"Drip", "Sprinkler", "Pivot", "Surface"}, f.irrig_type_num_cb.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub PickCrop_ShowsLatinNameAndBaseCycles()
        Dim f As crop_data = Open()
        f.ComboBox1.SelectedItem = "Maize"
        Assert.Equal({"Zea mays"}, f.ListBox3.Items.Cast(Of String))
        Assert.Equal(2, f.cycle_dgv.RowCount)
        Assert.Equal("Maize grain - Mediterranean (Spain - California)", f.cycle_dgv(0, 0).Value)
        ' Cells go through Val, so numbers held as text compare as doubles; columns 3 and 4 are
        ' the sowing months, April and May, which the southern hemisphere rule shifts by six.
        Assert.Equal({4.0, 5, 30, 40, 50, 30, 150}, {3, 4, 5, 6, 7, 8, 9}.Select(Function(c) Cell(f.cycle_dgv, c, 0)))
    End Sub

    <Fact>
    Sub AddCycle_AddsPatternRow()
        Dim f As crop_data = Open()
        f.ComboBox1.SelectedItem = "Maize"
        ' A content click on column 10 of a base cycle row adds that cycle to the pattern grid,
        ' Crop_info, as a new row.
        ClickCell(f.cycle_dgv, 10, 0)
        Assert.Equal(1, f.Crop_info.RowCount)
        Assert.Equal("Maize", f.Crop_info(0, 0).Value)
        ' April starts after 31 + 28 + 31 days.
        Assert.Equal({90.0, 30, 40, 50, 30, 150, 1.2, 0.35, 90, 100}, Enumerable.Range(1, 10).Select(Function(c) Math.Round(Cell(f.Crop_info, c, 0), 2)))
    End Sub

    <Fact>
    Sub CorrectByGroundCover_RescalesKcOfRowZero()
        Dim f As crop_data = Open()
        For Each crop As String In {"Maize", "Wheat"}
            f.ComboBox1.SelectedItem = crop
            ClickCell(f.cycle_dgv, 10, 0)
        Next
        ' Column 9 of maize's pattern row shows 90 after the add, so 45 is half of it; the wheat
        ' row keeps its own value.
        f.Crop_info(9, 0).Value = 45
        ' With wheat picked last, on a machine whose decimal sign is a comma, then Proceed.
        InCulture("es-ES", Sub()
                               ' Both clicks run under es-ES, whose decimal sign is a comma, so
                               ' the expected numbers below also hold when text is read in that
                               ' culture.
                               f.Button16.PerformClick()
                               f.Button2.PerformClick()
                           End Sub)
        ' Half the reference cover halves the part of maize's Kc above 0.2; wheat's row stays.
        Assert.Equal({"Maize", "Wheat"}, {f.Crop_info(0, 0).Value, f.Crop_info(0, 1).Value})
        ' Maize: 0.2 + (1.2 - 0.2) × 45/90 = 0.7 and 0.2 + (0.35 - 0.2) × 0.5 = 0.275, shown
        ' rounded as 0.28; wheat keeps 1.15 and 0.3.
        Assert.Equal({0.7, 1.15, 0.28, 0.3}, {f.kcm(1), f.kcm(2), f.kce(1), f.kce(2)}.Select(Function(kc) Math.Round(kc, 2)))
        ' Slots are numbered from 1 in pattern order; 304 is the days of January to October in a
        ' non-leap year, so wheat starts in November.
        Assert.Equal({90, 304}, {f.start_doy(1), f.start_doy(2)})
        Assert.Equal(45.0, Cell(f.Crop_info, 9, 0))
    End Sub

    <Fact>
    Sub Proceed_ReadsPatternWritesHeaderAndShowsCalculateTab()
        Dim f As crop_data = Open()
        Pattern(f, "Wheat")
        Assert.Equal(1, f.n_rotation)
        Assert.Equal(304, f.start_doy(1))
        ' Wheat's four stage lengths sum to 240 days.
        Assert.Equal({30, 140, 40, 30}, Enumerable.Range(1, 4).Select(Function(k) f.zt(k, 1)))
        Assert.Equal(1.15F, f.kcm(1))
        Assert.StartsWith("CropET v 1.1", File.ReadAllText("results.txt"))
        ' Proceed moves to tab 2, the tab for picking weather and calculating ET.
        Assert.Equal(2, f.TabControl1.SelectedIndex)
    End Sub

    <Fact>
    Sub Country_ListsItsStations_LastCountryToo()
        Dim f As crop_data = Open()
        ShowTab(f, 1)
        f.ComboBox2.SelectedItem = "USA"
        ' USA is the last of the four countries, so the last item of the list must fill its
        ' stations too.
        Assert.Equal({"Davis", "Fresno"}, f.ListBox6.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub GenerateWeather_WritesDailySeriesIntoWeatherFolder()
        Dim f As crop_data = Open()
        ' The window's 30 years, with OK pressed before the generator is done.
        GenerateWeather(f, "Spain", "Madrid", 30)
        ' The generated file ends up in weather/, not beside input.dat, and no other file is left
        ' in the working folder.
        Assert.Equal({"input.dat", "weather"}, Directory.GetFileSystemEntries(".").Select(Function(p) Path.GetFileName(p)).OrderBy(Function(p) p))
        ' The lines follow the generator's read order: monthly file, years, temperature spread,
        ' warming and rain factor; Str puts a leading space before each number that is not
        ' negative.
        Assert.Equal({"Madrid_mon.csv", " 30", " 3.5", " 0", " 1"}, File.ReadAllLines("input.dat"))
        Dim days As String() = File.ReadAllLines(Path.Combine("weather", "Madrid_gen.csv"))
        ' 2000 to 2029 is 30 × 365 + 8 leap days = 10958 days, plus the header line.
        Assert.Equal(1 + (New Date(2030, 1, 1) - New Date(2000, 1, 1)).Days, days.Length)
        ' The US date box is left unchecked, so the dates are day first.
        Assert.StartsWith("31/12/2029,", days.Last())
        Assert.Equal({"Madrid_gen.csv"}, f.ListBox7.Items.Cast(Of String))
        ' The station list is empty after a run: a second click, before a station is picked, does nothing.
        f.Button18.PerformClick()
        Assert.Equal({"input.dat", "weather"}, Directory.GetFileSystemEntries(".").Select(Function(p) Path.GetFileName(p)).OrderBy(Function(p) p))
    End Sub

    <Fact>
    Sub PickWeatherFile_ShowsStationLatitudeAndAltitude()
        Dim f As crop_data = Open({"Sevilla_gen.csv"})
        ShowTab(f, 2)
        f.ListBox7.SelectedItem = "Sevilla_gen.csv"
        ' Decimal literals, because a NumericUpDown's Value is Decimal.
        Assert.Equal(37.42D, f.lati_nad.Value)
        Assert.Equal(34D, f.alti_nad.Value)
    End Sub

    <Fact>
    Sub SoilType_OneCheckedAtATime_SetsEvaporableWater()
        Dim f As crop_data = Open()
        ShowTab(f, 2)
        ' 6 before any soil is picked; checking index 0 both unchecks the others and sets 4.
        Assert.Equal(6.0F, f.ue_soil)
        f.soil_type_clb.SelectedIndex = 0
        Assert.Equal({0}, f.soil_type_clb.CheckedIndices.Cast(Of Integer))
        Assert.Equal(4.0F, f.ue_soil)
    End Sub

    <Fact>
    Sub CalculateET_FillsOutputAndWritesFiles()
        Dim f As crop_data = MaizeAtSevilla()
        Assert.Equal(1, f.output.RowCount)
        Dim yieldMax As Double = Cell(f.output, 1, 0), et As Double = Cell(f.output, 2, 0), et0 As Double = Cell(f.output, 3, 0)
        Assert.InRange(et0, 700, 1100)
        Assert.InRange(et / et0, 0.7, 1.1)
        Assert.InRange(yieldMax, 10000, 40000)
        ' Column 6 must equal three quarters of column 1's Ymax, to zero decimals.
        Assert.Equal(Math.Round(0.75 * yieldMax), Cell(f.output, 6, 0), 0)
        For Each name As String In {"out_et0.csv", "out_dist_function_rain.csv", "out_year_crop 1.csv", "out_dist_function_CWR_crop_ 1.csv"}
            Assert.True(File.Exists(name), name)
        Next
        ' A header line and one line for each of the 52 weeks.
        Assert.Equal(53, File.ReadAllLines("out_et0.csv").Length)
        ' Both analyses give the weekly standard deviations of ET0 and temperature over the years.
        Assert.All(Enumerable.Range(1, 52), Sub(w)
                                               ' The mean-weather and daily analyses must agree to
                                               ' three decimals for every week.
                                               Assert.Equal(analyze_weather_mean.sd_et0(w), analyze_weather.sd_et0(w), 3)
                                               Assert.Equal(analyze_weather_mean.sd_tem(w), analyze_weather.sd_tem(w), 3)
                                           End Sub)
    End Sub

    <Fact>
    Sub GoToIrrigation_ShowsIrrigationTab()
        Dim f As crop_data = Open()
        ShowTab(f, 2)
        f.Button15.PerformClick()
        Assert.Equal(3, f.TabControl1.SelectedIndex)
    End Sub

    <Theory>
    <InlineData(0, 90, 0, 5)>
    <InlineData(1, 85, 5, 65)>
    <InlineData(2, 90, 10, 35)>
    <InlineData(3, 70, 20, 80)>
    Sub IrrigationMethod_SetsPresets(method As Integer, uc As Decimal, loss As Decimal, depletion As Decimal)
        Dim f As crop_data = Open()
        ShowTab(f, 3)
        ' A different index is set first, so picking the method raises the change even when that
        ' method is already selected.
        f.irrig_type_num_cb.SelectedIndex = (method + 1) Mod 4
        f.irrig_type_num_cb.SelectedIndex = method
        Assert.Equal({uc, loss, depletion}, {f.UC_nad.Value, f.app_loss_nad.Value, f.ad_nad.Value})
    End Sub

    <Fact>
    Sub WaterSourceAndMotor_OneCheckedAtATime()
        Dim f As crop_data = Open()
        ShowTab(f, 3)
        f.desal_clb.SelectedIndex = 2
        f.motor_clb.SelectedIndex = 1
        Assert.Equal({2}, f.desal_clb.CheckedIndices.Cast(Of Integer))
        Assert.Equal({1}, f.motor_clb.CheckedIndices.Cast(Of Integer))
        ' The checked items are read into cw and eff_motor only when Button8 runs.
        f.Button8.PerformClick()
        ' Sea water desalination energy per m3 and the diesel motor's efficiency.
        Assert.Equal({11.0F, 0.4F}, {f.cw, f.eff_motor})
    End Sub

    <Fact>
    Sub Irrigation_FillsResultsAndWritesFiles()
        Dim f As crop_data = MaizeAtSevilla()
        ShowTab(f, 3)
        f.Button8.PerformClick()
        ' The grid's new-row placeholder is left out: one crop row plus the Average row.
        Assert.Equal(2, f.result_dgv.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal("Maize", f.result_dgv(0, 0).Value)
        Dim net As Double = Cell(f.result_dgv, 1, 0), applied As Double = Cell(f.result_dgv, 2, 0)
        ' Column 5 of the ET output is in mm and net water in m3/ha; 1 mm over a hectare is 10 m3,
        ' so 10 × mm should match within 5.
        Assert.InRange(net - 10 * Cell(f.output, 5, 0), -5, 5)
        Assert.InRange(applied, 0.6 * net, net / 0.9 / 0.7)
        Assert.Equal("Average", f.result_dgv(0, 1).Value)
        Assert.Contains("Maize  target yield", File.ReadAllText("results.txt"))
        ' A header plus the three seasons of three years for the one crop.
        Assert.Equal(1 + 2, File.ReadAllLines("out_year_all_crops.csv").Length)
    End Sub

    <Fact>
    Sub ShowResults_OpensWindowWithResults()
        Dim f As crop_data = Open()
        ' The file is written before the click, so the window must show its text exactly as
        ' written.
        File.WriteAllText("results.txt", "Crop ET" & vbLf & "Maize")
        ShowTab(f, 3)
        f.Button19.PerformClick()
        Dim shown As Form = Application.OpenForms.Cast(Of Form).Single(Function(w) w.Text = "results.txt")
        Assert.Equal("Crop ET" & vbLf & "Maize", shown.Controls(0).Text)
        shown.Close()
    End Sub

    <Fact>
    Sub InfoMenu_ShowsLicenceCreditsAndWritesDocuments()
        Dim f As crop_data = Open()
        Dim texts As List(Of String) = Answering(Sub()
                                                     ' Each item opens one message box; Answering closes
                                                     ' them and returns their texts in the order they
                                                     ' opened.
                                                     f.ToolStripMenuItem2.PerformClick()
                                                     f.ToolStripMenuItem5.PerformClick()
                                                 End Sub)
        Assert.Contains("Copyright", texts(0))
        Assert.StartsWith("Credits", texts(1))
        ' This Mono opens no document through the shell: the PDF is checked on disk.
        For Each item As Tuple(Of ToolStripMenuItem, String) In {Tuple.Create(f.ToolStripMenuItem3, "manual_CropET.pdf"), Tuple.Create(f.ToolStripMenuItem4, "Reading_CropET.pdf")}
            Try
                item.Item1.PerformClick()
            Catch ex As ComponentModel.Win32Exception
            End Try
            ' A PDF file begins with the marker %PDF, so the written document is checked on disk
            ' rather than through a viewer.
            Assert.StartsWith("%PDF", File.ReadAllText(item.Item2))
        Next
    End Sub

End Class
