' Designer-side part of a partial Windows Forms class: it declares the form's labels, layout
' panels, buttons, text boxes and custom tree and picture-button controls, and it releases them
' through the components container when disposed. The controls use WithEvents, so handlers can
' bind to them with Handles clauses. The private fields at the end hold global settings, a job,
' edit forms, a remote station and a wizard form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFullView
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The Try/Finally makes sure the base Form disposal still runs even if disposing the component
    ' container throws.
    Try
      ' disposing is False on the finalizer path, where managed objects must not be touched;
      ' components stays Nothing when the form holds no non-visual components.
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' WithEvents lets event handlers in the class attach to these controls with Handles clauses.
  ''' </summary>
  Friend WithEvents lblNamingConvention As System.Windows.Forms.Label
  Friend WithEvents tlpFiles As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents btnEditFiles As System.Windows.Forms.Button
  Friend WithEvents Label23 As System.Windows.Forms.Label
  Friend WithEvents utvFiles As ION_Backup.UniverseTreeView
  Friend WithEvents tlpStats As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents lblLastRun As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents lblNextRun As System.Windows.Forms.Label
  Friend WithEvents tlpOutlook As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents Label27 As System.Windows.Forms.Label
  Friend WithEvents Label29 As System.Windows.Forms.Label
  Friend WithEvents Label31 As System.Windows.Forms.Label
  Friend WithEvents lblOutlook As System.Windows.Forms.Label
  Friend WithEvents btnEditOutlook As System.Windows.Forms.Button
  Friend WithEvents upbSave As UniversePictureButton3
  Friend WithEvents upbClose As UniversePictureButton3
  Friend WithEvents tlpMonitoring As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents Label15 As System.Windows.Forms.Label
  Friend WithEvents lblMonitoring As System.Windows.Forms.Label
  Friend WithEvents btnEditMonitoring As System.Windows.Forms.Button
  Friend WithEvents lblFileCount As System.Windows.Forms.Label
  Friend WithEvents lblTotalSize As System.Windows.Forms.Label
  Friend WithEvents txtFileCount As System.Windows.Forms.TextBox
  Friend WithEvents txtFileSize As System.Windows.Forms.TextBox
  Friend WithEvents btnEditDestination As System.Windows.Forms.Button

  ''' <summary>
  ''' These fields lack WithEvents, so any events they raise have to be wired with AddHandler.
  ''' </summary>
  Private m_objGlobalSettings As GlobalSettings
  Private m_objJob As Job

  Private m_frmEditCommands As frmEditCommands
  Private m_frmEditExchange As frmEditExchange
  Private m_frmEditSQL As frmEditSQLServer
  Private m_frmEditExcludeRules As frmEditExcludeRules
  Private m_frmEditOutlook As frmEditOutlook

  Private m_rmsIONengine As RemoteStation
  Private m_objWizard As frmWizardGUI

End Class
