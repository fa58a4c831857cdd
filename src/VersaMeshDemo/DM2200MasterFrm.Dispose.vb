' Cleans up the form by disposing its component container on explicit disposal, then always hands
' off to the base form's Dispose.
Option Strict On
option explicit on

Imports System
Imports System.Convert
Imports System.Threading.Thread
Imports System.String
Imports System.math
Imports VB = Microsoft.VisualBasic

Imports System.Windows.Forms



Partial Class DM2200MasterFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the managed component container is left untouched.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
