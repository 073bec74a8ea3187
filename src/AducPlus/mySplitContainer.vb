' Split container that adds only a BuildControl. The BuildControl is created in the constructor
' with the container as its argument and exposed through the public Builder field.
Option Strict On
Option Explicit On
Option Infer On

Imports System.DirectoryServices

Imports System.Management
Imports System.ServiceProcess
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Microsoft.Win32.Registry


Imports Microsoft.Win32
Imports System.Net.Mail

Namespace AducPlus
''' <summary>
''' mySplitContainer
''' </summary>
Public Class mySplitContainer
    Inherits Windows.Forms.SplitContainer
    Public Builder As BuildControl

    ''' <summary>
    ''' mySplitContainer
    ''' </summary>
    Public Sub New()
        Builder = New BuildControl(Me)
    End Sub '    New

End Class
End Namespace '    mySplitContainer
