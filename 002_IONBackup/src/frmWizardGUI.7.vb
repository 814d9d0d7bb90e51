Imports System
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.DirectoryServices

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


End Class
