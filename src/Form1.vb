' Holds the designer half of the Form1 partial class. The constructor builds the controls through
' InitializeComponent, the Friend WithEvents fields keep references to them, and Dispose releases
' the components container before the base form tears itself down. Because the fields are
' WithEvents, handlers in the class can bind to them with Handles clauses.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Construction must run InitializeComponent first. Until a field below is assigned it holds
    ''' Nothing, so touching a control before that call throws NullReferenceException.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only for an explicit Dispose call, not during finalization,
        ' so the components container is released only then. The Nothing check covers a form whose
        ' container was never assigned.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own resources and child controls are
        ' still released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches Handles-bound handlers from the old
    ''' control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents btnSaveSettings As System.Windows.Forms.Button
    Friend WithEvents cbShowBusiness As System.Windows.Forms.CheckBox
    Friend WithEvents cbShowDemographics As System.Windows.Forms.CheckBox
    Friend WithEvents cbShowPopulation As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents dcZip2 As System.Windows.Forms.TextBox
    Friend WithEvents dcZip1 As System.Windows.Forms.TextBox
    Friend WithEvents btnDistanceSingle As System.Windows.Forms.Button
    Friend WithEvents btnDistanceCopy As System.Windows.Forms.Button
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDistanceMulti As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents dcZips As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DemoLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents DemoVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HowToVideoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutTheDemoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbShowBusiness2 As System.Windows.Forms.CheckBox
    Friend WithEvents cbShowDemographics2 As System.Windows.Forms.CheckBox
    Friend WithEvents cbShowPopulation2 As System.Windows.Forms.CheckBox

End Class
