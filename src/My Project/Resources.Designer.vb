Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the strings and pictures of "My Project/Resources.resx".
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Mods_setup_OIV_generator.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property xml_start() As String
            Get
                Return ResourceManager.GetString("xml_start")
            End Get
        End Property

        Friend ReadOnly Property xml_end() As String
            Get
                Return ResourceManager.GetString("xml_end")
            End Get
        End Property

        Friend ReadOnly Property add_dlclist_xml_entry_sample() As String
            Get
                Return ResourceManager.GetString("add_dlclist_xml_entry_sample")
            End Get
        End Property

        Friend ReadOnly Property delete_dlclist_xml_entry_sample() As String
            Get
                Return ResourceManager.GetString("delete_dlclist_xml_entry_sample")
            End Get
        End Property

        Friend ReadOnly Property add_ytyp_entry_sample() As String
            Get
                Return ResourceManager.GetString("add_ytyp_entry_sample")
            End Get
        End Property

        Friend ReadOnly Property remove_ytyp_entry_sample() As String
            Get
                Return ResourceManager.GetString("remove_ytyp_entry_sample")
            End Get
        End Property

        Friend ReadOnly Property delete_file_sample() As String
            Get
                Return ResourceManager.GetString("delete_file_sample")
            End Get
        End Property

        Friend ReadOnly Property nibmods_anims_contentXML() As String
            Get
                Return ResourceManager.GetString("nibmods_anims_contentXML")
            End Get
        End Property

        Friend ReadOnly Property nibmods_anims_setup2XML() As String
            Get
                Return ResourceManager.GetString("nibmods_anims_setup2XML")
            End Get
        End Property

        Friend ReadOnly Property nibmods_anims_dlclist_entry() As String
            Get
                Return ResourceManager.GetString("nibmods_anims_dlclist_entry")
            End Get
        End Property

        ''' <summary>
        ''' Shown in the icon box while no icon is chosen; a blank placeholder.
        ''' </summary>
        Friend ReadOnly Property area() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("area"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
