' Declares the main window's controls as WithEvents fields, so handlers elsewhere in the partial
' class can bind to them with Handles clauses, along with private fields for an index, drag state
' and a bitmap. The constructor builds the form through InitializeComponent, and Dispose releases
' the components container before the base form cleanup. Option Strict Off allows late binding and
' implicit narrowing conversions in this file.
Option Strict Off

Imports System
Imports System.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPrincipale
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves its Handles-bound
    ''' handlers to the new instance.
    ''' </summary>
    Friend WithEvents BtnScrollH As System.Windows.Forms.Button
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents cmbSensV As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSensH As System.Windows.Forms.ComboBox
    Friend WithEvents lblSens As System.Windows.Forms.Label
    Friend WithEvents BtnAjFichiers As System.Windows.Forms.Button
    Friend WithEvents lvConverter As System.Windows.Forms.ListView
    Friend WithEvents chFichier As System.Windows.Forms.ColumnHeader
    Friend WithEvents chChemin As System.Windows.Forms.ColumnHeader
    Friend WithEvents chProgress As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnAjDossiers As System.Windows.Forms.Button
    Friend WithEvents BtnConvertir As System.Windows.Forms.Button
    Friend WithEvents txtCheminDest As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chNbFrames As System.Windows.Forms.ColumnHeader
    Friend WithEvents chType As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnScore As System.Windows.Forms.Button
    Friend WithEvents cmbVitesse As System.Windows.Forms.ComboBox
    Friend WithEvents gbParametrage As System.Windows.Forms.GroupBox
    Friend WithEvents gbAffichage As System.Windows.Forms.GroupBox
    Friend WithEvents btnLoadFont As System.Windows.Forms.Button
    Friend WithEvents btnImage As System.Windows.Forms.Button
    Friend WithEvents btnRGBclock As System.Windows.Forms.Button
    Friend WithEvents btnRGBDate As System.Windows.Forms.Button
    Friend WithEvents gpExport As System.Windows.Forms.GroupBox
    Friend WithEvents LblInfoConv As System.Windows.Forms.Label
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblTradSecondes As System.Windows.Forms.Label
    Friend WithEvents pctbPreview As System.Windows.Forms.PictureBox
    Friend WithEvents btnSupLigne As System.Windows.Forms.Button

#Region "attributs"
    Private mnIndex As Integer 'variable d'index
    Private moDragNode As Object
    Private boFlagEC As Boolean 'flag pour détecter le sens de déplacement des arbres point 2 ENC
    Private objDragNode As Object
    ''' <summary>
    ''' VB array bounds are upper indices, so (3, 3) gives indices 0 to 3 on each axis, a 4 by 4
    ''' table of 16 cells.
    ''' </summary>
    Dim tblDrag(3, 3) As String 'durée / type / parametres / handle pour deplacement dans arborescence
    ''' <summary>
    ''' A class-level Dim is private to the form.
    ''' </summary>
    Dim Img As Bitmap
#End Region

    ''' <summary>
    ''' Every control field stays Nothing until InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed objects are released only when disposing is True, meaning Dispose was called
            ' explicitly rather than from the finalizer; the Nothing check covers a form that
            ' never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, the base cleanup still runs if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
