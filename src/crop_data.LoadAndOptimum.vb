' Loads crop, growth-stage, station-climate and interface-text tables from embedded resources into
' shared arrays, fills the form's lists and captions, and then searches for the most profitable
' seasonal irrigation amount per rotation crop. The load handler must run first, because every
' caption and list reads the vs text table and both calculations read the crop arrays and form
' inputs. calculate uses mean-season demand and stores one optimum per crop. calculate_year
' repeats the same search for each year, using a per-year yield ceiling, and writes one CSV row
' per crop and year. Small numeric helpers close the file.
Imports System.IO
Imports System.Math
Partial Public Class crop_data
    Inherits System.Windows.Forms.Form

    Private Sub crop_data_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The folder is created first so that Directory.GetFiles further down never fails on a
        ' missing directory on a first run.
        If Not System.IO.Directory.Exists(CurDir() + "\weather") Then
            System.IO.Directory.CreateDirectory(CurDir() + "\weather")
        End If

        Dim j As Integer, k As Integer, l As Integer
        Dim linese() As String
        ' StringSplitOptions.None keeps empty lines, so line numbering is preserved. Resource line
        ' n (counting from 1) lands in vs(n), and vs(0) is left untouched.
        linese = My.Resources.vs.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
        For j = 0 To linese.Length - 1
            vs(j + 1) = Trim(linese(j))
        Next j

        For j = 1 To 6
            ' These six entries are the same vs(1)..vs(6) strings later written into
            ' soil_type_clb, so list index k maps to soil_textures(k + 1).
            soil_textures(j) = vs(j)
        Next j

        For j = 0 To 3
            ' The indices 140 to 143 match the four items added to irrig_type_num_cb further down,
            ' so both share one 0-based index.
            irrigation_method(j) = vs(140 + j)
        Next j

        Dim lines() As String, line() As String, lines2() As String
        Dim lines3() As String, lines4() As String
        lines = My.Resources.crop_ET.Split(New String() {Environment.NewLine}, StringSplitOptions.None)

        n_crops = lines.Length - 1
        For j = 1 To n_crops
            ' This is a plain comma split, so no field may itself contain a comma. Val reads only
            ' the leading number and gives 0 for text with none, so a malformed numeric field
            ' becomes 0 rather than raising an error.
            line = lines(j).Split(",")

            name_crop(j) = Trim(line(0))
            latin_name(j) = Trim(line(1))
            type_crop(j) = Trim(line(2))
            dm_h(j) = Val(line(3))
            dm_r(j) = Val(line(4))
            ge(j) = Val(line(5))
            prot(j) = Val(line(6))
            fat(j) = Val(line(7))
            ash(j) = Val(line(8))
            fres_est(j) = Val(line(9))
            hi_est(j) = Val(line(10))
            crop_height(j) = Val(line(11))
            kc_mid(j) = Val(line(12))
            kc_end(j) = Val(line(13))
            gc_ref(j) = Val(line(14))
            z_root(j) = Val(line(15))
            fad(j) = Val(line(16))
            rue_max(j) = Val(line(17))
            eceu(j) = Val(line(18))
            bs(j) = Val(line(19))
            type_response(j) = Trim(line(20))
            cl_limit(j) = Val(line(21))
            b_limit(j) = Val(line(22))
            Na_limit(j) = Val(line(23))
            k_y(j) = Val(line(24))
            k_f(j) = Val(line(25))
            CN2(j, 1) = Val(line(26))
            CN2(j, 2) = Val(line(27))
            CN2(j, 3) = Val(line(28))
            CN2(j, 4) = Val(line(29))
        Next

        ' These names replace the ones just read from crop_ET field 0. They are matched purely by
        ' line position, so both resources must list crops in the same order.
        lines2 = My.Resources.crop_names.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
        For j = 1 To n_crops
            name_crop(j) = Trim(lines2(j))
        Next

        lines3 = My.Resources.durations.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
        lines4 = My.Resources.durations_names.Split(New String() {Environment.NewLine}, StringSplitOptions.None)

        ' The durations rows pair with durations_names by line index. Field 0 of each durations
        ' row is not read, and tb keeps field 10 as raw text without Trim or Val.
        n_crop_b = lines3.Length - 1
        For j = 1 To n_crop_b
            line = lines3(j).Split(",")

            name_crop_b(j) = Trim(lines4(j))
            latin_name_b(j) = Trim(line(1))
            climate(j) = Trim(line(2))
            obs(j) = Trim(line(3))
            start_1(j) = Val(line(4))
            start_2(j) = Val(line(5))
            dur_a(j) = Val(line(6))
            dur_b(j) = Val(line(7))
            dur_c(j) = Val(line(8))
            dur_d(j) = Val(line(9))
            tb(j) = line(10)
        Next
        soil_type_clb.SetItemChecked(2, True)
        desal_clb.SetItemChecked(0, True)
        motor_clb.SetItemChecked(0, True)
        soil_type_clb.SelectedIndex = 2
        ' ue is read 1-based like soil_textures, so the selected index 2 picks ue(3).
        ue_soil = ue(soil_type_clb.SelectedIndex + 1)
        desal_clb.SelectedIndex = 0
        motor_clb.SelectedIndex = 0


        Dim lines5() As String, line5() As String
        lines5 = My.Resources.list_stations_FAO_clean_b.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
        Dim lines6() As String, line6() As String


        lines6 = My.Resources.all_files.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
        ' k is a running line cursor into all_files that is shared across all stations, so blocks
        ' must appear in the same order as the stations in the list.
        k = -1



        Dim m As Integer
        ' One station per line of the list after its header; all_files holds a block for each.
        For j = 1 To lines5.Length - 1
            line5 = lines5(j).Split(",")
            name_station(j) = Trim(line5(0))
            longitude(j) = Val(line5(1))
            latitude(j) = Val(line5(2))
            altitude(j) = Val(line5(3))
            country_station(j) = Trim(line5(4))
            sd_f(j) = Val(line5(5))
            k = k + 2

            For t As Integer = 1 To 12
                k = k + 1

                line6 = lines6(k).Split(",")

                ' The month slot comes from the row's first field, not from the loop counter t, so
                ' monthly rows may appear in any order. A row whose first field is not 1 to 12
                ' writes outside the intended slots.
                i_m = Val(line6(0))
                For col As Integer = 1 To 7
                    x(j, i_m, col) = Val(line6(col))
                Next col
            Next t
        Next


        For j = 1 To n_crops
            ComboBox1.Items.Add(name_crop(j))
        Next

        ListBox6.Items.Clear()

        ' Grouping relies on stations being sorted by country. For countries A, A, B the loop
        ' gives m = 2, name_sta(1,1..2) and name_sta(2,1), and sets stations_per_country(0) = 0,
        ' (1) = 2 and (2) = 1. country_station(0) is never loaded here, so the first station opens
        ' group 1.
        For j = 1 To lines5.Length - 1
            l = l + 1

            If country_station(j) <> country_station(j - 1) Then
                m = m + 1
                name_country(m) = country_station(j)
                ' A group's station count is stored when the next group starts, the last
                ' group's after the loop.
                stations_per_country(m - 1) = l - 1
                l = 1
            End If

            name_sta(m, l) = name_station(j)
        Next j
        stations_per_country(m) = l

        For j = 1 To m
            ComboBox2.Items.Add(name_country(j))
        Next

        ' Only the bare file names go into ListBox7, so any later use must prefix the weather
        ' folder path again.
        For Each d As String In Directory.GetFiles(CurDir + "\weather")
            ListBox7.Items.Add(Path.GetFileName(d))
        Next

        ' This needs at least one country to have been added, otherwise it throws. Setting
        ' SelectedIndex raises ComboBox2's SelectedIndexChanged event.
        ComboBox2.SelectedIndex = 0

        ' Every grid uses vs(30) for its first column. The remaining headers are indexed into vs,
        ' so editing the text resource shifts these captions.
        Crop_info.Columns(0).HeaderText = vs(30)
        Crop_info.Columns(1).HeaderText = vs(94)
        Crop_info.Columns(2).HeaderText = vs(95)
        Crop_info.Columns(3).HeaderText = vs(96)
        Crop_info.Columns(4).HeaderText = vs(97)
        Crop_info.Columns(5).HeaderText = vs(98)
        Crop_info.Columns(6).HeaderText = vs(99)
        Crop_info.Columns(7).HeaderText = vs(100)
        Crop_info.Columns(8).HeaderText = vs(101)
        Crop_info.Columns(9).HeaderText = vs(102)
        Crop_info.Columns(10).HeaderText = vs(103)

        cycle_dgv.Columns(0).HeaderText = vs(30)
        cycle_dgv.Columns(1).HeaderText = vs(105)
        cycle_dgv.Columns(2).HeaderText = vs(106)
        cycle_dgv.Columns(3).HeaderText = vs(107)
        cycle_dgv.Columns(4).HeaderText = vs(108)
        cycle_dgv.Columns(5).HeaderText = vs(95)
        cycle_dgv.Columns(6).HeaderText = vs(96)
        cycle_dgv.Columns(7).HeaderText = vs(97)
        cycle_dgv.Columns(8).HeaderText = vs(98)
        cycle_dgv.Columns(9).HeaderText = vs(99)
        cycle_dgv.Columns(10).HeaderText = vs(109)

        Button16.Text = vs(110)
        Button2.Text = vs(111)
        Label46.Text = vs(114)
        Label47.Text = vs(115)
        Label50.Text = vs(116)
        Label51.Text = vs(117)
        ToolTip1.SetToolTip(Button4, vs(65))
        ToolTip1.SetToolTip(Button12, vs(65))
        ToolTip1.SetToolTip(Button13, vs(65))
        ToolTip1.SetToolTip(Button14, vs(65))

        Button18.Text = vs(118)
        Label52.Text = vs(119)
        Label48.Text = vs(121)
        Label49.Text = vs(122)
        deplete_cb.Text = vs(123) + " (?)"
        ToolTip1.SetToolTip(deplete_cb, vs(124))

        Button20.Text = vs(125)
        output.Columns(0).HeaderText = vs(30)
        output.Columns(1).HeaderText = vs(126)
        output.Columns(2).HeaderText = vs(127)
        output.Columns(3).HeaderText = vs(128)
        output.Columns(4).HeaderText = vs(129)
        output.Columns(5).HeaderText = vs(130)
        output.Columns(6).HeaderText = vs(131)

        ' These three tooltips, like the tab captions set just below, are assigned again further
        ' down. The later assignments are the ones that take effect.
        output.Columns(4).ToolTipText = vs(132)
        output.Columns(5).ToolTipText = vs(133)
        output.Columns(6).ToolTipText = vs(134)

        Button15.Text = vs(135)
        Button23.Text = vs(68)

        soil_type_clb.Items(0) = vs(1)
        soil_type_clb.Items(1) = vs(2)
        soil_type_clb.Items(2) = vs(3)
        soil_type_clb.Items(3) = vs(4)
        soil_type_clb.Items(4) = vs(5)
        soil_type_clb.Items(5) = vs(6)


        TabPage1.Text = vs(136)
        TabPage9.Text = vs(137)
        TabPage2.Text = vs(138)
        TabPage3.Text = vs(139)

        irrig_type_num_cb.Items.Add(vs(140))
        irrig_type_num_cb.Items.Add(vs(141))
        irrig_type_num_cb.Items.Add(vs(142))
        irrig_type_num_cb.Items.Add(vs(143))
        ' The starting selection is the second irrigation method, which is vs(141).
        irrig_type_num_cb.SelectedIndex = 1

        desal_clb.Items(0) = vs(144)
        desal_clb.Items(1) = vs(145)
        desal_clb.Items(2) = vs(146)

        motor_clb.Items(0) = vs(147)
        motor_clb.Items(1) = vs(148)


        Label3.Text = vs(149) + " (?)"
        Label2.Text = vs(150)
        Label7.Text = vs(151)
        Label5.Text = vs(152)
        Label1.Text = vs(153)
        Label4.Text = vs(154)
        Label10.Text = vs(155)
        Label8.Text = vs(156)
        pump_depth_label.Text = vs(157)
        Label9.Text = vs(158)
        Label6.Text = vs(159)


        ToolTip1.SetToolTip(Label3, vs(160))
        Button8.Text = vs(125)

        result_dgv.Columns(0).HeaderText = vs(30)
        result_dgv.Columns(1).HeaderText = vs(161)
        result_dgv.Columns(2).HeaderText = vs(162)
        result_dgv.Columns(3).HeaderText = vs(163)
        result_dgv.Columns(4).HeaderText = vs(164)
        result_dgv.Columns(5).HeaderText = vs(165)
        result_dgv.Columns(6).HeaderText = vs(166)
        result_dgv.Columns(7).HeaderText = vs(167)
        result_dgv.Columns(8).HeaderText = vs(168)
        result_dgv.Columns(9).HeaderText = vs(169)
        result_dgv.Columns(10).HeaderText = vs(170)
        result_dgv.Columns(11).HeaderText = vs(171)


        Label11.Text = vs(181)
        Label12.Text = vs(182)

        output.Columns(4).ToolTipText = vs(183)
        output.Columns(1).ToolTipText = vs(184)
        output.Columns(6).ToolTipText = vs(185)
        output.Columns(3).ToolTipText = vs(187)
        output.Columns(5).ToolTipText = vs(186)

        TabPage1.Text = vs(188)
        TabPage9.Text = vs(189)
        TabPage2.Text = vs(190)
        TabPage3.Text = vs(191)

        Button19.Text = vs(192)
        CheckBox1.Text = vs(197)
        ComboBox1.Text = vs(30)

        ' The four menu groups each get the same fixed About text plus vs(28), vs(29) and vs(180),
        ' so a caption change must be repeated in all four.
        ToolStripMenuItem2.Text = "About CropET"


        ToolStripMenuItem3.Text = vs(28)
        ToolStripMenuItem4.Text = vs(29)
        ToolStripMenuItem5.Text = vs(180)

        ToolStripMenuItem6.Text = "About CropET"
        ToolStripMenuItem7.Text = vs(28)
        ToolStripMenuItem8.Text = vs(29)
        ToolStripMenuItem9.Text = vs(180)

        ToolStripMenuItem10.Text = "About CropET"
        ToolStripMenuItem11.Text = vs(28)
        ToolStripMenuItem12.Text = vs(29)
        ToolStripMenuItem13.Text = vs(180)


        ToolStripMenuItem14.Text = "About CropET"
        ToolStripMenuItem15.Text = vs(28)
        ToolStripMenuItem16.Text = vs(29)
        ToolStripMenuItem17.Text = vs(180)

        Button9.Text = vs(68)

    End Sub
    ''' <summary>
    ''' WaitForExit blocks the calling thread until the started program ends, so a call from the UI
    ''' thread freezes the form for that time. Any failure to start is caught and reported in a
    ''' message box instead of propagating.
    ''' </summary>
    Public Sub ShellandWait(ByVal ProcessPath As String)

        Try
            ' Start process with an executable file name.
            Dim myProcess As New Process()
            myProcess.StartInfo.FileName = ProcessPath
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            myProcess.Start()
            myProcess.WaitForExit()
            myProcess.Close()
        Catch
            MessageBox.Show("Could not start process " + ProcessPath, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' For each rotation crop, the method sweeps about 101 seasonal water amounts WRn between 0.6
    ''' and an upper bound times demand. Each amount is scored by the mean yield of ten equal-weight
    ''' application depths, minus water and energy costs, and the best amount is kept. Its outputs
    ''' go to the *_0 arrays and to the rotation averages suma_0 and sumap_0.
    ''' </summary>
    Public Sub calculate()
        Dim k_s As Single, lr As Single
        Dim suma As Single, sumap As Single
        Dim wp_max As Single
        Dim ecw As Single = ecw_nad.Value
        Dim seepage_n As Single
        Dim ece_iw As Single = ec_i_nad.Value
        Dim UC As Single = UC_nad.Value
        Dim app_loss As Single = app_loss_nad.Value
        Dim ads As Single = ad_nad.Value
        Dim c0_n As Single, c1_n As Single
        Dim rp_adjusted_n As Single
        Dim leaching_fraction As Single, lf_n As Single

        Dim net_benef As Single
        Dim ecs_n As Single, ecs_best_n As Single
        Dim yield_n As Single
        Dim wr_min As Single, wr_max As Single, wr_step As Single, wr_best_n As Single
        Dim ad_max As Single, ad_wr As Single, uc_wr As Single, UC_INTERVAL As Single
        Dim WRn As Single, UCn As Single
        Dim yield_max_n As Single

        ' Both rotation averages are rebuilt from zero on each call, because the loop adds one
        ' share per crop.
        suma_0 = 0
        sumap_0 = 0
        Dim profit_max As Single
        For i = 1 To n_rotation
            wp_max = 10000 * zr_max(i)


            ' Rotation crop i is read from grid row i - 1, and column 10 supplies the harvest
            ' price.
            price_harvest(i) = Crop_info.Rows(i - 1).Cells(10).Value.ToString
            cwr(i) = analyze_weather_mean.cwr_season(i, 0)

            If cwr(i) > 0 Then

                k_s = bs_coef(i)

                wr_min = 10 * cwr(i) * 0.6
                ' The bound needs app_loss below 100 and UC above 50 to stay positive and finite.
                ' For example, cwr 500, app_loss 10 and UC 80 give wr_min 3000, wr_max 5000 / 0.9
                ' / 0.6 ≈ 9259 and step ≈ 62.6.
                wr_max = 10 * cwr(i) / (1 - app_loss / 100) / ((2 * UC / 100) - 1)
                wr_step = (wr_max - wr_min) / 100

                ' This is a sentinel, so the first amount whose net benefit exceeds -99999 becomes
                ' the initial best.
                profit_max = -99999
                For WRn = wr_min To wr_max Step wr_step
                    ' The application depth is spread evenly between uc_wr and ad_max, whose mean
                    ' is exactly WRn. With UC 80 this runs from 0.6·WRn to 1.4·WRn in ten
                    ' intervals of 0.08·WRn.
                    ad_max = (3 - 2 * UC / 100) * WRn
                    uc_wr = (2 * UC / 100 - 1) * WRn
                    UC_INTERVAL = (ad_max - uc_wr) / 10
                    suma = 0
                    sumap = 0

                    ad_wr = WRn * (1 - app_loss / 100)
                    ' This leaching fraction uses the mean net depth. For example, WRn 6000 with
                    ' 10 % loss gives 5400 and, with cwr 500, (5400 - 5000) / 5400 ≈ 0.074.
                    ' Negative values are clipped only after the inner loop.
                    leaching_fraction = (ad_wr - 10 * cwr(i)) / ad_wr

                    ' Sampling at interval midpoints gives ten depths: with UC 80 they are 0.64,
                    ' 0.72, … up to 1.36 times WRn. The sums below are divided by 10 to average
                    ' them.
                    For UCn = uc_wr + UC_INTERVAL / 2 To ad_max Step UC_INTERVAL
                        ad_wr = (1 - app_loss / 100) * UCn
                        rp_adjusted_n = ad_wr
                        seepage_n = (ad_wr - 10 * cwr(i))
                        If seepage_n < 0 Then
                            seepage_n = 0

                        End If

                        ecs_n = (ece_iw + rp_adjusted_n * ecw) / (1 + seepage_n)

                        lf_n = (ad_wr - 10 * cwr(i)) / ad_wr
                        If lf_n < 0 Then
                            lf_n = 0
                        End If

                        ' This is a salt balance. Initial salinity held in half the root-zone
                        ' store (0.5·wp_max) is mixed with the salt brought in by the net depth,
                        ' and salt leached at the initial salinity is removed. The result is then
                        ' averaged with the initial value.
                        ecs_n = (wp_max * 0.5 * ece_iw + rp_adjusted_n * ecw - lf_n * rp_adjusted_n * ece_iw) / (wp_max * 0.5 + lf_n * rp_adjusted_n)
                        ecs_n = 0.5 * (ece_iw + ecs_n)
                        c0_n = Log(4) / 0.75
                        ' c1/c0 rescales salinity for the allowed depletion. At ads 75, c1 equals
                        ' c0 (ln4/0.75) and the factor is 1. At ads 50 it is (ln2/0.5)/(ln4/0.75)
                        ' ≈ 0.75. ads must lie strictly between 0 and 100.
                        c1_n = Log(1 / (1 - ads / 100)) / ads * 100
                        ecs_n = c1_n / c0_n * ecs_n

                        ky = k_yield(i)
                        ' A depth below demand cuts actual ET by the shortfall, rescaled by the
                        ' factor 10 used throughout. For example, cwr 500 and ad_wr 4000 reduce
                        ' seasonal ET by 100.
                        If ad_wr < cwr(i) * 10 Then

                            et_a = analyze_weather_mean.et_season(i, 0) - (cwr(i) - ad_wr / 10)

                        Else
                            et_a = analyze_weather_mean.et_season(i, 0)

                        End If
                        ' Above the threshold eceu_coef, yield falls linearly with slope k_s. The
                        ' water-stress factor ky * (1 - ETa/ETm) applies in both branches.
                        If ecs_n > eceu_coef(i) Then
                            yield_n = (1 - k_s * (ecs_n - eceu_coef(i))) * yb(i) * (1 - (ky * (1 - et_a / analyze_weather_mean.et_season(i, 0))))

                        Else

                            yield_n = yb(i) * (1 - (ky * (1 - et_a / analyze_weather_mean.et_season(i, 0))))
                        End If

                        ' Yield is held in the range 0 to yb(i), so neither a large salinity
                        ' penalty nor the ET ratio can push it outside that range.
                        If yield_n < 0 Then
                            yield_n = 0
                        End If

                        If yield_n > yb(i) Then
                            yield_n = yb(i)
                        End If


                        sumap = sumap + yield_n / 10
                        suma = suma + ecs_n / 10

                    Next
                    E_ind_var_irrig = cw * WRn
                    ' Energy grows linearly with WRn and with the head h_lift + 1.2·h_op, and is
                    ' divided by the product of the motor and pump efficiencies, which must be
                    ' nonzero. CInt rounds the total to an integer, sending halves to the even
                    ' value.
                    e_irrigation_var(i) = CInt(0.00981 * (WRn) / (eff_motor * eff_pump) * (h_lift + 1.2 * h_op) + E_ind_var_irrig)
                    ' Net benefit is mean yield times price per 1000 units, minus water cost per
                    ' unit of WRn, minus energy divided by 3.6 times the energy cost.
                    net_benef = sumap * price_harvest(i) / 1000 - WRn * cost_water_nad.Value.ToString - e_irrigation_var(i) / 3.6 * cost_energy_nad.Value.ToString

                    If leaching_fraction < 0 Then
                        leaching_fraction = 0
                    End If


                    ' The comparison is strict, so a tie keeps the earlier, smaller water amount.
                    If net_benef > profit_max Then

                        profit_max = net_benef
                        lr = leaching_fraction
                        ecs_best_n = suma
                        yield_max_n = sumap
                        wr_best_n = WRn
                    End If
                Next
            Else
                ' With no irrigation demand, the crop is taken at full yb(i) with zero water and
                ' zero salinity terms, and no search is run.
                profit_max = yb(i) * price_harvest(i) / 1000
                lr = 0
                ecs_best_n = 0
                yield_max_n = yb(i)
                wr_best_n = 0
            End If
            lr_0(i) = lr
            water_required_0(i) = wr_best_n
            ' Each crop adds 1/n_rotation of its water and profit, so after the loop suma_0 and
            ' sumap_0 are rotation means.
            suma_0 = suma_0 + water_required_0(i) / n_rotation
            profit_0(i) = profit_max
            sumap_0 = sumap_0 + profit_max / n_rotation
            yield_0(i) = yield_max_n
            ec_soil_0(i) = ecs_best_n

        Next i
    End Sub
    ''' <summary>
    ''' Repeats the calculate search separately for each year ic. Demand comes from cwr_seasonb(i,
    ''' ic) and the yield ceiling is scaled from that year's yield_max. Results go to the (i, ic)
    ''' arrays and to the per-year rotation values wr_rot and profit_rot, and each crop-year row is
    ''' also streamed to a CSV file.
    ''' </summary>
    Public Sub calculate_year()
        Dim k_s As Single, lr As Single
        Dim suma As Single, sumap As Single
        Dim wp_max As Single
        Dim ecw As Single = ecw_nad.Value
        Dim seepage_n As Single
        Dim ece_iw As Single = ec_i_nad.Value
        Dim UC As Single = UC_nad.Value
        Dim app_loss As Single = app_loss_nad.Value
        Dim ads As Single = ad_nad.Value
        Dim c0_n As Single, c1_n As Single
        Dim rp_adjusted_n As Single
        Dim leaching_fraction As Single, lf_n As Single

        Dim net_benef As Single
        Dim ecs_n As Single, ecs_best_n As Single
        Dim yield_n As Single
        Dim wr_min As Single, wr_max As Single, wr_step As Single, wr_best_n As Single
        Dim ad_max As Single, ad_wr As Single, uc_wr As Single, UC_INTERVAL As Single
        Dim WRn As Single, UCn As Single
        Dim yield_max_n As Single
        Dim suma_n As Single, sumap_n As Single

        Dim profit_max As Single
        Dim yield_n_adj As Single
        Dim ic As Integer


        ' StreamWriter overwrites this file on every run. Using closes and flushes it even if an
        ' exception leaves the loop early.
        Dim fileOutRot = CurDir() + "\out_year_all_crops.csv"
        Dim name_crop_yearn As String

        Using writer6 As StreamWriter = New StreamWriter(fileOutRot)
            'print intro
            writer6.WriteLine("Crop name, Year, Net irrigation (m3/ha), Gross irrigation (m3/ha), Yield (kg/ha), Profit ($/ha)")

            ' The years processed are 1 through n_years - 1.
            For ic = 1 To analyze_weather.n_years - 1
                suma_n = 0
                sumap_n = 0

                For i = 1 To n_rotation
                    wp_max = 10000 * zr_max(i)
                    ' The year's ceiling is 75 % of the weather-based maximum times the crop
                    ' factor. For example, yield_max 8000 with factor 1 gives 6000.
                    yield_n_adj = 0.75 * analyze_weather.yield_max(i, ic) * y_factor_crop(i)
                    name_crop_yearn = Crop_info.Rows(i - 1).Cells(0).Value.ToString

                    price_harvest(i) = Crop_info.Rows(i - 1).Cells(10).Value.ToString
                    cwr(i) = analyze_weather.cwr_seasonb(i, ic)

                    If cwr(i) > 0 Then


                        k_s = bs_coef(i)

                        wr_min = 10 * cwr(i) * 0.6
                        wr_max = 10 * cwr(i) / (1 - app_loss / 100) / ((2 * UC / 100) - 1)
                        wr_step = (wr_max - wr_min) / 100

                        profit_max = -99999
                        For WRn = wr_min To wr_max Step wr_step

                            ad_max = (3 - 2 * UC / 100) * WRn
                            uc_wr = (2 * UC / 100 - 1) * WRn
                            UC_INTERVAL = (ad_max - uc_wr) / 10
                            suma = 0
                            sumap = 0

                            ad_wr = WRn * (1 - app_loss / 100)
                            leaching_fraction = (ad_wr - 10 * cwr(i)) / ad_wr

                            For UCn = uc_wr + UC_INTERVAL / 2 To ad_max Step UC_INTERVAL
                                ad_wr = (1 - app_loss / 100) * UCn
                                rp_adjusted_n = ad_wr
                                seepage_n = (ad_wr - 10 * cwr(i))
                                If seepage_n < 0 Then
                                    seepage_n = 0

                                End If

                                ecs_n = (ece_iw + rp_adjusted_n * ecw) / (1 + seepage_n)

                                lf_n = (ad_wr - 10 * cwr(i)) / ad_wr
                                If lf_n < 0 Then
                                    lf_n = 0
                                End If

                                ecs_n = (wp_max * 0.5 * ece_iw + rp_adjusted_n * ecw - lf_n * rp_adjusted_n * ece_iw) / (wp_max * 0.5 + lf_n * rp_adjusted_n)
                                ecs_n = 0.5 * (ece_iw + ecs_n)
                                c0_n = Log(4) / 0.75
                                c1_n = Log(1 / (1 - ads / 100)) / ads * 100
                                ecs_n = c1_n / c0_n * ecs_n

                                ky = k_yield(i)
                                If ad_wr < cwr(i) * 10 Then

                                    et_a = analyze_weather_mean.et_season(i, 0) - (cwr(i) - ad_wr / 10)

                                Else
                                    et_a = analyze_weather_mean.et_season(i, 0)

                                End If
                                If ecs_n > eceu_coef(i) Then
                                    yield_n = (1 - k_s * (ecs_n - eceu_coef(i))) * yield_n_adj * (1 - (ky * (1 - et_a / analyze_weather_mean.et_season(i, 0))))

                                Else

                                    yield_n = yield_n_adj * (1 - (ky * (1 - et_a / analyze_weather_mean.et_season(i, 0))))
                                End If

                                If yield_n < 0 Then
                                    yield_n = 0
                                End If

                                If yield_n > yield_n_adj Then
                                    yield_n = yb(i)
                                End If


                                sumap = sumap + yield_n / 10
                                suma = suma + ecs_n / 10

                            Next
                            E_ind_var_irrig = cw * WRn
                            e_irrigation_var(i) = CInt(0.00981 * (WRn) / (eff_motor * eff_pump) * (h_lift + 1.2 * h_op) + E_ind_var_irrig)
                            net_benef = sumap * price_harvest(i) / 1000 - WRn * cost_water_nad.Value.ToString - e_irrigation_var(i) / 3.6 * cost_energy_nad.Value.ToString

                            If leaching_fraction < 0 Then
                                leaching_fraction = 0
                            End If


                            If net_benef > profit_max Then

                                profit_max = net_benef
                                lr = leaching_fraction
                                ecs_best_n = suma
                                yield_max_n = sumap
                                wr_best_n = WRn
                            End If
                        Next
                        wr(i, ic) = wr_best_n
                        profit_crop(i, ic) = profit_max
                        yield_crop(i, ic) = yield_max_n
                        ec_soil_crop(i, ic) = ecs_best_n
                        lr_crop(i, ic) = lr
                    Else
                        wr(i, ic) = 0
                        ' A year with no demand gets the ceiling yield with no water, a profit of
                        ' price/1000 times the ceiling, and the initial soil salinity ece_iw.
                        profit_crop(i, ic) = price_harvest(i) / 1000 * yield_n_adj
                        yield_crop(i, ic) = yield_n_adj
                        ec_soil_crop(i, ic) = ece_iw
                        lr_crop(i, ic) = 0

                    End If
                    suma_n = suma_n + water_required_0(i) / n_rotation
                    sumap_n = sumap_n + profit_crop(i, ic) / n_rotation
                    ' Str puts a leading space before non-negative numbers, and Math.Round sends
                    ' halves to the even value. The net column is 10·cwr, and the crop name is
                    ' written without quoting.
                    writer6.WriteLine(name_crop_yearn + "," + Str(ic) + "," + Str(Math.Round(10 * cwr(i))) + "," + Str(Math.Round(wr(i, ic))) + "," + Str(Math.Round(yield_crop(i, ic))) + "," + Str(Math.Round(profit_crop(i, ic))))
                Next i
                wr_rot(ic) = suma_n
                ' profit_rot(ic) is the mean profit across the rotation for that year, since each
                ' crop adds 1/n_rotation of its profit.
                profit_rot(ic) = sumap_n

            Next
        End Using
    End Sub
    ''' <summary>
    ''' When the two values are equal, or either is NaN, the comparison is false and ZZ2 is
    ''' returned.
    ''' </summary>
    Function Min(ByVal ZZ1 As Single, ByVal ZZ2 As Single) As Single

        If ZZ1 < ZZ2 Then
            Min = ZZ1
        Else
            Min = ZZ2
        End If
    End Function
    ''' <summary>
    ''' When the two values are equal, or either is NaN, ZZ1 is returned.
    ''' </summary>
    Function Max(ByVal ZZ1 As Single, ByVal ZZ2 As Single) As Single

        If ZZ1 < ZZ2 Then
            Max = ZZ2
        Else
            Max = ZZ1
        End If
    End Function
    Function ArcCos(ByVal a As Double) As Double
        On Error Resume Next
        ' The value a = 1 is handled separately because the formula would divide by zero. For a =
        ' -1, Double division gives +Infinity, Atan gives π/2, and the result is π.
        If (a = 1) Then
            ArcCos = 0
        Else
            ' Adding 2·Atan(1), which is π/2, shifts the arctangent into the 0 to π range. Outside
            ' [-1, 1], Sqrt gives NaN, so the result is NaN and no error is raised.
            ArcCos = Math.Atan(-a / Math.Sqrt(-a * a + 1)) + 2 * Math.Atan(1)
        End If
        On Error GoTo 0
    End Function

    Function ArcSin(ByVal xxx As Double) As Double
        On Error Resume Next
        ' At ±1 the quotient becomes ±Infinity and the result is ±π/2. Beyond that range the
        ' result is NaN.
        ArcSin = Math.Atan(xxx / Math.Sqrt(-xxx * xxx + 1))
        On Error GoTo 0
    End Function
    Function LIMITAR(ByVal FX As Single, ByVal LIMIT1 As Single, ByVal limit2 As Single) As Single
        ' Clamps FX to the range LIMIT1 to limit2, so LIMITAR(5, 0, 3) gives 3 and LIMITAR(-1, 0,
        ' 3) gives 0. The upper check runs last, so it wins if LIMIT1 exceeds limit2.
        LIMITAR = FX
        If FX < LIMIT1 Then LIMITAR = LIMIT1
        If FX > limit2 Then LIMITAR = limit2
    End Function

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is disposed only on an explicit Dispose (disposing True).
        ' Finally ensures the base form is disposed even if that call throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
