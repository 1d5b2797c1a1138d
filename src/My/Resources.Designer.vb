Namespace My.Resources

    'The strongly typed resources of Resources.resx, as the resource generator writes them.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("RoadWorks.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Title() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Title", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save_NoAdd() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save_NoAdd", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save_Add() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save_Add", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Folder_open() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Folder_open", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property obj0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("obj0", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property obj1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("obj1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property szd() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("szd", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pmd() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pmd", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property homenew() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("homenew", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
