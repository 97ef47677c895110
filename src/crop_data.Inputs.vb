' Handlers for a crop-planning form that collect the user's climate, crop, soil and irrigation
' inputs into shared class-level arrays and counters. Generating weather writes a station's
' monthly table and a parameter file, extracts an embedded generator executable, runs it, and
' moves its output into the weather folder. Choosing a crop in ComboBox1 sets n_selected and npob
' and fills cycle_dgv, which Button7 then reads to append a Crop_info row and per-row coefficients
' indexed by ncr. Button2 reads every Crop_info row back into the rotation arrays and starts
' results.txt.
Imports System.IO

Partial Public Class crop_data
    Inherits System.Windows.Forms.Form

    'public datos
    'in Define the Intended Cropping Pattern section

#Disable Warning IDE1006 ' Estilos de nombres
    ''' <summary>
    ''' Builds the weather generator's two input files from the chosen station, runs the executable
    ''' that matches the date format, then copies its output into the weather folder and refreshes
    ''' ListBox7 from that folder.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
#Enable Warning IDE1006 ' Estilos de nombres
        Dim cd As String
        ' Nothing to generate until a station is picked; the list is also empty after a run.
        If ListBox6.SelectedItem Is Nothing Then Exit Sub
        selected_station = Trim(ListBox6.SelectedItem.ToString())
        Dim i, m As Integer
        ' Linear search over the station table from index 1; if no name matches, m stays 0 and row
        ' 0 of every array is written.
        For i = 1 To 4269
            If Trim(name_station(i)) = selected_station Then
                m = i
                Exit For
            End If
        Next
        Dim rainfall_factor As Single
        ofile = "input.dat"
        infile_climagen = selected_station + "_mon.csv"
        ' Monthly file layout: station name, then latitude, longitude and altitude, then twelve
        ' lines of month number followed by the seven x(m, j, k) values. Str puts a leading space
        ' before non-negative numbers.
        Using sw As StreamWriter = New StreamWriter(infile_climagen)

            sw.WriteLine(name_station(m))
            sw.WriteLine(Str(latitude(m)) + "," + Str(longitude(m)) + "," + Str(altitude(m)))
            For j As Integer = 1 To 12

                sw.WriteLine(Str(j) + "," + Str(x(m, j, 1)) + "," + Str(x(m, j, 2)) + "," + Str(x(m, j, 3)) + "," + Str(x(m, j, 4)) + "," + Str(x(m, j, 5)) + "," + Str(x(m, j, 6)) + "," + Str(x(m, j, 7)))

            Next
        End Using


        ' input.dat holds five lines in a fixed order: monthly file name, analysis years, the
        ' station's sd_f value, temperature delta and rainfall factor.
        Using w As StreamWriter = New StreamWriter(ofile)

            cd = selected_station + "_mon.csv"
            w.WriteLine(cd)
            number_years = NumericUpDown8.Value 'Analysis period
            cd = Str(number_years)
            w.WriteLine(cd)
            cd = Str(sd_f(m))
            w.WriteLine(cd)
            w.WriteLine(Str(CDbl(inc_temp_nad.Value.ToString))) 'Climate change temperature delta
            ' Percent change turned into a multiplier, for example 10 gives 1.1 and -20 gives 0.8.
            rainfall_factor = (1 + (inc_rain_nad.Value / 100)) 'Climate change rainfall delta
            w.WriteLine(Str(rainfall_factor))

        End Using 'No folder is indicated... w is closed automatically


        Dim exeName As String
        ' The same checkbox chooses both the file name here and the resource bytes written below,
        ' so they always agree.
        If date_format_us_cb.Checked = True Then
            exeName = "climasg.exe"
        Else
            exeName = "climasg_int.exe"

        End If
        Dim exePath As String = System.Windows.Forms.Application.StartupPath + "\" + exeName

        ' FileMode.Create overwrites any executable left by an earlier run.
        Using fs As New IO.FileStream(exePath, IO.FileMode.Create)
            If date_format_us_cb.Checked = True Then
                fs.Write(My.Resources.climasg, 0, My.Resources.climasg.Length)
            Else
                fs.Write(My.Resources.climasg_int, 0, My.Resources.climasg_int.Length)
            End If
        End Using
        ' The message box shows while the generator runs; the copy below waits for it to end.
        Dim generator As Process = Process.Start(exePath)

        ' The generator's output is expected in the current directory, not the startup folder that
        ' holds the executable.
        outfile_climagen = CurDir() + "\" + selected_station + "_gen.csv"

        infile_climagen = CurDir() + "\" + selected_station + "_mon.csv"
        ListBox6.Items.Clear()

        MsgBox(vs(178) + " " + outfile_climagen + " " + vs(179) + " WEATHER" + Environment.NewLine + Environment.NewLine + vs(198) + Environment.NewLine + vs(199))
        ' Waiting here keeps the copy and deletes below from touching a file the generator is
        ' still writing.
        generator.WaitForExit()
        outfile2 = CurDir() + "\weather\" + selected_station + "_gen.csv"

        ' Overwrite is allowed, so regenerating a station replaces its earlier weather file.
        System.IO.File.Copy(outfile_climagen, outfile2, True)

        System.IO.File.Delete(infile_climagen)
        System.IO.File.Delete(outfile_climagen)
        ListBox7.Items.Clear()
        For Each foundFile As String In IO.Directory.GetFiles(CurDir() + "\weather")
            ListBox7.Items.Add(Path.GetFileName(foundFile))
        Next

    End Sub

    ''' <summary>
    ''' Appends one Crop_info row for the crop chosen in ComboBox1, using the first cycle_dgv row
    ''' whose column 10 is checked, and stores that crop's coefficients at index ncr.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs)
        Dim r1, r2, r3, r4 As Integer 'local crop parameters
        Dim total_days As Single
        Dim i As Integer
        Dim encontre As Boolean
        Dim co As String
        Dim se As String
        co = "0"
        se = "100"
        ' Forces at least one pass so the single default row added when no cycle matched is still
        ' examined.
        If npob = 0 Then npob = 1
        For i = 1 To npob
            encontre = cycle_dgv.Rows(i - 1).Cells(10).Value
            If encontre = True Then Exit For
        Next

        ' With no checked row, i ends at npob + 1 and the else branch adds a row of zeros instead.
        If encontre = True Then
            r1 = cycle_dgv(5, i - 1).Value.ToString 'dur_a
            r2 = cycle_dgv(6, i - 1).Value.ToString
            r3 = cycle_dgv(7, i - 1).Value.ToString
            r4 = cycle_dgv(8, i - 1).Value.ToString
            ' total_days is the season length. For example, 30+45+45+30 gives 150 days.
            total_days = r1 + r2 + r3 + r4
            ' Column 3 holds the start month; the loop sums the days of earlier months, so month 3
            ' gives ndm(1) + ndm(2) and month 1 gives 0.
            mes = cycle_dgv(3, i - 1).Value.ToString
            doy = 0
            For i = 1 To mes - 1
                doy = doy + ndm(i)
            Next
            ncr = ncr + 1
            Crop_info.Rows.Add(ComboBox1.SelectedItem, doy, r1, r2, r3, r4, total_days, kc_mid(n_selected), kc_end(n_selected), gc_ref(n_selected), se)
        Else
            ncr = ncr + 1
            Crop_info.Rows.Add(ComboBox1.SelectedItem, co, co, co, co, co, co, co, co, co, se)
        End If

        ' These arrays share the ncr index, so each matches the Crop_info row just added only
        ' while ncr stays in step with that grid.
        rue_pot(ncr) = rue_max(n_selected)
        hi_pot(ncr) = hi_est(n_selected)
        name_crop_c(ncr) = ComboBox1.SelectedItem
        eceu_coef(ncr) = eceu(n_selected)
        ' Percentages become fractions, for example 85 becomes 0.85.
        bs_coef(ncr) = bs(n_selected) / 100
        dry(ncr) = dm_h(n_selected) / 100
        k_yield(ncr) = k_y(n_selected)
        zr_max(ncr) = z_root(n_selected)

        k_fp(ncr) = k_f(n_selected)

    End Sub

    ''' <summary>
    ''' Writes the embedded PDF into the current directory only when it is missing, then opens it;
    ''' later calls reuse the file.
    ''' </summary>
    Private Sub show_reading()

        If Not File.Exists(CurDir() + "\" + "Reading_CropET.pdf") Then
            Dim pdfBytes As Byte() = My.Resources.reading
            Using fs As New FileStream("Reading_CropET.pdf", FileMode.Create)
                fs.Write(pdfBytes, 0, pdfBytes.Length)

            End Using
        End If
        Process.Start("Reading_CropET.pdf")
    End Sub

    ''' <summary>
    ''' Presets for the four irrigation types; any other index leaves the three values unchanged.
    ''' </summary>
    Private Sub irrig_type_num_cb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles irrig_type_num_cb.SelectedIndexChanged


        If irrig_type_num_cb.SelectedIndex = 0 Then
            UC_nad.Value = 90
            app_loss_nad.Value = 0
            ad_nad.Value = 5

        End If
        If irrig_type_num_cb.SelectedIndex = 1 Then
            UC_nad.Value = 85
            app_loss_nad.Value = 5
            ad_nad.Value = 65

        End If

        If irrig_type_num_cb.SelectedIndex = 2 Then
            UC_nad.Value = 90
            app_loss_nad.Value = 10
            ad_nad.Value = 35

        End If

        If irrig_type_num_cb.SelectedIndex = 3 Then
            UC_nad.Value = 70
            app_loss_nad.Value = 20
            ad_nad.Value = 80

        End If

    End Sub

    Private Sub show_manual()

        If Not File.Exists(CurDir() + "\" + "manual_CropET.pdf") Then
            Dim pdfBytes As Byte() = My.Resources.manual
            Using fs As New FileStream("manual_CropET.pdf", FileMode.Create)
                fs.Write(pdfBytes, 0, pdfBytes.Length)

            End Using
        End If
        Process.Start("manual_CropET.pdf")
    End Sub


    ''' <summary>
    ''' Makes the checked list behave as single choice by checking only the selected item and
    ''' clearing all others.
    ''' </summary>
    Private Sub soil_type_clb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles soil_type_clb.SelectedIndexChanged
        Dim s As Integer
        Dim j As Integer
        j = soil_type_clb.SelectedIndex
        For s = 0 To soil_type_clb.Items.Count - 1 Step 1

            If s <> j Then
                soil_type_clb.SetItemChecked(s, False)
            Else
                soil_type_clb.SetItemChecked(j, True)

            End If

        Next
        ' ue, like ihd, holds the soils from index 1, one past the 0-based list position.
        ue_soil = ue(soil_type_clb.SelectedIndex + 1)
    End Sub

    ''' <summary>
    ''' Same single-choice pattern as the soil list, without storing a value.
    ''' </summary>
    Private Sub desal_clb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles desal_clb.SelectedIndexChanged
        Dim s As Integer
        Dim j As Integer
        j = desal_clb.SelectedIndex
        For s = 0 To desal_clb.Items.Count - 1 Step 1

            If s <> j Then
                desal_clb.SetItemChecked(s, False)
            Else
                desal_clb.SetItemChecked(j, True)

            End If

        Next

    End Sub

    Private Sub motor_clb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles motor_clb.SelectedIndexChanged
        Dim s As Integer
        Dim j As Integer
        j = motor_clb.SelectedIndex
        For s = 0 To motor_clb.Items.Count - 1 Step 1

            If s <> j Then
                motor_clb.SetItemChecked(s, False)
            Else
                motor_clb.SetItemChecked(j, True)

            End If

        Next

    End Sub


    ''' <summary>
    ''' Closes and relaunches the application, so every input entered so far is lost.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Application.Restart()

    End Sub

    Private Sub Crop_info_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        Dim rowIndex As Integer = e.RowIndex 'In case you need the row number
        Dim columnIndex As Integer = e.ColumnIndex 'In case you need the column number

    End Sub

    ''' <summary>
    ''' Shows the chosen crop's Latin name and refills cycle_dgv with every matching row of the
    ''' cycle table.
    ''' </summary>
    Private Sub combobox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim i, p As Integer

        Dim start1, start2, dur0, dur1, dur2, dur3, total_days As String
        Dim total_days_cycle As Single

        ListBox3.Items.Clear()

        ' If no name matches, i ends at n_crops + 1.
        For i = 1 To n_crops
            If name_crop(i) = ComboBox1.SelectedItem Then

                Exit For
            End If
        Next

        ListBox3.Items.Add(latin_name(i)) 'Latin Name of the selected crop

        ' Defaults used only for the placeholder row added when no cycle-table entry matches.
        start1 = "1"
        start2 = "12"
        dur0 = "30"
        dur1 = "45"
        dur2 = "45"
        dur3 = "30"
        total_days = "150"


        Dim s1, s2 As Integer
        If ComboBox1.SelectedIndex <> -1 Then ' If the user picks a new crop in Layout
            ListBox2.Items.Add(ComboBox1.SelectedItem) ' Update selected crop part of Layout

            For i = 1 To n_crops
                If name_crop(i) = ComboBox1.SelectedItem Then
                    n_selected = i 'find the selected crop i
                    Exit For
                End If
            Next
            cycle_dgv.Rows.Clear()
            cycle_dgv.Refresh()
            ' npob counts the rows added below and limits Button7's search for a checked row.
            npob = 0


            For p = 1 To n_crop_b
                ' Rows are matched by Latin name, so one crop can yield several cycle rows.
                If latin_name_b(p) = latin_name(i) Then
                    ' calculating the total days of the crop production cycle
                    total_days_cycle = dur_a(p) + dur_b(p) + dur_c(p) + dur_d(p)
                    ' CheckBox1 moves both start months six months later and wraps past December,
                    ' for example 9 becomes 15 and then 3.
                    If CheckBox1.Checked = True Then
                        s1 = (start_1(p) + 6)
                        s2 = (start_2(p) + 6)
                        If s1 > 12 Then s1 = s1 - 12
                        If s2 > 12 Then s2 = s2 - 12
                    Else
                        s1 = start_1(p)
                        s2 = start_2(p)
                    End If
                    cycle_dgv.Rows.Add(name_crop_b(p), climate(p), obs(p), Str(s1), Str(s2), Str(dur_a(p)), Str(dur_b(p)), Str(dur_c(p)), Str(dur_d(p)), Str(total_days_cycle))
                    npob = npob + 1

                End If
            Next
            If cycle_dgv.RowCount = 0 Then cycle_dgv.Rows.Add("", "", "", start1, start2, dur0, dur1, dur2, dur3, total_days)

        End If
    End Sub

    ''' <summary>
    ''' Copies each Crop_info row into the 1-based rotation arrays, writes the results.txt header
    ''' and moves to the third tab.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim fecha As String
        Dim n As String


        ' Every grid row becomes one rotation entry; columns 6 and 9 are not read.
        n_rotation = Crop_info.RowCount

        For i = 1 To n_rotation
            start_doy(i) = Crop_info(1, i - 1).Value.ToString

            zt(1, i) = Crop_info(2, i - 1).Value.ToString
            zt(2, i) = Crop_info(3, i - 1).Value.ToString
            zt(3, i) = Crop_info(4, i - 1).Value.ToString
            zt(4, i) = Crop_info(5, i - 1).Value.ToString
            kcm(i) = Crop_info(7, i - 1).Value.ToString
            kce(i) = Crop_info(8, i - 1).Value.ToString

            ' Column 10 is the value Button7 fills with 100.
            price_harvest(i) = Crop_info(10, i - 1).Value.ToString

        Next
        ' Opening by path overwrites any earlier results.txt.
        Using sw As StreamWriter = New StreamWriter(CurDir() + "\results.txt")
            fecha = DateTime.Now.ToLongDateString
            n = "CropET v 1.1"
            sw.WriteLine(n)
            sw.WriteLine("")
            n = vs(8) + "  " + fecha
            sw.WriteLine(n)
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("*** " + vs(9))
            sw.WriteLine("")
        End Using
        TabControl1.SelectedIndex = 2
    End Sub

End Class
