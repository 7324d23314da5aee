'------------------------------------------------------------------------------
' Typed access to My Project/Resources.resx: the button and preview images that
' InitializeComponent uses. The original art is missing; each is a blank placeholder.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WhatmasWeb.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property b2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("b2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property b3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("b3"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property b2233() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("b2233"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property b44444() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("b44444"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logoof() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logoof"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
