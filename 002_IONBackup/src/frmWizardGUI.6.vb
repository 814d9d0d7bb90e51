Option Strict Off
Option Explicit On
Imports System.ServiceProcess
Imports System.Security.Principal
Imports System.Net.Sockets
Imports System.Xml.XPath
Imports System.Management
Partial Public Class frmWizardGUI
	Inherits System.Windows.Forms.Form
End Class
