' Declares the fields, native window-procedure imports, disposal logic and event-bound control
' fields of a designer-generated Windows Forms dialog, FormAAT. The constructor builds the
' controls before anything else uses them, and Dispose releases the designer's component container
' before handing off to the base form. The lists and strings declared here are only given starting
' values, so their contents depend on members outside this file.
#Region "Imports"

Imports System.Xml.XPath
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports System.Runtime.InteropServices



#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormAAT
    Inherits System.Windows.Forms.Form

#Region "Déclaration des variables"

    ''' <summary>
    ''' Neither list is created here, so both are Nothing until another member assigns a list.
    ''' </summary>
    Private LesChampsDuPDF As List(Of String)
    Private LesValeurs As List(Of String)
    ''' <summary>
    ''' Public, so code outside the class can read or replace this default file name before it is
    ''' used.
    ''' </summary>
    Public PDFOut As String = "aatok.pdf"
    Private Medecin_Nom, Medecin_PNom, Medecin_Adeli As String
    Private Assure_Nom, Assure_PNom, Assure_Nir, Beneficiaire_Nom_PNom As String
    ''' <summary>
    ''' These two start as empty strings, unlike the name fields above, which stay Nothing until
    ''' assigned.
    ''' </summary>
    Private codemotif As String = ""
    Private libellemotif As String = ""

    ''' <summary>
    ''' The alias binds the ANSI entry point; it forwards a message to the window procedure whose
    ''' address is given in lpPrevWndFunc.
    ''' </summary>
    Public Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As IntPtr, ByVal hwnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    ''' <summary>
    ''' Writes the 32-bit value dwNewLong at offset nIndex of the window's data and returns the
    ''' value it replaced.
    ''' </summary>
    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer


    Public SubCallBack As Long
    Private CPSEmetteur As String = ""
    ''' <summary>
    ''' Default offsets of -2 and 1.
    ''' </summary>
    Private JMoins As Integer = -2
    Private JPlus As Integer = 1
    Private NumSerieCPS, NumSerieVitale As String
    Private RazCodePorteurCPS As Boolean = False

#End Region

    ''' <summary>
    ''' InitializeComponent has to run first, so the WithEvents control fields hold instances before
    ''' any handler or other member touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally lets the base form release its window even if disposing the components
        ' throws.
        Try
            ' components stays Nothing when the form holds no container-owned component. When
            ' disposing is False the call comes from finalization, and other managed objects must
            ' not be touched then.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets Handles clauses attach to them. Assigning a new
    ''' control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents PanelTempsPartiel As System.Windows.Forms.Panel
    Friend WithEvents CbTempsPartiel As System.Windows.Forms.ComboBox
    Friend WithEvents BtFermerTableau As System.Windows.Forms.Button
    Friend WithEvents CbTypeArret As System.Windows.Forms.ComboBox
    Friend WithEvents PanelAutreMed As System.Windows.Forms.Panel
    Friend WithEvents BtAnnuleAutreMed As System.Windows.Forms.Button
    Friend WithEvents txAutreMed As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelListeMed As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CbProlongePar As System.Windows.Forms.ComboBox
    Friend WithEvents BtAideAld As System.Windows.Forms.Button
    Friend WithEvents BtAideGrossesse As System.Windows.Forms.Button
    Friend WithEvents BtAideElementMedical As System.Windows.Forms.Button
    Friend WithEvents GroupComplement As System.Windows.Forms.GroupBox
    Friend WithEvents txComplementMotif As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtDateAccident As System.Windows.Forms.Button
    Friend WithEvents PanelRepriseTempsPartiel As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DTFINTP As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTDEBUTTP As System.Windows.Forms.DateTimePicker
    Friend WithEvents BtDTFINTP As System.Windows.Forms.Button
    Friend WithEvents CbNature As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BtConfig As System.Windows.Forms.Button
    Friend WithEvents LabelDureeIndicative As System.Windows.Forms.LinkLabel
    Friend WithEvents CbTPALD As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTPAld As System.Windows.Forms.Label
    Friend WithEvents txAdresseHabituelle As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txVoie As System.Windows.Forms.TextBox
    Friend WithEvents txCodeResidence As System.Windows.Forms.TextBox
    Friend WithEvents Labelcodeacces As System.Windows.Forms.Label
    Friend WithEvents txAppartement As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txEtage As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txEscalier As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txBatiment As System.Windows.Forms.TextBox
    Friend WithEvents BtDTSE As System.Windows.Forms.Button
    Friend WithEvents CbSansEmploi As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents BtAideTransmission As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
