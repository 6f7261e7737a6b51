Option Strict Off
Option Explicit On
Imports System.Data.SQLite

Imports Microsoft.Win32
Imports System.Security

Imports OzUpDown

Imports OzTNLV
Imports OzPB
Imports OzDGV

Partial Public Class Form_Opt
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Controls declared below stay Nothing until InitializeComponent runs, so any setup that
    ''' touches them must come after that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing is False when the finalizer calls this, and managed components must not be
        ' touched then because they may already have been finalized.
        If disposing Then
            ' Components stays Nothing when the form has no non-visual components, so this check
            ' prevents a null reference.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If

        ' This runs on both paths so the base form always releases its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
