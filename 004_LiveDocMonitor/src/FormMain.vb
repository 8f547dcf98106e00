Imports System.IO
Imports CommonUtils
Imports System.Threading
Imports LiveDocList

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

	'Form reemplaza a Dispose para limpiar la lista de componentes.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' Managed components are released only on an explicit Dispose; on the finalizer path
		' (disposing False) they are left alone, because they may already have been finalized.
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		' This runs even when components is Nothing, so the base form's handle and controls are
		' always released.
		MyBase.Dispose(disposing)
	End Sub

	'Requerido por el Diseñador de Windows Forms
	Private components As System.ComponentModel.IContainer

	Friend WithEvents tsToolsOptions As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tsLiveAreaLeds As System.Windows.Forms.ToolStrip
	Friend WithEvents lblActivity As System.Windows.Forms.Label
	Friend WithEvents FTimerToRecoverFromACopy As System.Windows.Forms.Timer
	Friend WithEvents tsToolsDetailedLog As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents lblCreatedFiles As System.Windows.Forms.Label
	Friend WithEvents pbCreatedFiles As System.Windows.Forms.ProgressBar
	Friend WithEvents lblModifiedFiles As System.Windows.Forms.Label
	Friend WithEvents pbModifiedFiles As System.Windows.Forms.ProgressBar
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents TagCloudToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tsmiOpenCurrentLocationFolder As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tsmiFindCopiesNow As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tsmiRevisionsOptions As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tsmiShowLifeEvolutionGraphs As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ReleaseNewsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private Const NO_LIVE_AREAS As String = "<< No live areas defined >>"
    Private Const MYLIVEDOCUMENTS_WEB_URL As String = "http://www.product.example"
	Private Const ONLINE_HELP_FILE As String = MYLIVEDOCUMENTS_WEB_URL
	''' <summary>
	''' Both parts are constants, so the page address is joined at compile time.
	''' </summary>
	Private Const RELEASE_NEWS_MAIN_FILE As String = MYLIVEDOCUMENTS_WEB_URL & _
    													"/ReleaseNews_v14.html"
    ''' <summary>
    ''' These ImageIndex values apply to both the large and the small icon lists. Both lists must
    ''' hold the images in this same order, or the list view shows the wrong icon after a view
    ''' change.
    ''' </summary>
    Private Const LIVEDOC_ICONINDEX As Integer = 0
    Private Const LIVEDOCLOST_ICONINDEX As Integer = 1
    Private Const LIVEDOCINUSE_ICONINDEX As Integer = 2
	
	'MRU lists offsets
    Private Const HISTORY_FIXED_MENUOPTIONS As Integer = 2
    Private Const COPIES_FIXED_MENUOPTIONS As Integer = 2
    Private Const REVISIONS_FIXED_MENUOPTIONS As Integer = 1
	
	'All families name
    Private Const NEW_FAMILY_OPTION_TEXT As String = "&New family ..."
    ''' <summary>
    ''' A value of -1 is below every valid List index. It therefore cannot be mistaken for the
    ''' position of an existing family.
    ''' </summary>
    Private Const NEW_FAMILY_OPTION_TAG As Integer = -1

	'We must start with the list empty so when we open it, we say, please update yourself
	Public LiveDocList As New TLiveDocList
	Private LiveDocIndexToDelete As New List(Of Int32)
	Private CurrentlySelectedItem As ListViewItem
	Private FFamilyList As New List(Of String) 'List of all families
	
	'List of files in creation from beginning until the first copy
	Private FilesInCreation As New List(Of String)
	'List of files created by modification to analyze their evolution
	Private FilesInModification As New List(Of String)
	Private FLiveDocToRecoverFromACopy As TLiveDoc 'When in recovery, it is here
	
	'Options
	Friend Configuration As New TConfiguration("Live!Doc Monitor")
	'Detailed logging to a file
	Private DetailedLog As TDetailedLog
	''' <summary>
	''' This is evaluated once per form instance, when fields are initialized before the constructor
	''' body runs.
	''' </summary>
	Friend DETAILEDLOGFILENAME As String =
					CommonUtils.FileUtils.AddApplicationPath("Live!Doc Monitor",
							".\DetailedLog.txt")
	
	'Variable para salir sin más
    Private FReallyClose As Boolean = False
	
	'Borrado copias realizado por el propio sistema
    Private FCopyDeletedBySystem As Boolean = False
	
	'Un listado de cabeceras de leds para las diferentes areas
	'para poder presentar tambien los grupos
	Private LiveAreaLeds As New List(Of TActivityLed)

	''' <summary>
	''' Field initializers run before this body. LiveDocList, Configuration and the other lists
	''' therefore already exist when InitializeComponent builds the controls and wires their events.
	''' </summary>
	Public Sub New()
		InitializeComponent()
	End Sub
	
End Class
