Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the images of My Project\Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("HisView.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property Arrow_to_Right_Trasp() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Arrow_to_Right_Trasp")
            End Get
        End Property

        Friend ReadOnly Property Board_03_Blue2() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Board_03_Blue2")
            End Get
        End Property

        Friend ReadOnly Property Connect_50() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Connect_50")
            End Get
        End Property

        Friend ReadOnly Property Ethernet_32x32() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Ethernet_32x32")
            End Get
        End Property

        Friend ReadOnly Property filter_2() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("filter_2")
            End Get
        End Property

        Friend ReadOnly Property filter_rem_2() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("filter_rem_2")
            End Get
        End Property

        Friend ReadOnly Property MA_Blue_Logo_RGB() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("MA_Blue_Logo_RGB")
            End Get
        End Property

        Friend ReadOnly Property PC3_Trasp_Blue() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("PC3_Trasp_Blue")
            End Get
        End Property

        Friend ReadOnly Property RS232_50x32() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("RS232_50x32")
            End Get
        End Property

        Friend ReadOnly Property STORICO2_blue_40x48() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("STORICO2_blue_40x48")
            End Get
        End Property

        Friend ReadOnly Property USB_50x26() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("USB_50x26")
            End Get
        End Property

    End Module

End Namespace
