Namespace My.Resources

    ' Strongly typed access to the images in My Project/Resources.resx.
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("CallsReport.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Calendar_scheduleHS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Calendar_scheduleHS"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property callbacks30() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("callbacks30"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
