' Event handlers of the crop_data form move crops from the cycle grid into numbered rotation
' slots, look up station coordinates, run the weather analysis, and compute per-crop water, yield,
' profit, salinity and pumping energy. A click in cycle_dgv appends one crop to Crop_info and
' fills slot ncr of the shared per-crop arrays. Button16 can then rescale the Kc values of row 0
' by ground cover. Button20 runs analyze_weather_mean and analyze_weather and appends n_rotation
' rows to the output grid. Button8 reads those rows back, calls calculate and calculate_year,
' fills result_dgv and overwrites results.txt, which Button19 displays, so each step relies on
' what the previous one produced.
Imports System.IO

Partial Public Class crop_data
    Inherits Form

    ''' <summary>
    ''' An array declared with upper bound N has N+1 elements. The handlers here number crop slots
    ''' from 1, so the per-rotation arrays sized 20 use slots 1 to 20 and leave element 0 unused.
    ''' </summary>
    Dim type_name(90) As String
    Dim name_crop_b(900) As String
    Dim latin_name_b(900) As String
    Dim climate(900) As String
    Dim obs(900) As String
    Dim type_response(900) As String
    ''' <summary>
    ''' Public caption table read by number, for example vs(7) for the credits title, vs(172) for
    ''' the average row and vs(8) to vs(177) for the labels written to results.txt.
    ''' </summary>
    Public vs(900) As String
    Dim latin_name(900) As String
    Dim name_crop_c(20) As String
    Dim name_station(4500) As String
    Dim country_station(4500) As String
    Dim crops_per_type(90) As Integer
    Public n_crop_rot(20) As Integer
    Dim burning(20) As Integer
    Dim cv(200) As Integer
    Dim nrep(20) As Integer
    Dim e_irrigation_var(20) As Integer
    Dim crop(20, 90) As String
    Dim crop_rot(20) As String
    Dim name_crop(200) As String
    Dim type_crop(200) As String
    Dim harvested(200) As String
    Dim residue(200) As String
    Dim crop_type(20) As String
    Dim crop_name(20) As String
    Dim N_min(200) As Single
    Dim N_max(200) As Single
    Dim hi_est(200) As Single
    Dim fres_est(200) As Single

    Dim start_1(900) As Single
    Dim start_2(900) As Single
    Dim dur_a(900) As Single
    Dim dur_b(900) As Single
    Dim dur_c(900) As Single
    Dim dur_d(900) As Single
    Dim tb(900) As Single
    Public kcm(20) As Single
    Public kce(20) As Single
    Dim cwr(20) As Single
    Dim price_harvest(20) As Single
    Dim soil_textures() As String = New String(6) {}
    Public ihd() As Single = {0, 60, 100, 150, 160, 130, 190}
    Dim irrigation_method() As String = New String(4) {}
    Dim ue() As Single = {0, 4, 5, 6, 7, 8, 12}
    ''' <summary>
    ''' Days per month with February fixed at 28, indexed 1 to 12 with a placeholder at 0. Summing
    ''' ndm(1) through ndm(m-1) gives the days before month m.
    ''' </summary>
    Dim ndm() As Integer = {0, 31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
    Dim y(20) As Single
    Dim h_i(20) As Single
    Dim fres(20) As Single
    Dim dmh(20) As Single
    Dim dmr(20) As Single
    Dim n_x(20) As Single
    Dim n_n(20) As Single
    Dim rue(20) As Single

    Dim bs(900) As Single
    Dim cl_limit(900) As Single
    Dim b_limit(900) As Single
    Dim Na_limit(900) As Single
    Dim eceu(900) As Single
    Dim eceu_coef(20) As Single
    Dim bs_coef(20) As Single
    Dim water_required(20) As Single
    Dim k_y(900) As Single
    Dim k_yield(20) As Single
    Dim N_fix_code(200) As Integer
    Dim n_fix_c(20) As Integer
    Public HYDRO_GROUP() As Single = {0, 1, 2, 2, 2, 3, 4}
    Public CN2(300, 4) As Single
    Dim sd_temp(5000, 12) As Single
    ''' <summary>
    ''' Bounds of 85000, 12 and 7 mean 85001 × 13 × 8 Single elements, about 35 MB, allocated with
    ''' every instance of the form.
    ''' </summary>
    Dim x(85000, 12, 7) As Single
    Dim longitude(4500) As Single
    Dim latitude(4500) As Single
    Dim altitude(4500) As Single
    Dim sd_f(4500) As Single
    Dim y_factor_crop(20) As Single
    Dim dm_h(200) As Single
    Dim dm_r(200) As Single
    Public tbase(20) As Single
    Dim rue_max(900) As Single
    Public rue_pot(20) As Single
    Public hi_pot(20) As Single
    Public dry(20) As Single
    Public zr_max(20) As Single
    Dim yb(20) As Single
    Dim k_f(900) As Single
    Public k_fp(20) As Single
    Public start_doy(20) As Integer
    Dim t_a(20) As Integer
    Dim t_b(20) As Integer
    Dim t_c(20) As Integer
    Dim t_d(20) As Integer
    Public zt(4, 20) As Integer
    Dim lr_cor(20) As Single
    Dim ec_soil_cor(20) As Single
    Dim yield_cor(20) As Single
    Dim profit_cor(20) As Single
    Dim profit_1(20) As Single
    Dim ec_soil_1(20) As Single
    Dim yield_1(20) As Single
    Dim lr_1(20) As Single
    Dim lr_0(20) As Single
    Dim water_required_0(20) As Single
    Dim profit_0(20) As Single
    Dim yield_0(20) As Single
    Dim ec_soil_0(20) As Single
    Dim name_country(300) As String
    Dim name_sta(300, 300) As String
    Dim stations_per_country(300) As Integer
    Dim year_number(200) As Integer
    Dim pi As Single = 3.14159274
    Dim ge(900) As Single
    Dim prot(900) As Single
    Dim fat(900) As Single
    Dim ash(900) As Single
    Dim crop_height(900) As Single
    Dim kc_mid(900) As Single
    Dim kc_end(900) As Single
    Dim gc_ref(900) As Single
    Dim z_root(900) As Single
    Dim fad(900) As Single
    ''' <summary>
    ''' Daily weather tables with a first index up to 1000 and a day index up to 366.
    ''' </summary>
    Dim TX_W(1000, 366) As Single
    Dim TN_W(1000, 366) As Single
    Dim pre(1000, 366) As Single
    Dim U2_W(1000, 366) As Single
    Dim E_W(1000, 366) As Single
    Dim RS_W(1000, 366) As Single
    Dim e_irrigation(20) As Single
    Dim i_applied(20) As Single
    ''' <summary>
    ''' Button8 copies one of these into cw (or uses 0 when there is no desalination) and multiplies
    ''' it by the crop's water requirement to get the variable desalination energy.
    ''' </summary>
    Dim cw_brackish As Single = 6
    Dim cw_sea_water As Single = 11
    ''' <summary>
    ''' Fixed energy per crop for each irrigation method. Button8 adds it to energy_crop but leaves
    ''' it out of e_irrigation_var.
    ''' </summary>
    Dim ei_drip As Single = 6000
    Dim ei_pivot As Single = 3000
    Dim ei_sprinkler As Single = 2500
    Dim ei_surface As Single = 2000
    ''' <summary>
    ''' Button8 multiplies the motor efficiency by the pump efficiency, and the product divides the
    ''' lifting energy.
    ''' </summary>
    Dim eff_motor_electric As Single = 0.7
    Dim eff_motor_diesel As Single = 0.4
    ''' <summary>
    ''' Operating heads per method. Surface irrigation gets 0 in Button8, and each head enters the
    ''' energy formula multiplied by 1.2.
    ''' </summary>
    Dim h_op_drip As Single = 17.5
    Dim h_op_pivot As Single = 15
    Dim h_op_sprinkler As Single = 35
    Dim wr(10, 50) As Single
    Dim profit_crop(10, 50) As Single
    Dim wr_rot(50) As Single
    Dim profit_rot(50) As Single
    Dim yield_crop(10, 50) As Single
    Dim ec_soil_crop(10, 50) As Single
    Dim lr_crop(10, 50) As Single

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Menu, counters"

    ''' <summary>
    ''' End stops the application at once, and the usual form closing events do not run.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        End
    End Sub


    ''' <summary>
    ''' Menu items 2 to 17 repeat one cycle of four: disclaimer, manual, reading, credits. For
    ''' example, items 2, 6, 10 and 14 all open the disclaimer.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        show_disclaimer()
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        show_manual()
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        show_reading()
    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        show_credits()
    End Sub

    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        show_disclaimer()
    End Sub

    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        show_manual()
    End Sub

    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        show_reading()
    End Sub

    Private Sub ToolStripMenuItem9_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem9.Click
        show_credits()
    End Sub

    ''' <summary>
    ''' Adds the clicked cycle row as the next crop of the rotation. It appends a row to Crop_info
    ''' and copies the crop's parameters from database index n_selected into slot ncr of the
    ''' per-crop arrays.
    ''' </summary>
    Private Sub cycle_dgv_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles cycle_dgv.CellContentClick

        Dim i As Integer
        Dim a_val As Integer
        Dim b_val As Integer
        Dim c_val As Integer
        Dim a As Integer
        Dim total As Single
        Dim d As Integer
        Dim system_ini As String

        system_ini = "100"

        If npob = 0 Then npob = 1

        ' The row comes from CurrentRow, not from e.RowIndex, and clicking a cell normally makes
        ' its row the current one.
        Dim row As Integer = cycle_dgv.CurrentRow.Index
        a = row

        ' Columns 5 to 8 hold the four stage lengths. The cell text is converted to Integer
        ' implicitly, so a cell that is not a number raises an exception here.
        a_val = cycle_dgv(5, a).Value.ToString()
        b_val = cycle_dgv(6, a).Value.ToString()
        c_val = cycle_dgv(7, a).Value.ToString()
        d = cycle_dgv(8, a).Value.ToString()

        total = a_val + b_val + c_val + d


        ' Column 3 holds the sowing month, 1 to 12, which the loop below turns into a day offset.
        mes = cycle_dgv(3, a).Value.ToString()

        doy = 0

        ' The loop reuses row as its counter. For mes = 4 it adds 31 + 28 + 31, giving doy = 90,
        ' the number of days before the month. For mes = 1 the loop does not run and doy stays 0.
        For row = 1 To mes - 1
            doy = doy + ndm(row)
        Next row

        ' Each click takes the next slot, so clicking the same row twice puts the crop into the
        ' rotation twice.
        ncr = ncr + 1



        ' Crop_info column layout: 0 name, 1 start day, 2 to 5 stage lengths, 6 total length, 7
        ' and 8 Kc mid and end, 9 reference ground cover, 10 the fixed text "100". Button16 reads
        ' this layout back from row 0.
        Crop_info.Rows.Add(ComboBox1.SelectedItem, doy, a_val, b_val, c_val, d, total, kc_mid(n_selected), kc_end(n_selected), gc_ref(n_selected), system_ini)

        rue_pot(ncr) = rue_max(n_selected)
        hi_pot(ncr) = hi_est(n_selected)
        name_crop_c(ncr) = ComboBox1.SelectedItem
        n_crop_rot(ncr) = n_selected
        eceu_coef(ncr) = eceu(n_selected)
        ' bs and dm_h are stored as percentages and become fractions here, for example 50 becomes
        ' 0.5.
        bs_coef(ncr) = bs(n_selected) / 100
        dry(ncr) = dm_h(n_selected) / 100
        k_yield(ncr) = k_y(n_selected)
        zr_max(ncr) = z_root(n_selected)
        k_fp(ncr) = k_f(n_selected)
        ' The slot takes the base temperature of the row's cycle; the default row has none.
        For i = 1 To n_crop_b
            If name_crop_b(i) = cycle_dgv(0, a).Value And latin_name_b(i) = latin_name(n_selected) Then tbase(ncr) = tb(i)
        Next


    End Sub


    ''' <summary>
    ''' Restart closes the application and starts a new instance, so every array above starts empty
    ''' again.
    ''' </summary>
    Private Sub Button14_Click_1(sender As Object, e As EventArgs) Handles Button14.Click
        Application.Restart()
    End Sub

    Private Sub Button12_Click_1(sender As Object, e As EventArgs) Handles Button12.Click
        Application.Restart()
    End Sub

    Private Sub Button13_Click_1(sender As Object, e As EventArgs) Handles Button13.Click
        Application.Restart()
    End Sub

#End Region

#Region "Common methods"

    Private Sub ToolStripMenuItem10_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem10.Click
        show_disclaimer()
    End Sub

    Private Sub ToolStripMenuItem11_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem11.Click
        show_manual()
    End Sub

    Private Sub ToolStripMenuItem12_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click
        show_reading()
    End Sub

    Private Sub ToolStripMenuItem13_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem13.Click
        show_credits()
    End Sub

    Private Sub ToolStripMenuItem14_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem14.Click
        show_disclaimer()
    End Sub

    Private Sub ToolStripMenuItem15_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem15.Click
        show_manual()
    End Sub

    Private Sub ToolStripMenuItem16_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem16.Click
        show_reading()
    End Sub

    Private Sub ToolStripMenuItem17_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem17.Click
        show_credits()
    End Sub

#End Region

#Region "Pestañas y acciones"
    ''' <summary>
    ''' Builds the credits text from five reference lines, then a blank line and the publication
    ''' line, then a blank line and the development line, all joined with Environment.NewLine. vs(7)
    ''' supplies the title.
    ''' </summary>
    Private Sub show_credits()

        Dim m_creditos_1 As String
        Dim m_creditos_2 As String
        Dim m_creditos_3 As String
        Dim m_creditos_4 As String
        Dim m_creditos_5 As String
        Dim mensaje As String
        Dim mensaje_i As String
        Dim titulo As String
        m_creditos_1 = "* Norberg K.A, Hallam R., Duvall M. (2016) The components of evapotranspiration. Chapter 9"
        m_creditos_2 = "*Norberg K.A, Hallam R., Duvall M. (2016) Calculation of evapotranspiration and crop water requirements. Chapter 10"
        m_creditos_3 = "*Norberg K.A, Brandt S., Duvall M. (2016) Irrigation scheduling using the water balance. Chapter 20"
        m_creditos_4 = "* Duvall M., Norberg K.A (2016) Deficit irrigation. Chapter 21"
        m_creditos_5 = "* Norberg K.A., Brandt S., Okafor P., Lindqvist T., Duvall M. (2016) Control of salinity. . Chapter 22"
        mensaje_i = "Developed by K.A. Norberg, R. Hallam, D. Whitcombe, C. Ashdown 2021. Graphics B. Kestrel"
        mensaje = " In : Norberg & Duvall, 2016. Principles of Agronomy for Sustainable Agriculture. Springer"
        titulo = vs(7)
        MessageBox.Show(m_creditos_1 & Environment.NewLine & m_creditos_2 & Environment.NewLine & m_creditos_3 & Environment.NewLine & m_creditos_4 & Environment.NewLine & m_creditos_5 & Environment.NewLine & Environment.NewLine & mensaje & Environment.NewLine & Environment.NewLine & mensaje_i, titulo)
    End Sub

    ''' <summary>
    ''' Shows the licence text as three paragraphs separated by vbCrLf, with no caption.
    ''' </summary>
    Private Sub show_disclaimer()
        MessageBox.Show("Copyright ©2020. Karl A. Norberg.  All Rights Reserved. Permission to use, copy, modify, and distribute this software and its documentation for educational, research, and not-for-profit purposes, without fee and without a signed licensing agreement, is hereby granted, provided that the above copyright notice, this paragraph and the following two paragraphs appear in all copies, modifications, and distributions" & vbCrLf & "IN NO EVENT SHALL THE AUTHOR BE LIABLE TO ANY PARTY FOR DIRECT, INDIRECT, SPECIAL, INCIDENTAL, OR CONSEQUENTIAL DAMAGES, INCLUDING LOST PROFITS, ARISING OUT OF THE USE OF THIS SOFTWARE AND ITS DOCUMENTATION, EVEN IF THE AUTHOR HAS BEEN ADVISED OF THE POSSIBILITY OF SUCH DAMAGE." & vbCrLf & "THE AUTHOR SPECIFICALLY DISCLAIMS ANY WARRANTIES, INCLUDING, BUT NOT LIMITED TO, THE IMPLIED WARRANTIES OF MERCHANTABILITY AND FITNESS FOR A PARTICULAR PURPOSE. THE SOFTWARE AND ACCOMPANYING DOCUMENTATION, IF ANY, PROVIDED HEREUNDER IS PROVIDED AS IS. THE AUTHOR HAS NO OBLIGATION TO PROVIDE MAINTENANCE, SUPPORT, UPDATES, ENHANCEMENTS, OR MODIFICATIONS." & vbCrLf)
    End Sub

    ''' <summary>
    ''' Countries are numbered from 1, so SelectedIndex 0 maps to n_ss = 1. The list then shows
    ''' name_sta(n_ss, 1) to name_sta(n_ss, stations_per_country(n_ss)), and stays empty when that
    ''' count is 0.
    ''' </summary>
    Private Sub combobox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim qu As Integer

        ListBox6.Items.Clear()

        n_ss = ComboBox2.SelectedIndex + 1

        For qu = 1 To stations_per_country(n_ss)
            ListBox6.Items.Add(name_sta(n_ss, qu))
        Next qu
    End Sub

    ''' <summary>
    ''' Shows results.txt from the current directory, the same path Button8 writes, in a new window
    ''' with a docked multiline text box. The caret is placed at the end of the text.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        Dim TextB As New TextBox()
        Dim Dataform As New Form
        TextB.Multiline = True
        TextB.ScrollBars = ScrollBars.Vertical
        TextB.Dock = DockStyle.Fill
        Dataform.Controls.Add(TextB)

        Dim archivos As String = CurDir() & "\" & "results.txt"
        Dim read As New StreamReader(archivos)
        TextB.Text = read.ReadToEnd
        read.Close()
        read.Dispose()


        Dataform.Text = System.IO.Path.GetFileName(archivos)
        Dataform.Show()
        TextB.Focus()
        TextB.Select(TextB.Text.Length, 0)

    End Sub


    ''' <summary>
    ''' Latitude and altitude are reset to 0 first, so a station that is not found shows zero
    ''' coordinates. The selected item, minus its last eight characters, is compared with
    ''' name_station(1) to name_station(4269), and the first match wins.
    ''' </summary>
    Private Sub ListBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox7.SelectedIndexChanged

        Dim nombre_station As String
        Dim defecto As String
        defecto = "0"

        lati_nad.Value = defecto
        alti_nad.Value = defecto

        For ji = 1 To 4269 Step 1
            nombre_station = ListBox7.SelectedItem
            nombre_station = nombre_station.Substring(0, Len(nombre_station) - 8)
            If nombre_station = name_station(ji) Then
                lati_nad.Value = latitude(ji)
                alti_nad.Value = altitude(ji)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rescales the Kc values of the first crop by the ratio of the entered ground cover (row 0,
    ''' column 9) to its reference gc_ref, using Kc' = (Kc − 0.2) × gcin / gceni + 0.2. For example,
    ''' kc_mid 1.2 with gcin 40 and gceni 80 gives 1.0 × 0.5 + 0.2 = 0.7. Because the base Kc comes
    ''' from the database arrays and not from the grid, clicking again with the same cover yields
    ''' the same row.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim system_ini As String
        Dim a_val As Integer
        Dim b_val As Integer
        Dim c_val As Integer
        Dim d As Integer
        Dim total As Single
        Dim gc As Single
        Dim gce As Single
        Dim gcin As Single
        Dim gceni As Single

        system_ini = "100"


        ' Only row 0 of Crop_info is read, with the figures of its crop (pattern slot 1). All reads
        ' must come before Rows.RemoveAt below.
        gcin = Crop_info(9, 0).Value.ToString()
        gceni = gc_ref(n_crop_rot(1))
        gc = (kc_mid(n_crop_rot(1)) - 0.2) * gcin / gceni + 0.2
        gce = (kc_end(n_crop_rot(1)) - 0.2) * gcin / gceni + 0.2

        a_val = Crop_info(2, 0).Value.ToString()
        b_val = Crop_info(3, 0).Value.ToString()
        c_val = Crop_info(4, 0).Value.ToString()
        d = Crop_info(5, 0).Value.ToString()
        total = a_val + b_val + c_val + d
        doy = Crop_info(1, 0).Value.ToString()


        ' Row 0 is replaced by one with the adjusted Kc values in columns 7 and 8 and the entered
        ' ground cover in column 9; the other rows stay.
        Crop_info.Rows.RemoveAt(0)
        Crop_info.Refresh()

        ' The cells hold numbers, as in the rows the cycle grid adds, so Button2 reads them back in
        ' any culture.
        Crop_info.Rows.Insert(0, name_crop_c(1), doy, a_val, b_val, c_val, d, total, Math.Round(gc, 2), Math.Round(gce, 2), gcin, system_ini)


    End Sub

    ''' <summary>
    ''' Switches to the fourth tab, index 3.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        TabControl1.SelectedIndex = 3
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs)
        End
    End Sub
    Private Sub Button11_Click(sender As Object, e As EventArgs)
        Application.Restart()
    End Sub
    Private Sub Button12_Click(sender As Object, e As EventArgs)
        Application.Restart()
    End Sub
    Private Sub Button13_Click(sender As Object, e As EventArgs)
        Application.Restart()
    End Sub
    Private Sub Button14_Click(sender As Object, e As EventArgs)
        Application.Restart()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim data_i As DateTime
        Dim energy_crop() As Single = New Single(20) {}
        Dim water_required_c() As Single = New Single(20) {}
        Dim dummy_text As String
        Dim i As Integer

        Dim j As Integer

        Dim iindex As Integer
        Dim title_average As String

        title_average = vs(172)
        ' The pump efficiency is entered as a percentage, so 75 becomes 0.75. Motor index 0
        ' selects the electric efficiency, and any other index selects diesel.
        h_lift = pump_depth_nad.Value
        eff_pump = Eff_pump_nad.Value / 100
        If motor_clb.SelectedIndex = 0 Then
            eff_motor = eff_motor_electric
        Else
            eff_motor = eff_motor_diesel
        End If

        ' Index 0 means no desalination energy, index 1 means brackish water, and any other index
        ' means sea water.
        If desal_clb.SelectedIndex = 0 Then
            cw = 0
        ElseIf desal_clb.SelectedIndex = 1 Then
            cw = cw_brackish
        Else
            cw = cw_sea_water
        End If

        ' Index 3 is surface (no operating head), 2 is pivot and 0 is drip. Index 1 and any other
        ' value fall through to sprinkler.
        If irrig_type_num_cb.SelectedIndex = 3 Then
            e_ind_fix = ei_surface
            h_op = 0
        ElseIf irrig_type_num_cb.SelectedIndex = 2 Then
            h_op = h_op_pivot
            e_ind_fix = ei_pivot
        ElseIf irrig_type_num_cb.SelectedIndex = 0 Then
            h_op = h_op_drip
            e_ind_fix = ei_drip
        Else
            h_op = h_op_sprinkler
            e_ind_fix = ei_sprinkler
        End If

        ' Grid rows are 0-based and crop arrays 1-based. The last n_rotation rows of the output
        ' grid are those of the latest Button20.
        For iindex = 1 To n_rotation
            yb(iindex) = output(6, output.RowCount - n_rotation + iindex - 1).Value.ToString()

            ' Column 1 holds the maximum yield and column 6 the yield the user expects. With 10000
            ' and 7500 the factor is 7500 / 10000 / 0.75 = 1, and entering 6000 gives 0.8.
            y_factor_crop(iindex) = yb(iindex) / output(1, output.RowCount - n_rotation + iindex - 1).Value.ToString() / 0.75
        Next iindex

        ' These run after yb and y_factor_crop are filled. The energy loop that follows reads
        ' water_required_0 only after both calls return.
        calculate()
        calculate_year()

        For j = 1 To n_rotation
            water_required_c(j) = water_required_0(j)

            E_ind_var_irrig = cw * water_required_c(j)
            ' Energy = 0.00981 × water / (motor × pump efficiency) × (lift + 1.2 × operating head)
            ' + fixed + cw × water. For example, water 5000, electric 0.7 × pump 0.75 = 0.525,
            ' lift 50 and drip head 17.5 give 49.05 / 0.525 × 71 ≈ 6633, plus 6000 fixed, ≈ 12633.
            energy_crop(j) = 0.00981 * water_required_c(j) / (eff_motor * eff_pump) * (h_lift + 1.2 * h_op) + e_ind_fix + E_ind_var_irrig
            ' Same formula without the fixed term. The array is Integer, so the Single result is
            ' rounded on assignment.
            e_irrigation_var(j) = 0.00981 * water_required_c(j) / (eff_motor * eff_pump) * (h_lift + 1.2 * h_op) + E_ind_var_irrig
        Next j


        Dim wp_i As String
        Dim wp_econ_i As String
        Dim ppdi As String
        Dim yi As Single
        Dim data_out(11) As String
        Dim data_sum(10) As String
        Dim suma_energy As Single = 0
        Dim msg_a As String

        ' The StreamWriter replaces any earlier results.txt, and Using closes the file even if a
        ' later line throws.
        Using writer_5 As New StreamWriter(CurDir() & "\results.txt")

            data_i = DateTime.Now.ToLongDateString()
            msg_a = "Crop ET"


            writer_5.WriteLine(msg_a)
            writer_5.WriteLine("")
            msg_a = vs(8) & "  " & data_i
            writer_5.WriteLine(msg_a)
            writer_5.WriteLine("")
            writer_5.WriteLine("")
            writer_5.WriteLine("*** " & vs(9))
            writer_5.WriteLine("")

            ' One line per crop with the expected yield yb that was taken from the output grid.
            For i = 1 To n_rotation
                writer_5.WriteLine(name_crop_c(i) & "  " & vs(173) & "  " & yb(i) & " " & vs(11))
            Next i
            writer_5.WriteLine("")
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(175) & "  " & irrig_type_num_cb.SelectedItem.ToString())
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(149) & "   " & app_loss_nad.Value)
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(176) & "   " & UC_nad.Value)
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(151) & "   " & ad_nad.Value)
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(155) & "   " & cost_water_nad.Value)
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(157) & "   " & pump_depth_nad.Value)
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(158) & "   " & Eff_pump_nad.Value)
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(152) & "   " & cost_energy_nad.Value)
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(153) & "   " & ecw_nad.Value)
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(154) & "   " & ec_i_nad.Value)
            writer_5.WriteLine("")
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(177))
            writer_5.WriteLine("")
            writer_5.WriteLine("")


            Dim suma_cwr As Single = 0
            Dim qq_a As Integer
            For qq_a = 1 To n_rotation
                yi = yb(qq_a)

                ' When the water requirement is not positive, the three ratio fields stay blank
                ' instead of dividing by it.
                If water_required_0(qq_a) > 0 Then
                    wp = yield_0(qq_a) / water_required_0(qq_a)
                    ' Economic productivity is revenue (yield × price / 1000) divided by water
                    ' cost plus variable energy cost, where e_irrigation_var is divided by 3.6
                    ' before the energy price applies.
                    wp_econ = yield_0(qq_a) * price_harvest(qq_a) / 1000 / (water_required_0(qq_a) * cost_water_nad.Value.ToString() + e_irrigation_var(qq_a) / 3.6 * cost_energy_nad.Value.ToString())
                    ' Ratio of the season's cwr to the water requirement, scaled by 1000. For cwr
                    ' 500 and requirement 625 it gives 800. Str adds a leading space to positive
                    ' numbers.
                    ppdi = Str(Math.Round(analyze_weather_mean.cwr_season(qq_a, 0) / water_required_0(qq_a) * 1000))
                    wp_i = Str(Math.Round(wp, 2))
                    wp_econ_i = Str(Math.Round(wp_econ, 2))
                Else
                    ppdi = ""
                    wp_i = ""
                    wp_econ_i = ""
                End If
                data_out(0) = name_crop_c(qq_a)
                ' This column and the report line show cwr_season × 10, while ppdi above uses the
                ' unscaled value.
                data_out(1) = Math.Round(analyze_weather_mean.cwr_season(qq_a, 0) * 10)
                data_out(2) = Math.Round(water_required_0(qq_a))
                data_out(3) = ppdi
                data_out(4) = Math.Round(yi)
                data_out(5) = Math.Round(yield_0(qq_a))
                data_out(6) = Math.Round(price_harvest(qq_a))
                data_out(7) = Math.Round(profit_0(qq_a))
                data_out(8) = Math.Round(ec_soil_0(qq_a), 2)
                data_out(9) = Math.Round(100 * lr_0(qq_a))
                data_out(10) = Math.Round(energy_crop(qq_a))
                data_out(11) = wp_i


                ' The grid row has 12 cells ending with wp_i. wp_econ_i goes only to the file.
                result_dgv.Rows.Add(data_out)
                ' Writing data to print
                writer_5.WriteLine(name_crop_c(qq_a))
                writer_5.WriteLine("")
                writer_5.WriteLine(vs(161) & "   " & Str(Math.Round(analyze_weather_mean.cwr_season(qq_a, 0) * 10)))
                writer_5.WriteLine(vs(162) & "   " & Str(Math.Round(water_required_0(qq_a))))
                writer_5.WriteLine(vs(163) & "   " & ppdi)
                writer_5.WriteLine(vs(164) & "   " & Str(Math.Round(yi)))
                writer_5.WriteLine(vs(165) & "   " & Str(Math.Round(yield_0(qq_a))))
                writer_5.WriteLine(vs(166) & "   " & Str(Math.Round(price_harvest(qq_a))))
                writer_5.WriteLine(vs(167) & "   " & Str(Math.Round(profit_0(qq_a))))
                writer_5.WriteLine(vs(168) & "   " & Str(Math.Round(ec_soil_0(qq_a), 2)))
                writer_5.WriteLine(vs(169) & "   " & Str(Math.Round(100 * lr_0(qq_a))))
                writer_5.WriteLine(vs(170) & "   " & Str(Math.Round(energy_crop(qq_a))))
                writer_5.WriteLine(vs(171) & "   " & wp_i)


                writer_5.WriteLine(vs(174) & "   " & wp_econ_i)
                writer_5.WriteLine("")
                writer_5.WriteLine("")
                ' Each term is divided by n_rotation, so after the loop these are means. Two crops
                ' with cwr 40 and 60 give 50, which is shown as 500.
                suma_cwr = suma_cwr + analyze_weather_mean.cwr_season(qq_a, 0) / n_rotation
                suma_energy = suma_energy + energy_crop(qq_a) / n_rotation
            Next qq_a
            dummy_text = ""
            data_sum(0) = title_average
            data_sum(1) = Math.Round(suma_cwr * 10)
            ' Columns 2 and 7 of the summary come from suma_0 and sumap_0, which this loop does
            ' not accumulate.
            data_sum(2) = Math.Round(suma_0)
            data_sum(3) = dummy_text
            data_sum(4) = dummy_text
            data_sum(5) = dummy_text
            data_sum(6) = dummy_text
            data_sum(7) = Math.Round(sumap_0)
            data_sum(8) = dummy_text
            data_sum(9) = dummy_text
            ' The summary row has 11 cells, so the water-productivity column stays empty. Column
            ' 10 holds the mean of energy_crop, matching the energy column above it.
            data_sum(10) = Math.Round(suma_energy)
            result_dgv.Rows.Add(data_sum)
            ' Writing data to print
            writer_5.WriteLine(title_average)
            writer_5.WriteLine("")
            writer_5.WriteLine(vs(162) & "   " & Str(Math.Round(suma_0)))
            writer_5.WriteLine(vs(167) & "   " & Str(Math.Round(sumap_0)))

            writer_5.WriteLine("")
        End Using


    End Sub
    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        End
    End Sub
    ''' <summary>
    ''' Compares the selected item with each trimmed station name. There is no Exit For, so when
    ''' names repeat the last match sets the coordinates, and when nothing matches the values stay
    ''' unchanged.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs)

        For ji = 1 To 4269 Step 1

            If ListBox7.SelectedItem = Trim(name_station(ji)) Then

                lati_nad.Value = latitude(ji)
                alti_nad.Value = altitude(ji)

            End If
        Next

    End Sub


    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click


        ' The weather file is the selected station's item name under the weather folder of the
        ' current directory.
        weather_file = CurDir() & "\" & "weather\" & ListBox7.SelectedItem
        ' Must run before the loop below, which reads its yield_max, et_season, et0_season,
        ' pree_season and cwr_season values for each crop slot.
        analyze_weather_mean.Main()
        For i = 1 To n_rotation
            ' Column 6 starts as 0.75 × maximum yield, and Button8 divides by the same 0.75 to get
            ' y_factor_crop. Rows are appended on every click, and Button8 reads the last
            ' n_rotation rows.
            output.Rows.Add(name_crop_c(i), Str(Math.Round(analyze_weather_mean.yield_max(i, 0))), Str(Math.Round(analyze_weather_mean.et_season(i, 0))), Str(Math.Round(analyze_weather_mean.et0_season(i, 0))), Str(Math.Round(analyze_weather_mean.pree_season(i, 0))), Str(Math.Round(analyze_weather_mean.cwr_season(i, 0))), Math.Round(0.75 * analyze_weather_mean.yield_max(i, 0)))
            nrep(i) = 1
        Next
        ' Runs after the output rows for this station have been appended.
        analyze_weather.Main()


    End Sub


#End Region

End Class
