Imports System.Reflection
Imports Crop_ET

''' <summary>
''' Drives the program's main window as a user does: each test gets a new main window, in a new
''' empty working folder, where the program writes its files.
''' </summary>
Module Driver

    Function Open(Optional weatherFiles As String() = Nothing) As crop_data
        Dim dir As String = Path.Combine(Path.GetTempPath(), "cropet-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "weather"))
        For Each name As String In If(weatherFiles, {})
            File.WriteAllText(Path.Combine(dir, "weather", name), "")
        Next
        Directory.SetCurrentDirectory(dir)
        Crop_ET.My.MyProject.Forms.crop_data = Nothing
        Dim f As crop_data = Crop_ET.My.MyProject.Forms.crop_data
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Sub ShowTab(f As crop_data, index As Integer)
        f.TabControl1.SelectedIndex = index
        Application.DoEvents()
    End Sub

    ''' <summary>A click on the content of a grid cell.</summary>
    Sub ClickCell(grid As DataGridView, col As Integer, row As Integer)
        grid.CurrentCell = grid(col, row)
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(grid, {New DataGridViewCellEventArgs(col, row)})
    End Sub

    ''' <summary>Runs the action and answers each message box it opens with OK; returns the texts of the boxes.</summary>
    Function Answering(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If box.GetType().Name.Contains("MessageBox") Then
                        texts.Add(box.Text & vbLf & String.Join(vbLf, From field In box.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                                                                      Where field.FieldType Is GetType(String)
                                                                      Select CStr(field.GetValue(box))))
                        box.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>Generates daily weather for a station, with OK pressed at once.</summary>
    Function GenerateWeather(f As crop_data, country As String, station As String, years As Integer) As String
        ShowTab(f, 1)
        f.ComboBox2.SelectedItem = country
        f.ListBox6.SelectedItem = station
        f.NumericUpDown8.Value = years
        Answering(Sub() f.Button18.PerformClick())
        Return station & "_gen.csv"
    End Function

    ''' <summary>Picks a crop, adds its base cycle row to the pattern and proceeds.</summary>
    Sub Pattern(f As crop_data, crop As String, Optional cycleRow As Integer = 0)
        ShowTab(f, 0)
        f.ComboBox1.SelectedItem = crop
        ClickCell(f.cycle_dgv, 10, cycleRow)
        f.Button2.PerformClick()
    End Sub

    ''' <summary>Picks the weather file and calculates ET.</summary>
    Sub CalculateET(f As crop_data, weatherFile As String)
        ShowTab(f, 2)
        f.ListBox7.SelectedItem = weatherFile
        f.Button20.PerformClick()
    End Sub

    ''' <summary>Pattern and ET for one crop on years of weather generated for a station.</summary>
    Function CropAtStation(crop As String, country As String, station As String, years As Integer) As crop_data
        Dim f As crop_data = Open()
        Dim weather As String = GenerateWeather(f, country, station, years)
        Pattern(f, crop)
        CalculateET(f, weather)
        Return f
    End Function

    ''' <summary>Pattern and ET for maize on three years of weather for Sevilla.</summary>
    Function MaizeAtSevilla() As crop_data
        Return CropAtStation("Maize", "Spain", "Sevilla", 3)
    End Function

    ''' <summary>
    ''' Writes a daily weather file for 2000 to 2002 into weather/, as the generator lays it out: a
    ''' mean temperature that follows the seasons, plus warming(day), and rain(day) mm.
    ''' </summary>
    Sub WriteWeather(name As String, warming As Func(Of Date, Double), rain As Func(Of Date, Double))
        Dim lines As New List(Of String) From {"date,Rs,Tmax,Tmin,Rain,U2,ea"}
        Dim day As New Date(2000, 1, 1)
        Do While day.Year < 2003
            Dim t As Double = 15 - 8 * Math.Cos(2 * Math.PI * (day.DayOfYear - 15) / 365) + warming(day)
            lines.Add(String.Join(",", day.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture), Str(8 + t / 2), Str(t + 6), Str(t - 6), Str(rain(day)), "2", "1"))
            day = day.AddDays(1)
        Loop
        File.WriteAllText(Path.Combine("weather", name), String.Join(vbLf, lines) & vbLf)
    End Sub

    ''' <summary>Runs the action as on a machine of the named culture.</summary>
    Sub InCulture(name As String, action As Action)
        Dim machine As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(name)
        Try
            action()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = machine
        End Try
    End Sub

    Function Cell(grid As DataGridView, col As Integer, row As Integer) As Double
        Return Val(grid(col, row).Value)
    End Function

End Module
