<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDoc
    Inherits clsFrmDocBase

    ''' <summary>
    ''' DebuggerNonUserCode marks this method as outside user code, so with Just My Code enabled the
    ''' debugger steps over it rather than into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose, never from a finalizer. The
        ' Nothing check covers a form whose designer created no container.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container releases the components that were registered in it, so a
            ' component created on the form without being added to components is not released by
            ' this line.
            components.Dispose()
        End If
        ' The base call comes last so the form's own components are released before the underlying
        ' window handle goes away.
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls. Assigning a new instance to one of
    ''' these fields moves its handlers to that instance, and setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents lClient As System.Windows.Forms.Label
    Friend WithEvents tCardCode As System.Windows.Forms.TextBox
    Friend WithEvents tCardName As System.Windows.Forms.TextBox
    Friend WithEvents bSelClient As System.Windows.Forms.Button
    Friend WithEvents bAnnuler As System.Windows.Forms.Button
    Friend WithEvents bOk As System.Windows.Forms.Button
    Friend WithEvents lDateCde As System.Windows.Forms.Label
    Friend WithEvents lDateLivr As System.Windows.Forms.Label
    Friend WithEvents lReference As System.Windows.Forms.Label
    Friend WithEvents tNumAtCard As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The order of pages in this TabControl comes from its TabPages collection, not from the order
    ''' in which TabContenu, TabLogistique and TabCommentaire are declared here.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabContenu As System.Windows.Forms.TabPage
    Friend WithEvents TabLogistique As System.Windows.Forms.TabPage
    Friend WithEvents bSelArticle As System.Windows.Forms.Button
    Friend WithEvents cTypeL As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Unlike tQte, the boxes tTotal, tPriceBefDi, tDiscPrcnt and tPrice hold only Text, so any
    ''' number put in or read back goes through string conversion and the current culture's decimal
    ''' separator.
    ''' </summary>
    Friend WithEvents tTotal As System.Windows.Forms.TextBox
    Friend WithEvents tPriceBefDi As System.Windows.Forms.TextBox
    Friend WithEvents tDscription As System.Windows.Forms.TextBox
    Friend WithEvents tItemCode As System.Windows.Forms.TextBox
    ''' <summary>
    ''' In a ListView row the first column is the item's own Text, which is also SubItems(0), so a
    ''' column position such as icItemCode can index SubItems directly.
    ''' </summary>
    Friend WithEvents LVLignes As System.Windows.Forms.ListView
    ''' <summary>
    ''' A ListView shows its columns in the order they are added, not in field order. DiscPrcnt,
    ''' Price, ShipDate, Reliquat, Stock and ForcePriceLigne are declared further down, although
    ''' their matching positions lie between 4 and 11.
    ''' </summary>
    Friend WithEvents ItemCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents Dscription As System.Windows.Forms.ColumnHeader
    Friend WithEvents Quantity As System.Windows.Forms.ColumnHeader
    Friend WithEvents PriceBefDi As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' LineTotal and U_TYPE pair with icTotal and icType, whose names differ from the header names,
    ''' so trace a column by its value rather than by its name.
    ''' </summary>
    Friend WithEvents LineTotal As System.Windows.Forms.ColumnHeader
    Friend WithEvents U_TYPE As System.Windows.Forms.ColumnHeader
    Friend WithEvents bValideLigne As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cAdrFact As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cAdrLiv As System.Windows.Forms.ComboBox
    Friend WithEvents tAdrFact As System.Windows.Forms.TextBox
    Friend WithEvents tAdrLiv As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A NumericUpDown holds a Decimal Value kept between its Minimum and Maximum, so reading a
    ''' quantity from it needs no parsing.
    ''' </summary>
    Friend WithEvents tQte As System.Windows.Forms.NumericUpDown
    Friend WithEvents DiscPrcnt As System.Windows.Forms.ColumnHeader
    Friend WithEvents Price As System.Windows.Forms.ColumnHeader
    Friend WithEvents tDiscPrcnt As System.Windows.Forms.TextBox
    Friend WithEvents tPrice As System.Windows.Forms.TextBox
    Friend WithEvents tDocTotal As System.Windows.Forms.TextBox
    Friend WithEvents bDown As System.Windows.Forms.Button
    Friend WithEvents bUP As System.Windows.Forms.Button
    Friend WithEvents bInserer As System.Windows.Forms.Button
    Friend WithEvents bSupprimer As System.Windows.Forms.Button
    Friend WithEvents Reliquat As System.Windows.Forms.ColumnHeader
    Friend WithEvents CBPCardName As System.Windows.Forms.TextBox
    Friend WithEvents ChannlBP As System.Windows.Forms.TextBox
    Friend WithEvents GroupName As System.Windows.Forms.TextBox
    Friend WithEvents lGroupe As System.Windows.Forms.Label
    Friend WithEvents lProprietaire As System.Windows.Forms.Label
    Friend WithEvents iBP As System.Windows.Forms.PictureBox
    Friend WithEvents TabCommentaire As System.Windows.Forms.TabPage
    Friend WithEvents tCommentaire As System.Windows.Forms.TextBox
    Friend WithEvents cTrsnpCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cTransmettre As System.Windows.Forms.CheckBox
    Friend WithEvents lAR As System.Windows.Forms.Label
    Friend WithEvents cARMode As System.Windows.Forms.ComboBox
    Friend WithEvents cARValo As System.Windows.Forms.ComboBox
    Friend WithEvents cU_IXVINOR_B1M_ORIGDOC As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ShipDate As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' A DateTimePicker always holds some DateTime in Value. A missing date can only be told apart
    ''' through Checked when ShowCheckBox is on.
    ''' </summary>
    Friend WithEvents dShipDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents tARDest As System.Windows.Forms.TextBox
    Friend WithEvents tId As System.Windows.Forms.TextBox
    Friend WithEvents tIdLabel As System.Windows.Forms.Label
    Friend WithEvents cInfoPort As System.Windows.Forms.ComboBox
    Friend WithEvents lFraisDePort As System.Windows.Forms.Label
    Friend WithEvents tCommercial As System.Windows.Forms.TextBox
    Friend WithEvents lCommercial As System.Windows.Forms.Label
    Friend WithEvents Stock As System.Windows.Forms.ColumnHeader
    Friend WithEvents cForcePrice As System.Windows.Forms.ComboBox
    Friend WithEvents lForcePrice As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cDepot As System.Windows.Forms.ComboBox
    Friend WithEvents tStock As System.Windows.Forms.TextBox
    Friend WithEvents tReliquat As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The panels are declared out of numeric order, so locate a control by its Parent rather than
    ''' by the panel number.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents dDocDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents dDocDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents cbForcePriceLigne As System.Windows.Forms.ComboBox
    Friend WithEvents ForcePriceLigne As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' This field names Button without the System.Windows.Forms prefix the others use, so it
    ''' compiles only while that namespace is imported for this file or project.
    ''' </summary>
    Friend WithEvents bImportExcel As Button

#Region "Déclarations"
    ''' <summary>
    ''' These are column positions named after the ColumnHeader fields above, running from ItemCode
    ''' at 0 to ForcePriceLigne at 11 with no gaps. Inserting or reordering a column means
    ''' renumbering every index after it.
    ''' </summary>
    Private Const icItemCode As Integer = 0
    Private Const icDscription As Integer = 1
    Private Const icQuantity As Integer = 2
    Private Const icPriceBefDi As Integer = 3
    Private Const icDiscPrcnt As Integer = 4
    Private Const icPrice As Integer = 5
    Private Const icTotal As Integer = 6
    Private Const icType As Integer = 7
    Private Const icShipDate As Integer = 8
    Private Const icReliquat As Integer = 9
    Private Const icStock As Integer = 10
    ''' <summary>
    ''' The highest index is 11, so each row carries twelve columns counting the item text at
    ''' position 0. A column added at the end takes 12.
    ''' </summary>
    Private Const icForcePriceLigne As Integer = 11

    ''' <summary>
    ''' These public fields have no initializer, so DocEntry starts at 0, and DATES and the other
    ''' String fields below start as Nothing rather than as an empty string.
    ''' </summary>
    Public DocEntry As Integer
    Public DATES As String
    ''' <summary>
    ''' TypeDoc starts at whichever clsFrmDocBase.enTypeDoc member has the value 0, or at plain 0 if
    ''' no member has it.
    ''' </summary>
    Public TypeDoc As clsFrmDocBase.enTypeDoc
    ''' <summary>
    ''' IsReadOnly starts as False unless a caller sets it.
    ''' </summary>
    Public IsReadOnly As Boolean

    ''' <summary>
    ''' TriCol starts at 0, the same value as icItemCode, and TriAsc starts as False.
    ''' </summary>
    Public TriCol As Integer
    Public TriAsc As Boolean

    ''' <summary>
    ''' FermetureAutorisee starts as False, and as a public field it can be changed by any code
    ''' holding the form, with no notification.
    ''' </summary>
    Public FermetureAutorisee As Boolean

    ''' <summary>
    ''' Comparing with = "" and calling String.IsNullOrEmpty both treat Nothing like an empty
    ''' string, but reading Length on a field still set to Nothing throws NullReferenceException.
    ''' </summary>
    Public EMailClient As String
    Public FaxClient As String

    ''' <summary>
    ''' Only code inside frmDoc can read or write _BC_SlpCode, which starts at 0.
    ''' </summary>
    Private _BC_SlpCode As Integer

    ''' <summary>
    ''' Both strings start as Nothing, so the same Nothing and empty-string rule applies as for
    ''' EMailClient.
    ''' </summary>
    Private TypeFiltreArticle As String
    Private FiltreArticlePerso As String

    ''' <summary>
    ''' TypeDepot holds the enTypeDepot member with value 0 until it is assigned.
    ''' </summary>
    Private TypeDepot As modB1MobileClient.enTypeDepot
    ''' <summary>
    ''' These reuse the values 3 to 5 of icPriceBefDi, icDiscPrcnt and icPrice, so renumbering
    ''' either group leaves the other unchanged. Check which list a constant indexes before editing
    ''' it.
    ''' </summary>
    Private Const icPUVte As Integer = 3
    Private Const icTauxCalc As Integer = 4
    ''' <summary>
    ''' icTauxAppl and icPrice are both the Integer 5, so passing one where the other is meant
    ''' compiles and runs without complaint, and only the list being indexed tells them apart.
    ''' </summary>
    Private Const icTauxAppl As Integer = 5
#End Region

#Region "Gestion client"
    ''' <summary>
    ''' Protected makes this field visible to classes that inherit frmDoc. IsForcedPrice starts as
    ''' False.
    ''' </summary>
    Protected IsForcedPrice As Boolean
    ''' <summary>
    ''' sOriginePrixMode starts as Nothing, not as an empty string, until it is assigned.
    ''' </summary>
    Protected sOriginePrixMode As String
#End Region
End Class
