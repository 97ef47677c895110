<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class crop_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because this is a public form field, this field and every field below can be read or changed
    ''' by any code that holds the form, so their values persist between calls in the same way as i.
    ''' </summary>
    Public n_types As String
    Public n_rotation As Integer
    Public tillage As Integer
    ''' <summary>
    ''' As a form field, i keeps its value between calls and is shared by every method that uses it.
    ''' If a loop on i calls another method that also loops on i, the outer loop continues from the
    ''' inner method's final value.
    ''' </summary>
    Public i As Integer
    ''' <summary>
    ''' Integer fields start at 0 until assigned, so reading one before any code sets it gives 0
    ''' rather than an error.
    ''' </summary>
    Public n_crop_b As Integer
    Public npob As Integer
    Public doy As Integer
    Public mes As Integer
    Public number_years As Integer
    Public i_year As Integer
    ''' <summary>
    ''' String fields start as Nothing until something assigns them.
    ''' </summary>
    Public weather_file As String
    ''' <summary>
    ''' Starts as False until assigned.
    ''' </summary>
    Public soil_analysis As Boolean
    Public n_type_soil As Integer
    Public strategy As Integer
    Public n_selected As Integer
    Public n_crops As Integer
    Public ncr As Integer
    Public i_m As Integer
    Public ue_soil As Single
    Public wp As Single
    Public ky As Single
    Public et_a As Single
    Public wp_econ As Single
    Public doy_i_w As Integer
    Public doy_f_w As Integer
    Public year_i_w As Integer
    Public year_f_w As Integer
    ''' <summary>
    ''' Single keeps about 7 significant digits, so once a sum passes 16,777,216, adding 1 no longer
    ''' changes it. That limits how far these totals can grow and still stay exact.
    ''' </summary>
    Public suma2 As Single
    Public sumap2 As Single
    Public suma As Single
    Public sumap As Single
    Public suma_0 As Single
    Public sumap_0 As Single
    ''' <summary>
    ''' In a VB declaration list, the trailing As String types every name in the list, so all six
    ''' are String.
    ''' </summary>
    Public selected_station, ofile, outfile_climagen, infile_climagen, mon_file, outfile2 As String
    Public n_ss As Integer
    Public yx As Single
    Public folder_name As String
    ''' <summary>
    ''' The single As Single at the end likewise types all fourteen names in this list.
    ''' </summary>
    Public e_ind_fix, h_op, tmax, tmin, emedio, decr, rext, dayl, solrad, vpd, xs0d, et0pm, delt, E_ind_var_irrig As Single
    ''' <summary>
    ''' For the same reason, all four names here are Single.
    ''' </summary>
    Public cw, h_lift, eff_pump, eff_motor As Single

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods handle these columns' events through Handles clauses. Assigning a
    ''' different object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The cells of this checkbox column hold a check state rather than text.
    ''' </summary>
    Friend WithEvents cycle_dgv_cb As DataGridViewCheckBoxColumn
    Friend WithEvents Crop_in_rot As DataGridViewTextBoxColumn
    Friend WithEvents start_doy_ci As DataGridViewTextBoxColumn
    Friend WithEvents phase_a_ci As DataGridViewTextBoxColumn
    Friend WithEvents phase_b_ci As DataGridViewTextBoxColumn
    Friend WithEvents phase_c_ci As DataGridViewTextBoxColumn
    Friend WithEvents phase_d_ci As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents kc_mid_ci As DataGridViewTextBoxColumn
    Friend WithEvents kc_end_ci As DataGridViewTextBoxColumn
    Friend WithEvents Column14 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents date_format_us_cb As CheckBox

End Class
