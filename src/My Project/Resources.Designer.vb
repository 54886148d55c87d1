Namespace My.Resources

    'The plug-in's resources: the toolbar images in Resources.resx.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("aitextrapi_maintenance.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property bulk_insert_content_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bulk_insert_content_32x32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bulk_delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bulk_delete"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property external_files_not_used_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("external_files_not_used_32x32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property check_missing_external_files_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("check_missing_external_files_32x32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mark_unused_objects() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mark_unused_objects"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bulk_update_hyperlinks() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bulk_update_hyperlinks"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bulk_replace() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bulk_replace"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property variables_report() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("variables_report"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
