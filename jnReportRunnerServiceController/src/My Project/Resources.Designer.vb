Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("jnReportRunnerServiceController.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property ServiceStart() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ServiceStart", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ServiceStop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ServiceStop", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ServicePause() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ServicePause", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DisplayMonitor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DisplayMonitor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property strInputQueueCaption() As String
            Get
                Return ResourceManager.GetString("strInputQueueCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strInputQueueCaptionEmpty() As String
            Get
                Return ResourceManager.GetString("strInputQueueCaptionEmpty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strErrorQueueCaption() As String
            Get
                Return ResourceManager.GetString("strErrorQueueCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strErrorQueueCaptionEmpty() As String
            Get
                Return ResourceManager.GetString("strErrorQueueCaptionEmpty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strCompletedQueueCaptionEmpty() As String
            Get
                Return ResourceManager.GetString("strCompletedQueueCaptionEmpty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strCompletedQueueCaption() As String
            Get
                Return ResourceManager.GetString("strCompletedQueueCaption", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
