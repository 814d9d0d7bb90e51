Imports Microsoft.Win32
Imports System.DirectoryServices
Imports System.Net.Mail
Imports System.ServiceProcess


Imports System.Math

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

End Class
