' Declares the main window of a Windows Forms program: a menu bar with its entries and separators,
' a status bar, a tooltip, labels, text boxes and a button, plus fields for data binding and
' connection state and two native Windows functions. The class is partial and marked designer
' generated, so its controls are held in WithEvents fields that any method of the class can handle
' with Handles clauses. The imports give the class OLE DB and MySQL data access, mail, networking,
' registry, printing and interop namespaces.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Net
Imports Microsoft.Win32
Imports System.Drawing.Printing


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

    'Richiesto da Progettazione Windows Form.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A single ToolTip component can give hover text to any number of controls, each one
    ''' registered through SetToolTip.
    ''' </summary>
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The label only shows inside a status strip, so it has to be added to StatusStrip's Items to
    ''' appear.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' The menu strip is the root of the menu tree, and every ToolStripMenuItem below only appears
    ''' once it is added to it or to another item's DropDownItems.
    ''' </summary>
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' Menu entries are WithEvents so a Click handler can bind to them by name; renaming a field
    ''' breaks any Handles clause that refers to it.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem54 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem55 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators only draw a dividing line between menu entries and raise no useful events.
    ''' </summary>
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem56 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem57 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem46 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem47 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem48 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem49 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElencoUtentiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem51 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem52 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem53 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Being WithEvents, the button's Click can be handled with a Handles Button1.Click clause.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents ClientiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatiFatturazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClientiToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnagraficaFornitoriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnagraficaDipendentiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnagraficaRappresentantiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RubricaTelefonicaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScadenzarioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InviaEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalendarioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MerceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CaricoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaMerceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaricoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpostamentiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RicercaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MagazzinoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MerceOrdinataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDEMO As System.Windows.Forms.TextBox
    Friend WithEvents AnagraficaTessereToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestioneCardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents BoxTessereFidelity As System.Windows.Forms.TextBox
#End Region
    ' VARIABILI LOCALI GLOBALI ALLA PAGINA
    ' ECCO IL NUMERO DELLE DITTE VENDUTE A OGGI
    ' VARIABILE PER LA DURATA DELLA DEMO

    ' VARIABILI PER IL BLOCCAGGIO DELLE COMBO

    '*********************************************************************************
    '************* DICHIARA VARIABILI GLOBALI ****************************************
    '*********************************************************************************
    'Questo membro di dati memorizzerà il numero corrente di formati figlio

    Dim objDataSet As DataSet
    ''' <summary>
    ''' A DataView filters and sorts one DataTable of the data set through its RowFilter and Sort
    ''' properties without changing the table's rows.
    ''' </summary>
    Dim objDataView As DataView
    ''' <summary>
    ''' A CurrencyManager keeps one current position for every control bound to the same data
    ''' source, so setting its Position moves all those controls to the same row together.
    ''' </summary>
    Dim objCurrencyManager As CurrencyManager

    ''' <summary>
    ''' Integer to receive the connection type flags that InternetGetConnectedState writes through
    ''' its ByRef Description argument.
    ''' </summary>
    Dim StatoInternet As Integer
    ''' <summary>
    ''' Boolean to match the True or False result returned by InternetGetConnectedState.
    ''' </summary>
    Private Connessione As Boolean


    ''' <summary>
    ''' Returns True when Windows reports an internet connection and writes flags describing it into
    ''' Description; ReservedValue has to be passed as 0.
    ''' </summary>
    <DllImport("wininet.dll")> _
    Private Shared Function InternetGetConnectedState(ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Friend Shared, so any code in the assembly can call it without a form instance; the root
    ''' path needs a trailing backslash, as in C:\, and the serial number, maximum component length
    ''' and file system flags come back through the ByRef Integer arguments.
    ''' </summary>
    <DllImport("kernel32.dll")> _
    Friend Shared Function GetVolumeInformation(ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, _
    ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Boolean
    End Function

End Class
