' Declares the wizard form's private menu bar, status bar, system-tray icon with its context menu,
' and an image list, as fields of the partial form class.
#Region "Imports"

Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.ServiceProcess
Imports System.ComponentModel
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Management
Imports System.Net.Mail
Imports System.IO.Path
Imports Dart.PowerTCP.Zip
Imports System.Data.OleDb
Imports DAO

Imports ProgressUpdatesNamespace.ProgressUpdates.UDT

#End Region

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets methods of this class subscribe to these controls' events through Handles
    ''' clauses instead of AddHandler calls.
    ''' </summary>
    Private WithEvents mnuWizard As System.Windows.Forms.MenuStrip
    Private WithEvents stsWizard As System.Windows.Forms.StatusStrip
    Private WithEvents ntiTrayIcon As System.Windows.Forms.NotifyIcon
    Private WithEvents cmsTrayIcon As System.Windows.Forms.ContextMenuStrip
    Private WithEvents imlWizard As System.Windows.Forms.ImageList
#End Region


End Class
