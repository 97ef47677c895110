Namespace My.Resources

    '''<summary>
    '''  The program's resources, from Resources.resx.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Crop_ET.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property all_files() As String
            Get
                Return ResourceManager.GetString("all_files")
            End Get
        End Property

        Friend ReadOnly Property climasg() As Byte()
            Get
                Return CType(ResourceManager.GetObject("climasg"), Byte())
            End Get
        End Property

        Friend ReadOnly Property climasg_int() As Byte()
            Get
                Return CType(ResourceManager.GetObject("climasg_int"), Byte())
            End Get
        End Property

        Friend ReadOnly Property combi_logo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("combi_logo"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property crop_ET() As String
            Get
                Return ResourceManager.GetString("crop_ET")
            End Get
        End Property

        Friend ReadOnly Property crop_ET1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("crop_ET1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property crop_names() As String
            Get
                Return ResourceManager.GetString("crop_names")
            End Get
        End Property

        Friend ReadOnly Property durations() As String
            Get
                Return ResourceManager.GetString("durations")
            End Get
        End Property

        Friend ReadOnly Property durations_names() As String
            Get
                Return ResourceManager.GetString("durations_names")
            End Get
        End Property

        Friend ReadOnly Property list_stations_FAO_clean_b() As String
            Get
                Return ResourceManager.GetString("list_stations_FAO_clean_b")
            End Get
        End Property

        Friend ReadOnly Property manual() As Byte()
            Get
                Return CType(ResourceManager.GetObject("manual"), Byte())
            End Get
        End Property

        Friend ReadOnly Property reading() As Byte()
            Get
                Return CType(ResourceManager.GetObject("reading"), Byte())
            End Get
        End Property

        Friend ReadOnly Property vs() As String
            Get
                Return ResourceManager.GetString("vs")
            End Get
        End Property
    End Module
End Namespace
