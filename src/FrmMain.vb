' Partial main form class that holds public state fields, a few private settings, and the menu
' items and controls created by the designer, and releases the designer's component container when
' the form is disposed.
Imports System.Data.OleDb
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Public Testo_Acq As String
    Public sTestoA As String
    Public sTestoB As String
    Public sTestoC As String
    Public Numero_di_Ruolo As String
    Public SelId_A As Long
    Public SelId_B As Long
    Public SelId_C As Long
    Public Pu_id_udienza As Long
    Public Pu_id_adempimento As Long
    ''' <summary>
    ''' Both flags start False, so nothing is enabled until other code sets them.
    ''' </summary>
    Public bCan_Insert As Boolean = False
    Public Usa_Sezione As Boolean = False
    ''' <summary>
    ''' This is a bare file name with no directory.
    ''' </summary>
    Private helpfile As String = "alexpro4polisweb.chm"
    Private txtFileName As String
    Private AddFileOnly As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form cleanup still runs even if disposing the
        ' components throws.
        Try
            ' Components are released only on an explicit Dispose, where disposing is True, and
            ' only if the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents AssegnaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VisualizzaGuidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoEVersioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpdeskSelreliaProToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdAddFileSelreliaPro As System.Windows.Forms.Button
    Friend WithEvents lstCartelle As System.Windows.Forms.ListBox
    Friend WithEvents txtNomeFile As System.Windows.Forms.TextBox
    Friend WithEvents lblNomeFile As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtGiorniPreAvviso As System.Windows.Forms.TextBox
End Class
