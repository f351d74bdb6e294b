' Designer-generated partial of a form that inherits clsFrmDocBase; it declares the form's
' controls, ten fixed column positions and a public TypeDoc field, and overrides Dispose to
' release the designer component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReprise
    Inherits clsFrmDocBase

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container may be Nothing when no designer component was created, so it is checked
        ' first; it is released only when disposing is True, since the finalizer path must not
        ' touch managed objects.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call runs whether disposing is True or False, so the inherited form always gets to
        ' release its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in other parts of this partial class bind to this control's
    ''' events.
    ''' </summary>
    Friend WithEvents cU_IXVINOR_B1M_ORIGDOC As System.Windows.Forms.ComboBox
    Friend WithEvents bSelCmde As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tId As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents bSelClient2 As System.Windows.Forms.Button
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents tCardCode2 As System.Windows.Forms.TextBox
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents iBP2 As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel

#Region "Fermeture autorisée"
#End Region
#Region "Numéro de commande"
#End Region

#Region "Titres des colonnes"
    ''' <summary>
    ''' These are ten contiguous zero-based positions, 0 through 9. Inserting a position means
    ''' shifting every later value so that no two constants share an index.
    ''' </summary>
    Private Const icItemCode As Integer = 0
    Private Const icDscription As Integer = 1
    Private Const icQuantity As Integer = 2
    Private Const icPriceBefDi As Integer = 3
    Private Const icDiscPrcnt As Integer = 4
    Private Const icU_ANCIENNETE As Integer = 5
    Private Const icU_TX_CALCUL As Integer = 6
    Private Const icU_TX_APPLI As Integer = 7
    Private Const icPrice As Integer = 8
    Private Const icTotal As Integer = 9
#End Region
#Region "Type de l'objet document : Commande, Facture, etc..."
    ''' <summary>
    ''' TypeDoc holds the business object kind, while TypeReprise separately selects a return for
    ''' credit or against a free replacement, so both must be set.
    ''' </summary>
    Public TypeDoc As enTypeDoc
#End Region
#Region "Type de l'objet document : Devis, Reprise, Contrat SAV"
#End Region
#Region "Document en lecture seule ?"
#End Region
#Region "Informations concernant le client pour l'envoi de mail"
#End Region
End Class
