Namespace My.Resources

    ''' <summary>
    ''' The add-in's resources, embedded in its assembly.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        ''' <summary>
        ''' The icon of the cell-menu button, a blank placeholder.
        ''' </summary>
        Friend ReadOnly Property jalnerel() As Global.System.Drawing.Icon
            Get
                Return New Global.System.Drawing.Icon(GetType(Resources).Assembly.GetManifestResourceStream("ForecastAddin.jalnerel.ico"))
            End Get
        End Property
    End Module
End Namespace
