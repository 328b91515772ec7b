' Strongly typed access to the images of Resources.resx; every image is a blank placeholder.
Namespace My.Resources

    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ScaleAdmin.Net.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Galtavio_Logo_2010() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Galtavio_Logo_2010", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_MWS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_MWS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_0", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_4() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_4", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_5() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_5", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_6() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_6", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_8() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_8", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_9() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_9", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_CE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_CE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_ENT() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_ENT", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_HAND() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_HAND", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_HELP() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_HELP", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_MINUS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_MINUS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_PLUS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_PLUS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_Q() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_Q", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_SET() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_SET", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_SYS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_SYS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SE_T_TARE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SE_T_TARE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Telbevel_Logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Telbevel_Logo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_MWS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_MWS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_0", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_4() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_4", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_5() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_5", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_6() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_6", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_8() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_8", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_9() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_9", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_B() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_B", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_CE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_CE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_ENT() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_ENT", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_HAND() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_HAND", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_HELP() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_HELP", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_MINUS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_MINUS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_PLUS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_PLUS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_Q() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_Q", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_SYS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_SYS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z1_T_TARE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z1_T_TARE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_MWS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_MWS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_0", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_4() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_4", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_5() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_5", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_6() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_6", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_8() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_8", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_9() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_9", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_CE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_CE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_ENT() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_ENT", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_HAND() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_HAND", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_HELP() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_HELP", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_MINUS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_MINUS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_PLUS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_PLUS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_Q() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_Q", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_SYS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_SYS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z2_T_TARE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z2_T_TARE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_MWS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_MWS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_0", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_4() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_4", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_5() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_5", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_6() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_6", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_8() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_8", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_9() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_9", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_CE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_CE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_ENTER() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_ENTER", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_FRAGEZEICHEN() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_FRAGEZEICHEN", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_HAND() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_HAND", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_Q() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_Q", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_SET() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_SET", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_SYS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_SYS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_Tare() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_Tare", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_minus() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_minus", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z3_T_plus() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z3_T_plus", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Z4_MWS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Z4_MWS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property compare() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("compare", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property find() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("find", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property move_task_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("move_task_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property move_task_up() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("move_task_up", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property se() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("se", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
