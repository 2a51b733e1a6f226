Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The images the forms use, embedded in the assembly.</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        ''' <summary>The header panel's background (a blank placeholder).</summary>
        Friend ReadOnly Property Title() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("SAMDBConfig.Title.png"))
            End Get
        End Property
    End Module
End Namespace
