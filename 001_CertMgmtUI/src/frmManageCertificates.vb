' Declares the designer-side half of a Windows Forms window for managing certificates: the paging
' toolbar, menus, status strip, test controls and grid columns, plus public state that the rest of
' the form reads and writes. That state holds data tables, SQL text for a paged certificate query,
' total counts and page counts, and flags that track loading and edits. Controls are declared
' WithEvents so handlers can attach to them by name. The constructor builds the controls, and
' Dispose releases the designer container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmManageCertificates
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Paging and refresh toolbar items; cmbRowsPerPage sets the page size that lngTotalPages
    ''' depends on.
    ''' </summary>
    Friend WithEvents btnNextPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnLastPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblRowsPerPage As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmbRowsPerPage As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ViewLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents CurrentPageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TotalResultSetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ContactUsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SolroVikToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents stsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnTest2 As System.Windows.Forms.Button
    Friend WithEvents txtTest As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Grid columns for each certificate row; the two Ignore columns are check boxes and every
    ''' other column is text.
    ''' </summary>
    Friend WithEvents grdGUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdHost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdLocation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdOwner As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdAlias As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdIssuedBy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdIssuer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdIssuedTo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSubject As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdAlgorithm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdIgnored As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents grdIgnoreEverywhere As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents grdStartDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdEndDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdNotifyDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdLastScanDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdHash As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtAlias As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label

    ''' <summary>
    ''' Public and not assigned here, so both tables stay Nothing until other code loads them.
    ''' </summary>
    Public datatblAllCerts As DataTable
    Public datatblOwners As DataTable
    Public strCertView() As String
    ''' <summary>
    ''' Five day counts stored as text, then a final "Custom..." entry that isn't a number, so code
    ''' turning a choice into days must handle the last entry on its own.
    ''' </summary>
    Public strExpiringList() As String = {"30", "60", "90", "120", "180", "Custom..."}
    Public iExpiringListDay As Integer
    ''' <summary>
    ''' The query parts start as Nothing; strSQLSelect has no initializer, so it is Nothing too
    ''' until it is built.
    ''' </summary>
    Public strSQLCertsQuery As String = Nothing
    Public strSQLCertsCount As String = Nothing
    Public strSQLOrderBy As String = Nothing
    Public strSQLSelect As String
    ''' <summary>
    ''' Both counts default to 0 until a count query fills them.
    ''' </summary>
    Public lngTotalCertCount As Long
    Public lngTotalPages As Long
    ''' <summary>
    ''' Change flags start False and mark loading and unsaved edits to text, owner and ignore
    ''' settings.
    ''' </summary>
    Public bLoading As Boolean = False
    Public bTextChanged As Boolean = False
    Public bOwnerChanged As Boolean = False
    Public bIgnoredChanged As Boolean = False
    ''' <summary>
    ''' Private connection that starts as Nothing.
    ''' </summary>
    Private connDB As System.Data.Odbc.OdbcConnection = Nothing
    ''' <summary>
    ''' Unlike the other flags, this one starts True.
    ''' </summary>
    Private bLoopTrue As Boolean = True

    ''' <summary>
    ''' InitializeComponent creates and wires the controls; until it runs, every WithEvents field is
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is released only on explicit disposal, not from a finalizer, and is
            ' skipped when it was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
