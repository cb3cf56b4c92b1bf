Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class for the entries of Resources.resx.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PRILALIX.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = Value
            End Set
        End Property

        Friend ReadOnly Property CPCENFRC() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPCENFRC", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPCENFRS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPCENFRS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPCFRENC() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPCFRENC", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPCFRENS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPCFRENS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CAPostLogo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CAPostLogo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TCSMBR() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TCSMBR", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
