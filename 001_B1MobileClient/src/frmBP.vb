' Declares the controls and fields of a Windows Forms form, as one part of a partial class marked
' designer-generated. The Imports lets declarations name TabPage, Panel, ListView and the other
' WinForms types without qualification. Each control field is Friend WithEvents, so code in the
' same assembly can reach it and bind handlers with Handles clauses. No field is assigned here, so
' each one stays Nothing until other code sets it.
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBP
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents bPDVlies As System.Windows.Forms.Button
    Friend WithEvents TabGraphCA As TabPage
    Friend WithEvents CaGraphPanel As Panel
    Friend WithEvents bDemandeLivr As Button
    Friend WithEvents TabLivrabilite As TabPage
    Friend WithEvents LVLivra As ListView
    Friend WithEvents n As ColumnHeader
    Friend WithEvents Ref As ColumnHeader
    Friend WithEvents CodeArticle As ColumnHeader
    Friend WithEvents Descr As ColumnHeader
    Friend WithEvents Quantite As ColumnHeader
    Friend WithEvents LivraisonDemande As ColumnHeader
    Friend WithEvents ResteALivrer As ColumnHeader
    Friend WithEvents Disponibilite As ColumnHeader
    Friend WithEvents Delai As ColumnHeader
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents Panel20 As Panel
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents Panel21 As Panel
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    ''' <summary>
    ''' Four fields share the ctrlHourSelect type. Like the standard controls, they are declared
    ''' WithEvents, so handlers can subscribe through Handles to any events that type raises.
    ''' </summary>
    Friend WithEvents U_IXVINOR_B1M_HOROUV As ctrlHourSelect
    Friend WithEvents U_IXVINOR_B1M_HDEJOUV As ctrlHourSelect
    Friend WithEvents U_IXVINOR_B1M_HDEJFERM As ctrlHourSelect
    Friend WithEvents U_IXVINOR_B1M_HORFERM As ctrlHourSelect
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel8 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel9 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    ''' <summary>
    ''' These seven CheckBox fields are independent of one another, so any combination of them can
    ''' be checked at the same time.
    ''' </summary>
    Friend WithEvents cDimanche As CheckBox
    Friend WithEvents cSamedi As CheckBox
    Friend WithEvents cLundi As CheckBox
    Friend WithEvents cMardi As CheckBox
    Friend WithEvents cMercredi As CheckBox
    Friend WithEvents cJeudi As CheckBox
    Friend WithEvents cVendredi As CheckBox
    Friend WithEvents Label31 As Label
    Friend WithEvents TableLayoutPanelKSGroupements As TableLayoutPanel
    Friend WithEvents Label32 As Label
    Friend WithEvents U_IXVINOR_nGrpmt As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents U_IXVINOR_nSsGrpmt As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents U_IXVINOR_nEnseigne As TextBox
    Friend WithEvents TableLayoutKSClientActif As TableLayoutPanel
    ''' <summary>
    ''' rCliInactif and rCliActif are RadioButtons. WinForms makes RadioButtons that share one
    ''' parent container mutually exclusive while AutoCheck stays on.
    ''' </summary>
    Friend WithEvents rCliInactif As RadioButton
    Friend WithEvents Label35 As Label
    Friend WithEvents rCliActif As RadioButton
    Friend WithEvents cDocTotal As ColumnHeader

#Region " Code généré par le Concepteur Windows Form "
    ''' <summary>
    ''' permet de switcher Include UI Control for Browser 
    ''' la valeur doit être fixée à False pour utiliser formBP en Windows Forms
    ''' </summary>
    Public Const ImplementBrowser As Boolean = True
#End Region

    ''' <summary>
    ''' This field is public and has no initializer. Readers must allow for Nothing until some
    ''' caller assigns it.
    ''' </summary>
    Public strCardCode As String

    ''' <summary>
    ''' This field is protected, so subclasses of the form can read or replace it. It has no
    ''' initializer.
    ''' </summary>
    Protected FontArial As Font

    'Variables CAraphiques
    Dim strGraph_CurrentDay As Object


End Class
